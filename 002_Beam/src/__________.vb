Imports Entity
Imports DataIO
Imports Maths
Imports FormSet
Imports BeamData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form still disposes its own controls and handle even
        ' if disposing the component container throws. Without the Finally, an error there would
        ' skip the base cleanup.
        Try
            ' disposing is True only on an explicit Dispose call, not from a finalizer, so managed
            ' objects such as the container are touched only then. The Nothing check covers a form
            ' that never received a container.
            If disposing AndAlso _components IsNot Nothing Then
                ' One call releases every component registered in the container, rather than each
                ' being disposed separately.
                _components.Dispose()
            End If
        Finally
            ' Always runs and passes the same flag on, so the base Form decides what to release on
            ' the same terms as the branch above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every WithEvents field lets a method subscribe to that control's events with a Handles
    ''' clause. Assigning a new control to the field moves those handlers to it, and setting it to
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutA1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Za/Zb text boxes in this group carry a 0 or 1 suffix, and each suffix is a separate
    ''' control. Code that reads one pair must not be switched to the other by mistake.
    ''' </summary>
    Friend WithEvents TextBoxZb1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Although its name starts with TextBox, this field is declared as a Label, as are TextBoxYbnL
    ''' and TextBoxYanL. It shows text but cannot be typed into, so code treating it as an input box
    ''' will not compile against the TextBox members.
    ''' </summary>
    Friend WithEvents TextBoxYcnL As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZa1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The trailing underscore is part of the name. TextBoxB2_ and TextBoxB2 are two different
    ''' controls, as are TextBoxB1_ and TextBoxB1 and TextBoxA2_ and TextBoxA2.
    ''' </summary>
    Friend WithEvents TextBoxB2_ As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZb0 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZa0 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1_ As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' The material and the left and right anchor choices on this group are ComboBoxes. Their
    ''' selected items, not free text, are what distinguishes the choices here.
    ''' </summary>
    Friend WithEvents ComboBoxMat As System.Windows.Forms.ComboBox
    Friend WithEvents ComboLeftAnchor As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxB2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxYcn As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxX20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxX10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYbnL As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboRightAnchor As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxYan As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYanL As System.Windows.Forms.Label
    Friend WithEvents TextBoxA2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxfID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxA1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxA2_ As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYbn As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' The four R text boxes, numbered 1 to 4, are separate inputs. Each pairs by name with its own
    ''' label field declared next to it.
    ''' </summary>
    Friend WithEvents TextBoxR1 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxR2 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxR3 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxR4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The first of three picture boxes, each declared beside its own group of inputs.
    ''' </summary>
    Friend WithEvents PictureBoxA As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutB As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutB1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' The fields from here to ComboBoxMatA and TextBoxR1a end in a lowercase a or an uppercase A.
    ''' They are a distinct set of controls from the unsuffixed fields above, even where the stems
    ''' match, such as ZaM or A1.
    ''' </summary>
    Friend WithEvents TextBoxZbLa As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxZbRa As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxZaRa As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxR2a As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBoxMatA is a separate combo from ComboBoxMat and ComboBoxMatB, so filling one list does
    ''' not fill the others.
    ''' </summary>
    Friend WithEvents ComboBoxMatA As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRightAnchorB As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxLeftAnchorB As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxD2Rb As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMatB As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxD1Rb As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBoxNb is the only N input declared on the form.
    ''' </summary>
    Friend WithEvents TextBoxNb As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBoxR2b As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBoxR1b As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxC As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' ComboBoxID sits with the command buttons rather than inside any of the suffixed groups.
    ''' </summary>
    Friend WithEvents ComboBoxID As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Each command button is declared WithEvents, so a Handles clause can attach its Click event
    ''' directly.
    ''' </summary>
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonDEL As System.Windows.Forms.Button

    ''' <summary>
    ''' In a class body, Dim declares a Private field, so msg has the same reach as CurrentBeamSize.
    ''' </summary>
    Dim msg As FormSet.ShowMsg
    ''' <summary>
    ''' A Boolean field defaults to False, so any code path that never sets FromSave behaves as
    ''' False.
    ''' </summary>
    Friend FromSave As Boolean

End Class
