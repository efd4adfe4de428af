Partial Public Class PictureForm
	Inherits Form
	
	''' <summary>
	''' Current zoomed size of the picture box, kept as Doubles so repeated wheel steps scale from
	''' unrounded values; the wheel handler reads and updates them.
	''' </summary>
	Dim m_Width,m_Height,m_Ratio  as Double
	Public PictureBox1 As PictureBox
	
	Public Sub New()
		'
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		'
      InitializeComponent()
      BackColor = Color.White            
        PictureBox1 = new PictureBox
        PictureBox1.BackColor = Color.White
        ' Zoom mode keeps the image's own aspect ratio inside the box whatever size the box is
        ' given, so zooming only has to resize and move the box.
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom        
        PictureBox1.Visible = true
        PictureBox1.Top = 0
        PictureBox1.Left = 0
        '''This form are only used to display images so how to scale the disign to fill the whole form will be an important part of this tread
        '''So no need to add the controls in this form, we can only to adjust the backcolor of these controls to get the better display effect 
        Controls.Add(PictureBox1)
    End Sub

    Private Sub Form1Load(n As Object, o As EventArgs) Handles MyBase.Load
      if true then
      ' Fitting first means the size stored below is the fitted size, which the first wheel step
      ' then scales from.
      AutoFit()
        '//Annonce a variable to keep the image ratio to make sure the zooming is not mispresented
        '//The ratio of width and height is the value to observe to make sure we don;t distory the image

        m_Height = PictureBox1.Height
        m_Width = PictureBox1.Width
        m_Ratio = PictureBox1.Width/m_Height
        '//Add the events
        '//roll the mouse wheel to make the image zoom in or zoom out
        AddHandler MouseWheel,New MouseEventHandler(AddressOf Form1Form1MouseWheel)
        AddHandler SizeChanged,New EventHandler(AddressOf Form1Form1SizeChanged)
        ' A double-click on either the picture box or the bare form area refits the picture.
        AddHandler PictureBox1.MouseDoubleClick,New MouseEventHandler(AddressOf Form1MouseDown)
        AddHandler MouseDoubleClick,New MouseEventHandler(AddressOf Form1MouseDown)
        ' Press and release are wired on both the form and the picture box, so a drag can start on
        ' either.
        AddHandler MouseDown,New MouseEventHandler(AddressOf Form1PictureBox1MouseDown)
        AddHandler MouseUp,New MouseEventHandler(AddressOf Form1PictureBox1MouseUp)
        AddHandler PictureBox1.MouseDown,New MouseEventHandler(AddressOf Form1PictureBox1MouseDown)
        AddHandler PictureBox1.MouseUp,New MouseEventHandler(AddressOf Form1PictureBox1MouseUp)

      end if
    End Sub
   	
    ''' <summary>
    ''' The box's centre in form coordinates, because Left and Top are relative to the form; the
    ''' wheel handler moves this centre to zoom around the cursor.
    ''' </summary>
    Public ReadOnly Property CenterX As Double
           Get
              Return (PictureBox1.Left + (PictureBox1.Width  / 2))
           End Get
    End Property
    Public ReadOnly Property CenterY As Double
          Get
             Return (PictureBox1.Top +(PictureBox1.Height / 2))
          End Get
    End Property

	Private Sub Form1Form1MouseWheel(n As Object,o As MouseEventArgs)
      if true then
          Dim x, y As Integer
        x = o.X
        y = o.Y
       Dim xx, yy As Double
        xx = CenterX
        yy = CenterY

	Dim wheelDelta as Integer
	Dim wheelScrollLines as Integer
	wheelDelta = System.Windows.Forms.SystemInformation.MouseWheelScrollLines
	' One notch (Delta 120) with 3 scroll lines gives 3; a notch toward the user (Delta -120)
	' gives -3.
	wheelScrollLines = o.Delta * System.Windows.Forms.SystemInformation.MouseWheelScrollLines /120
	Dim change as Double
	change = wheelScrollLines * 16
	Dim Ratio as Double

	' The step is measured against the longer side, so the longer side changes by 16 pixels per
	' line and the shorter side in proportion; for 400 by 300 and 3 lines, Ratio is 448/400 =
	' 1.12.
	If m_Height > m_Width Then
    Ratio = Math.Max(m_Height + change, 10)/ m_Height
	Else
	Ratio = Math.Max(m_Width + change, 10)/ m_Width	
	end if
 	
        ' Moving the centre away from the cursor by the same ratio keeps the point under the
        ' cursor in place; a centre 100 pixels right of it moves to 112.
        xx = x + (xx - x) * Ratio
        yy = y + (yy - y) * Ratio

        m_Height = m_Height * Ratio
        ' Each side is kept at 10 pixels or more.
        m_Height = Math.Max(m_Height, 10)
        m_Width = m_Width * Ratio
        m_Width = Math.Max(m_Width, 10)

        PictureBox1.Height = m_Height
        PictureBox1.Width = m_Width
        PictureBox1.Left = xx - (PictureBox1.Width / 2)
        PictureBox1.Top = yy - (PictureBox1.Height / 2)
      end if
    End Sub  
	
	Private Sub Form1MouseDown (n As Object,o As MouseEventArgs)
     	AutoFit()
    End Sub
	
    PRIVATE Sub Form1Form1SizeChanged(n As Object,o As EventArgs)
      AutoFit()
    End Sub
		''' <summary>
		''' Puts the box at the form's corner and sizes it from the form's outer Width and Height
		''' with fixed margins.
		''' </summary>
		Private Sub AutoFit()
		      PictureBox1.Top = 0
	        PictureBox1.Left = 0
	        PictureBox1.Height = Height - 60
	        PictureBox1.Width = Width - 15
	        m_Height = PictureBox1.Height
	        m_Width = PictureBox1.Width
		    End Sub
		

    Private m_startpointX, m_startpointY as Double
    Public Property StartX() As Double
      Get
            Return m_startpointX
      End Get
      Set(byval value as Double)
        m_startpointX= value
      End Set
    End Property
    Public Property StartY() As Double
      Get
            Return m_startpointY
      End Get
      Set(byval value as Double)
        m_startpointY= value
      End Set
    End Property

    Private Sub Form1PictureBox1MouseDown(n As Object, o As MouseEventArgs)
        StartX = o.X
        StartY = o.Y
    End Sub
	
    ''' <summary>
    ''' The picture moves once, on release, by the distance between the press and release points;
    ''' pressing at (100,50) and releasing at (130,40) shifts it 30 right and 10 up.
    ''' </summary>
    Private Sub Form1PictureBox1MouseUp(n As Object, o As MouseEventArgs)
        Dim x As Double = PictureBox1.Left
        Dim y As Double = PictureBox1.Top

        PictureBox1.Left = x + o.X - StartX
        PictureBox1.Top = y + o.Y - StartY

    End Sub
	
End Class
