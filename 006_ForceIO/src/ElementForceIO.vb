Imports DataIO
Imports ElementForce

Public Class HW_mIO
  Inherits ForceResultFile

  Public Sub New(Size As DataIO.BeamSize, GroupID As String)
    MyBase.New(Size, GroupID)
  End Sub
  ''' <summary>
  ''' One file is written per LoadType. Each element gets two lines of eight space-separated fields:
  ''' element ID, node label, max and min of force component 2, max and min K factors, then each
  ''' force times its matching factor. For example, MaxFi(2)=10 and MaxKi=1.5 give 15.
  ''' </summary>
  Friend Overrides Sub WriteItemFile(EleF As List(Of Force), LoadType As String)
    Dim Input1 As String = "", Input2 As String = ""
    Dim Values1(7) As String, Values2(7) As String
    Dim CRLFs As String = ""
    For I As Integer = 0 To EleF.Count - 1
      Values1(0) = EleF(I).EleID
      ' The label joins NI, then "(I" and NJ in parentheses. With NI=4 and NJ=5 this gives
      ' "4(I5)", and the J line below gives "4(J5)".
      Values1(1) = EleF(I).NI & "(I" & CType(EleF(I).NJ, String) & ")"
      Values1(2) = FormatNumber(EleF(I).MaxFi(2), 1)
      Values1(3) = FormatNumber(EleF(I).MinFi(2), 1)
      Values1(4) = FormatNumber(EleF(I).MaxKi, 1)
      Values1(5) = FormatNumber(EleF(I).MinKi, 1)
      Dim MomenMxi As Double = EleF(I).MaxFi(2) * EleF(I).MaxKi
      Dim MomenMni As Double = EleF(I).MinFi(2) * EleF(I).MinKi
      ' A digit count of -1 makes FormatNumber use the regional default number of decimals.
      Values1(6) = FormatNumber(MomenMxi, -1)
      Values1(7) = FormatNumber(MomenMni, -1)

      Values2(0) = EleF(I).EleID
      Values2(1) = EleF(I).NI & "(J" & EleF(I).NJ & ")"
      Values2(2) = FormatNumber(EleF(I).MaxFj(2), 1)
      Values2(3) = FormatNumber(EleF(I).MinFj(2), 1)
      Values2(4) = FormatNumber(EleF(I).MaxKj, 1)
      Values2(5) = FormatNumber(EleF(I).MinKj, 1)
      Dim MomenMxj As Double = EleF(I).MaxFj(2) * EleF(I).MaxKj
      Dim MomenMnj As Double = EleF(I).MinFj(2) * EleF(I).MinKj
      Values2(6) = FormatNumber(MomenMxj, -1)
      Values2(7) = FormatNumber(MomenMnj, -1)

      ' Both strings are cleared for each element because Values1 and Values2 are reused across
      ' iterations.
      Input1 = "" : Input2 = ""
      For J As Integer = 0 To 7
        Input1 &= Values1(J) & Space
        Input2 &= Values2(J) & Space
      Next
      CRLFs &= Input1 & EnterKey & Input2 & EnterKey
    Next

    DataID = LoadType
    IO.File.WriteAllText(FileName, CRLFs)
  End Sub
  Public Overrides Function GetEleItemForce(ItemID As String, Ele As DataElement) As List(Of Force)
    Dim Inputs As List(Of String)() = InputArray(ItemID)
    If Inputs Is Nothing Then Return Nothing
    Dim Rows As Integer = UBound(Inputs) + 1
    Dim Forces As New List(Of Force)
    For I As Integer = 0 To UBound(Inputs) Step 2
      If Inputs(I)(0) = "" Then Continue For
      Dim F As New Force
      ReDim F.MaxFi(2), F.MinFi(2), F.MaxFj(2), F.MinFj(2)
      F.EleID = Inputs(I)(0)
      F.NI = Ele.Eles(F.EleID - 1).NI
      F.MaxFi(2) = Inputs(I)(2)
      F.MinFi(2) = Inputs(I)(3)
      F.MaxKi = Inputs(I)(4)
      F.MinKi = Inputs(I)(5)
      F.Y0 = 1
      F.FAIc = 1
      F.NJ = Ele.Eles(F.EleID - 1).NJ
      ' Assumes each I-end line is followed directly by its J-end line at I + 1.
      F.MaxFj(2) = Inputs(I + 1)(2)
      F.MinFj(2) = Inputs(I + 1)(3)
      F.MaxKj = Inputs(I + 1)(4)
      F.MinKj = Inputs(I + 1)(5)
      Forces.Add(F)
    Next
    Return Forces
  End Function
End Class
