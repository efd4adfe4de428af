Imports Maths

Public Class LastPrestressIO
  Inherits ForceResultFile
  Public Sub New(Size As DataIO.BeamSize, GroupID As String)
    MyBase.New(Size, GroupID)
  End Sub

  Public Overrides ReadOnly Property Suffix As String
    Get
      Return ".LastPre"
    End Get
  End Property

  ''' <summary>
  ''' Each curve is written to its own file, because DataID is set to the curve's Index before
  ''' FileName is read. Each point becomes one line: X to 3 decimals, Y to 2 decimals, then the
  ''' curve's K repeated on every line.
  ''' </summary>
  Public Sub WriteLastPreStresss(Binds As List(Of Maths.Fx))
    If Binds Is Nothing Then Exit Sub
    For I As Integer = 0 To Binds.Count - 1
      Dim SStr As String = ""
      ' A curve whose Xi is Nothing still gets a file, and that file is empty. Yi must hold at
      ' least as many entries as Xi.
      If Not Binds(I).Xi Is Nothing Then
        For J As Integer = 0 To UBound(Binds(I).Xi)
          ' FormatNumber returns a string, so assigning it to a Double stores the rounded value.
          ' For example, 1.23456 becomes 1.235.
          Dim Xv As Double = FormatNumber(Binds(I).Xi(J), 3)
          Dim Yv As Double = FormatNumber(Binds(I).Yi(J), 2)
          Dim nPre As Double = FormatNumber(Binds(I).K, 2)
          Dim BindR As String = ""
          If Yv > nPre Then BindR = ""
          SStr += Xv & Space & Yv & Space & nPre & Space & BindR & EnterKey
        Next
      End If
      DataID = Binds(I).Index
      IO.File.WriteAllText(FileName, SStr)
    Next
  End Sub

  Public Function InputLastPreStressFile(BindIndex As String) As String
    DataID = BindIndex
    Return StageIO.GetString(FileName)
  End Function
  Public Function InputLastPreStress(BindIndex As String) As List(Of String)()
    DataID = BindIndex
    Return StageIO.GetArray(FileName)
  End Function
  ''' <summary>
  ''' Rebuilds the curve saved by WriteLastPreStresss for BindIndex. Rows whose first field is empty
  ''' are skipped. K is overwritten on each row, so the last row read sets it.
  ''' </summary>
  Public Function GetPreStress(BindIndex As String) As Maths.Fx
    Dim InP As List(Of String)() = InputLastPreStress(BindIndex)
    If InP Is Nothing Then Return Nothing
    Dim Fxs As New Maths.Fx
    ' The arrays are sized for every row, then trimmed below to the K rows actually kept.
    ReDim Fxs.Xi(UBound(InP)), Fxs.Yi(UBound(InP))
    Dim K As Integer = 0
    For I As Integer = 0 To UBound(InP)
      If InP(I)(0) = "" Then Continue For
      Fxs.Xi(K) = InP(I)(0)
      Fxs.Yi(K) = InP(I)(1)
      Fxs.K = InP(I)(2)
      K += 1
    Next
    ' When no row is kept, the arrays keep their full length.
    If K > 0 Then ReDim Preserve Fxs.Xi(K - 1), Fxs.Yi(K - 1)
    Return Fxs
  End Function
End Class
