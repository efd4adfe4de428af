Imports FormSet.Bar.BarBasic.BasicPara
Imports System.Math
Imports Entity

Public Class BarLineX
    Inherits BarPLine

#Region "Constructor"

    Public Sub New(ByVal MyReinforce As Data)
        MyBase.New(MyReinforce)
    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' Start of the usable span: the larger of the bar's start position and the start head
    ''' clearance. For example, StartXi 50 with StartHeadToSide 100 gives 100.
    ''' </summary>
    Public ReadOnly Property StartXi As Double
        Get
            Return Max(Data.StartXi, Data.StartHeadToSide)
        End Get
    End Property

    ''' <summary>
    ''' End of the usable span: the smaller of the bar's end position and BeamLength minus the
    ''' end head clearance. For example, 6000 with 6000 and 100 gives 5900.
    ''' </summary>
    Public ReadOnly Property EndXi As Double
        Get
            Return Min(Data.EndXi, Data.BeamLength - Data.EndHeadToSide)
        End Get
    End Property

#End Region

#Region "Derived Functions"

    ''' <summary>
    ''' 獲取中線,若Userdtype本身在繪製時不會使中線突出,此時就不需要重寫此函數,相反則要重新該函數
    ''' </summary>
    Public Overridable Overloads Function GetMidLine(ByVal BaseLine As Pline, ByVal AtBaseLineRight As Boolean, ByVal CenterToEdge As Double) As Pline
        Dim StartAnchorLength As Double
        Dim StartLine As New Line
        Dim EndAnchorLength As Double
        Dim EndLine As New Line

        ' Vertical cutting lines at the span limits, running from y -1000 to +1000.
        StartLine.Pt1(0) = StartXi
        StartLine.Pt1(1) = -1000
        StartLine.Pt2(0) = StartXi
        StartLine.Pt2(1) = +1000
        EndLine.Pt1(0) = EndXi
        EndLine.Pt1(1) = -1000
        EndLine.Pt2(0) = EndXi
        EndLine.Pt2(1) = +1000
        Dim BaseLineTrim As Object = GetTrim.Trim(BaseLine, StartLine, EndLine)
        ' The side flag only chooses the offset direction.
        If AtBaseLineRight Then
            MidPLine = Entity.OffSet.OffsetAtRight(BaseLineTrim, CenterToEdge)
        Else
            MidPLine = Entity.OffSet.OffsetAtLeft(BaseLineTrim, CenterToEdge)
        End If
        StartAnchorLength = Data.StartAnchorLength
        EndAnchorLength = Data.EndAnchorLength
        ' Anchorage is shortened so the bar stops at the head clearance. For example, StartXi
        ' 300, clearance 100 and anchorage 500 gives 200.
        If (Data.StartXi - StartAnchorLength < Data.StartHeadToSide) Then
            StartAnchorLength = Max(0, Data.StartXi - Data.StartHeadToSide)
        End If
        ' For example, BeamLength 6000, clearance 100, EndXi 5500 and anchorage 600 gives 400.
        If (Data.EndXi + EndAnchorLength > Data.BeamLength - Data.EndHeadToSide) Then
            EndAnchorLength = Max(0, (Data.BeamLength - Data.EndHeadToSide) - Data.EndXi)
        End If

        ' Both ends are extended only after trimming and offsetting.
        MidPLine = MidPLine.Extend(StartAnchorLength, EndAnchorLength)
        Return MidPLine
    End Function

#End Region

End Class
