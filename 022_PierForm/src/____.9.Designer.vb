Partial Class 桥墩结构
    Inherits System.Windows.Forms.Form

    Friend WithEvents gridLayout10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lateralPicture As System.Windows.Forms.PictureBox
    Friend WithEvents gridColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents xCoordinateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents roadElevationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents yCoordinateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents planePicture As System.Windows.Forms.PictureBox
    Friend WithEvents gridLayout11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents w1Group As System.Windows.Forms.GroupBox
    Friend WithEvents c3Grid As System.Windows.Forms.DataGridView
    Friend WithEvents textColumn36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents w2Group As System.Windows.Forms.GroupBox
    Friend WithEvents c4Grid As System.Windows.Forms.DataGridView
    Friend WithEvents textColumn28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textColumn35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents drawingPage5 As System.Windows.Forms.TabPage
    Friend WithEvents xaGroup As System.Windows.Forms.GroupBox
End Class
