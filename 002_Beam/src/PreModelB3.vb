Imports System.IO
Imports BeamData
Imports DataIO

''' <summary>
''' Keeps one template's settings as public fields. Input and Write move them to and from a binary
''' file in one fixed field order, and the shared methods fill defaults or copy values between the
''' form and an instance.
''' </summary>
Public Class PreModelB3

    '/材料
    Public Mat As String
    '/定位
    Public LeftAnchor As String
    Public RightAnchor As String
    '/划分1
    Public Radius As Double
    Public Offset1 As Double
    Public Thickness1 As Double
    Public Length1 As Double
    Public Width1 As Double
    ''' <summary>
    ''' Rebuilt from Z1STR by Maths.Array.ApartDouble whenever data is loaded or read from the form;
    ''' only the string goes into the file.
    ''' </summary>
    Public Reinforcement1() As Double
    ''' <summary>
    ''' A comma-separated list of positions, such as the default "0,25,50,75,100".
    ''' </summary>
    Public Z1STR As String
    '/划分2
    Public Offset2 As Double
    Public Thickness2 As Double
    Public Length2 As Double
    Public Span2XA As Double
    Public Span2YA As Double
    Public Span2XB As Double
    Public Span2YB As Double
    Public Reinforcement2() As Double
    Public Z2STR As String
    '/划分3
    Public Length3 As Double
    Public Thickness3 As Double
    Public Extent3X As Double
    Public Extent3Y As Double
    Public Reinforcement3() As Double
    Public Z3STR As String

    '/用户标识
    Public UserID As String        '用户名
    Public FileID As String        '编号
    ''' <summary>
    ''' Private, and set only by the three-argument constructor; it is passed to
    ''' BeamMain.GetModelPath to choose the folder.
    ''' </summary>
    Dim Railway As Boolean         '是否是铁路项目

    ''' <summary>
    ''' UserID and FileID can be assigned afterwards, but Railway stays False.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal UserID As String, ByVal Railway As Boolean, ByVal FileID As String)
        Me.UserID = UserID
        Me.FileID = FileID
        Me.Railway = Railway
    End Sub
    ''' <summary>
    ''' Joins the model folder, FileID and the ".AppData" extension. Input and Write both depend on
    ''' UserID, Railway and FileID through this property.
    ''' </summary>
    Public Overridable ReadOnly Property FileName As String
        Get
            Return BeamMain.GetModelPath(UserID, Railway) & "\" & FileID & ".AppData"
        End Get
    End Property
    ''' <summary>
    ''' If the file is missing, this returns at once and every field keeps its current value. Under
    ''' On Error Resume Next a failing read is skipped and later reads still run.
    ''' </summary>
    Public Sub Input()
        On Error Resume Next

        If Not File.Exists(FileName) Then Exit Sub
        ' Uses the fixed file number 1; the Seek that follows puts the read position at the first
        ' byte.
        FileOpen(1, FileName, OpenMode.Binary)   '文件号fn不为0
        '/以上打开文件

        Seek(1, 1)

        ' Reads must follow exactly the order Write uses, including Length2 before Offset2;
        ' changing one side alone shifts every later value.
        FileGetObject(1, Mat)
        FileGetObject(1, LeftAnchor)
        FileGetObject(1, RightAnchor)
        FileGetObject(1, Radius)
        FileGetObject(1, Offset1)
        FileGetObject(1, Thickness1)
        FileGetObject(1, Length1) : FileGetObject(1, Width1) : FileGetObject(1, Z1STR)
        FileGetObject(1, Length2)
        FileGetObject(1, Offset2)
        FileGetObject(1, Thickness2)
        FileGetObject(1, Span2XA) : FileGetObject(1, Span2YA)
        FileGetObject(1, Span2XB) : FileGetObject(1, Span2YB)
        FileGetObject(1, Z2STR)
        FileGetObject(1, Length3)
        FileGetObject(1, Thickness3) : FileGetObject(1, Extent3X) : FileGetObject(1, Extent3Y) : FileGetObject(1, Z3STR)
        '/以上读取数据

        Reinforcement1 = Maths.Array.ApartDouble(Z1STR, False)
        ' Like Reinforcement1 above, each array is rebuilt from the string just read, because the
        ' arrays themselves are never written.
        Reinforcement2 = Maths.Array.ApartDouble(Z2STR, False)
        Reinforcement3 = Maths.Array.ApartDouble(Z3STR, False)


        ' Still runs after a read error because of On Error Resume Next, so file number 1 is
        ' released.
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes the same fields in the order Input reads them, on file number 6, storing the Z
    ''' strings and not the arrays. With no error trap here, a failure reaches the caller.
    ''' </summary>
    Public Sub Write()

        FileOpen(6, FileName, OpenMode.Binary)
        Try
        FilePutObject(6, Mat)
        FilePutObject(6, LeftAnchor)
        FilePutObject(6, RightAnchor)
        FilePutObject(6, Radius)
        FilePutObject(6, Offset1)
        FilePutObject(6, Thickness1)
        FilePutObject(6, Length1) : FilePutObject(6, Width1) : FilePutObject(6, Z1STR)
        FilePutObject(6, Length2)
        FilePutObject(6, Offset2)
        FilePutObject(6, Thickness2)
        FilePutObject(6, Span2XA) : FilePutObject(6, Span2YA)
        FilePutObject(6, Span2XB) : FilePutObject(6, Span2YB)
        FilePutObject(6, Z2STR)
        FilePutObject(6, Length3)
        FilePutObject(6, Thickness3) : FilePutObject(6, Extent3X) : FilePutObject(6, Extent3Y) : FilePutObject(6, Z3STR)
        Finally
        FileClose(6)
        End Try
    End Sub
    ''' <summary>
    ''' Builds and shows defaults only when there is more than one span; otherwise the form is left
    ''' as it is.
    ''' </summary>
    Public Shared Sub AutoPreData(ByVal MyForm As 变高度梁模板, ByVal Edge As PlaneSide, ByVal Arm() As ArmData)

        If Edge.Datas.SizeData.SpanNum > 1 Then
        Dim l2 As Double                     '副肢长度
        ' l2 runs from the pier centre to the last Xj of the first arm; UBound requires Xj to be
        ' non-empty.
        l2 = Arm(0).Xj(UBound(Arm(0).Xj)) - Arm(0).PierCenterX
        Dim L3 As Double                    '第三部分长
        ' Example: SpansL(1) = 40 and l2 = 5 give L3 = (40 / 2 - 5) * 2 = 30, so Length3 below
        ' becomes 34.
        L3 = Edge.Datas.SizeData.SpansL(1) / 2 - l2
        L3 *= 2
        Dim MyData As New PreModelB3
        With MyData
            .Mat = "Q235"
            .LeftAnchor = "锚08" : .RightAnchor = "锚08"
            .Radius = 5 : .Offset1 = 0.15 : .Thickness1 = 0.15 : .Length1 = 1.5 : .Width1 = 0.2 : .Z1STR = "0,25,50,75,100"
            ' Example: SpansL(0) = 30 and l2 = 5 give Length2 = 30 - 5 - 0.15 + 2 = 26.85.
            .Offset2 = 0.15 : .Thickness2 = 0.15 : .Length2 = Edge.Datas.SizeData.SpansL(0) - l2 - .Offset2 + 2
            .Span2XA = 1.5 : .Span2YA = 0.2 : .Span2XB = 1.5 : .Span2YB = 0.2 : .Z2STR = "0,50"
            ' FormatNumber rounds to three decimals and returns text, which is converted back to
            ' Double on assignment.
            .Length3 = FormatNumber(L3 + 4, 3) : .Thickness3 = 0.15 : .Extent3X = 1.5 : .Extent3Y = 0.2 : .Z3STR = "0,25,50,75,100"
        End With
        ' The defaults go straight to the form; nothing is saved to the file here.
        ShowPreData(MyForm, MyData)
        End If
    End Sub
    ''' <summary>
    ''' Clears every control first, so a control whose assignment fails under On Error Resume Next
    ''' stays empty instead of showing an older value.
    ''' </summary>
    Public Shared Sub ShowPreData(ByVal MyForm As 变高度梁模板, ByVal MyData As PreModelB3)

        On Error Resume Next
        MyForm.GetComboBox1().Text = ""
        MyForm.GetComboBox2().Text = "" : MyForm.GetComboBox3().Text = ""
        MyForm.GetTextBox5().Text = "" : MyForm.GetTextBox2().Text = "" : MyForm.GetTextBox4().Text = "" : MyForm.GetTextBox1().Text = "" : MyForm.GetTextBox3().Text = ""
        MyForm.GetTextBox14().Text = "" : MyForm.GetTextBox062().Text = "" : MyForm.GetTextBox103().Text = ""
        MyForm.GetTextBox11().Text = "" : MyForm.GetTextBox09().Text = "" : MyForm.GetTextBox12().Text = ""
        MyForm.GetTextBox08().Text = "" : MyForm.GetTextBox07().Text = "" : MyForm.GetTextBox05().Text = "" : MyForm.GetTextBox012().Text = "" : MyForm.GetTextBox042().Text = ""
        MyForm.GetTextBox03().Text = "" : MyForm.GetExtent3YTextBox().Text = "" : MyForm.GetTextBox13().Text = ""
        With MyData
            MyForm.GetComboBox1().Text = MyData.Mat
            MyForm.GetComboBox2().Text = .LeftAnchor : MyForm.GetComboBox3().Text = .RightAnchor
            MyForm.GetTextBox5().Text = .Radius : MyForm.GetTextBox2().Text = .Offset1 : MyForm.GetTextBox4().Text = .Thickness1 : MyForm.GetTextBox1().Text = .Length1 : MyForm.GetTextBox3().Text = .Width1
            MyForm.GetTextBox14().Text = .Z1STR : MyForm.GetTextBox062().Text = .Length2 : MyForm.GetTextBox103().Text = .Offset2
            MyForm.GetTextBox11().Text = .Thickness2 : MyForm.GetTextBox09().Text = .Span2XA : MyForm.GetTextBox12().Text = .Span2YA : MyForm.GetTextBox08().Text = .Span2XB : MyForm.GetTextBox07().Text = .Span2YB
            MyForm.GetTextBox05().Text = .Z2STR
            MyForm.GetTextBox012().Text = .Length3 : MyForm.GetTextBox042().Text = .Thickness3 : MyForm.GetTextBox03().Text = .Extent3X : MyForm.GetExtent3YTextBox().Text = .Extent3Y : MyForm.GetTextBox13().Text = .Z3STR
        End With
    End Sub
    ''' <summary>
    ''' Mirrors ShowPreData control for control. Text is converted to Double implicitly; a
    ''' non-numeric box raises an error that is skipped, so that field keeps its previous value.
    ''' </summary>
    Public Shared Sub GetFormData(ByVal MyForm As 变高度梁模板, ByRef MyData As PreModelB3)

        On Error Resume Next
        With MyData
            .Mat = MyForm.GetComboBox1().Text
            .LeftAnchor = MyForm.GetComboBox2().Text : .RightAnchor = MyForm.GetComboBox3().Text
            .Radius = MyForm.GetTextBox5().Text : .Offset1 = MyForm.GetTextBox2().Text : .Thickness1 = MyForm.GetTextBox4().Text : .Length1 = MyForm.GetTextBox1().Text : .Width1 = MyForm.GetTextBox3().Text
            .Z1STR = MyForm.GetTextBox14().Text : .Length2 = MyForm.GetTextBox062().Text : .Offset2 = MyForm.GetTextBox103().Text
            .Thickness2 = MyForm.GetTextBox11().Text : .Span2XA = MyForm.GetTextBox09().Text : .Span2YA = MyForm.GetTextBox12().Text : .Span2XB = MyForm.GetTextBox08().Text : .Span2YB = MyForm.GetTextBox07().Text
            .Z2STR = MyForm.GetTextBox05().Text
            .Length3 = MyForm.GetTextBox012().Text : .Thickness3 = MyForm.GetTextBox042().Text : .Extent3X = MyForm.GetTextBox03().Text : .Extent3Y = MyForm.GetExtent3YTextBox().Text : .Z3STR = MyForm.GetTextBox13().Text

            ' Rebuilding the arrays here keeps them in step with the Z strings that Write will
            ' store.
            .Reinforcement1 = Maths.Array.ApartDouble(.Z1STR, False) : .Reinforcement2 = Maths.Array.ApartDouble(.Z2STR, False) : .Reinforcement3 = Maths.Array.ApartDouble(.Z3STR, False)
        End With
    End Sub

End Class
