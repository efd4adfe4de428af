''' <summary>
''' 通用预应力筋类，适用定义预应力筋布置情况。跨、普通孔道、弯束、腹束等预应力筋均可转换为该类。 
''' </summary>
Public Structure VPreData
  ''' <summary>
  ''' Dim fields in a Structure are Public; no code here checks that StartX lies before EndX.
  ''' </summary>
  Dim StartX As Double
  Dim EndX As Double
  ''' <summary>
  ''' Like every field here, zero in a new VPreData, and the whole record is copied on assignment.
  ''' </summary>
  Dim CountZ As Integer
  ''' <summary>
  ''' 纵向间距
  ''' </summary>
  Dim SpaceX As Double
  ''' <summary>
  '''横向间距
  ''' </summary>
  Dim SpaceZ As Double
  ''' <summary>
  ''' 油孔道直径
  ''' </summary>
  Dim Diameter As Double
  ''' <summary>
  ''' 钢绞线标准强度
  ''' </summary>
  Dim Stress As Double
End Structure
