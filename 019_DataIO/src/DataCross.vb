Imports Entity
''' <summary>
''' Holds a route's cross-section slope table as CrossData rows. Each row is keyed by a chainage
''' text Ki and a numeric position Xi, which RouteMain.GetMileX derives from Ki. Input loads the
''' rows from a binary file, or builds a two-row default spanning the project's start and last
''' mileage, and Write saves them in the same field order. GetArray and GetData move the rows to and
''' from string tables, and GetMidData interpolates a row at any position for GetCenterAltitudeDY.
''' </summary>
Public Class DataCross
    Public PointNum As Integer
    ''' <summary>
    ''' GetMidData relies on rows ordered by rising Xi, because it stops at the first pair that
    ''' brackets the position.
    ''' </summary>
    Public Dat() As CrossData
    
    Public RouteMain As RouteMain

    Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    Public ReadOnly Property FileName() As String
        Get
            Return RouteMain.GetDataPath + "\横断面数据.dat"
        End Get

    End Property
    ''' <summary>
    ''' Each row has seven columns: Ki, left height, right height, left and right top slopes, left
    ''' and right bottom slopes, and GetData reads these indexes back; Array and ArrayB are only
    ''' cleared, and with no points ArrayA stays Nothing.
    ''' </summary>
    Sub GetArray(ByRef Array As List(Of String), _
                    ByRef ArrayA() As List(Of String), _
                    Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array = Nothing
        ArrayA = Nothing
        ArrayB = Nothing

        Dim i As Integer

        If PointNum <= 0 Then Exit Sub

        ReDim ArrayA(PointNum - 1)

        For i = 0 To PointNum - 1

            ArrayA(i) = New List(Of String)()

            With Dat(i)
                ArrayA(i).Add(.Ki)
                ArrayA(i).Add(.LeftAutitudeZi)
                ArrayA(i).Add(.RightAutitudeZi)

                ArrayA(i).Add(.LeftTopi)
                ArrayA(i).Add(.RightTopi)

                ArrayA(i).Add(.LeftBottomi)
                ArrayA(i).Add(.RightBottomi)
                
            End With
        Next


    End Sub
    
    ''' <summary>
    ''' An empty table leaves the current rows untouched; Xi is not set here, only by Input and
    ''' _InitStandardData.
    ''' </summary>
    Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        Dim i As Integer


        If ArrayA Is Nothing OrElse ArrayA.Length <= 0 Then Exit Sub
        PointNum = UBound(ArrayA) + 1
        ReDim Dat(PointNum - 1)

        For i = 0 To PointNum - 1


            With Dat(i)
                .Ki = ArrayA(i)(0)
                .LeftAutitudeZi = ArrayA(i)(1)
                .RightAutitudeZi = ArrayA(i)(2)

                .LeftTopi = ArrayA(i)(3)
                .RightTopi = ArrayA(i)(4)

                .LeftBottomi = ArrayA(i)(5)
                .RightBottomi = ArrayA(i)(6)
            End With

        Next



    End Sub
    ''' <summary>
    ''' A missing file or a stored count of zero falls back to _InitStandardData; fields are read in
    ''' Write's order, and Xi is recomputed from Ki because it is not stored.
    ''' </summary>
    Public Sub Input()
        On Error GoTo ReadFailed
        If Not System.IO.File.Exists(FileName) Then
            _InitStandardData()
            Exit Sub
        End If

        FileOpen(20, FileName, OpenMode.Binary)
        Seek(20, 1)
        FileGetObject(20, PointNum)
        If PointNum > 0 Then
            ReDim Dat(PointNum - 1)
            For i As Integer = 0 To PointNum - 1
                With Dat(i)
                    FileGetObject(20, .Ki)

                    FileGetObject(20, .LeftAutitudeZi)
                    FileGetObject(20, .RightAutitudeZi)

                    FileGetObject(20, .LeftTopi)
                    FileGetObject(20, .RightTopi)

                    FileGetObject(20, .LeftBottomi)
                    FileGetObject(20, .RightBottomi)
                    .Xi = RouteMain.GetMileX(.Ki)
                End With
            Next
        Else
            _InitStandardData()
        End If

        FileClose(20)
        Exit Sub
ReadFailed:
        Dim ReadError As Exception = Err.GetException()
        FileClose(20)
        Throw ReadError
    End Sub
    Public Sub Write()
        Dim i As Integer
        FileOpen(31, FileName, OpenMode.Binary)
        FilePutObject(31, PointNum)
        If PointNum > 0 Then
            With Me
                For i = 0 To PointNum - 1
                    With Dat(i)
                        FilePutObject(31, .Ki)

                        FilePutObject(31, .LeftAutitudeZi)
                        FilePutObject(31, .RightAutitudeZi)

                        FilePutObject(31, .LeftTopi)
                        FilePutObject(31, .RightTopi)

                        FilePutObject(31, .LeftBottomi)
                        FilePutObject(31, .RightBottomi)
                        
                    End With
                Next

            End With
        End If

        FileClose(31)

    End Sub
    ''' <summary>
    ''' Acts only while no points are loaded; the two rows get the start and last mileage from
    ''' Datas, with heights and slopes at their defaults.
    ''' </summary>
    Private Sub _InitStandardData()
        If PointNum <> 0 Then Exit Sub
        With New Datas(RouteMain)
            .GetDatas()
            PointNum = 2
            ReDim Dat(PointNum - 1)
            Dat(0) = New CrossData()
            Dat(1) = New CrossData()
            Dat(0).Ki = RouteMain.GetMileK(.StartMile)
            Dat(1).Ki = RouteMain.GetMileK(.LastMile)
            Dat(0).Xi = RouteMain.GetMileX(Dat(0).Ki)
            Dat(1).Xi = RouteMain.GetMileX(Dat(1).Ki)
        End With
    End Sub

    
    ''' <summary>
    ''' With no rows the result has zero heights and slopes at Xm, and outside the range the end row
    ''' is returned as is. Otherwise the first pair with Dat(i).Xi &lt;= Xm &lt;= Dat(i+1).Xi feeds
    ''' MidValue for each of the six values; for Xi 0, 100, 200 and Xm 100 the pair 0–100 is used.
    ''' The result's Ki is left empty.
    ''' </summary>
    Public Function GetMidData(ByVal Xm As Double) As CrossData
        '根据中桩点里程返回桩点横断面数据信息
        Dim CrossData As New CrossData
        If Dat Is Nothing OrElse Dat.Length = 0 Then
            CrossData = New CrossData
            CrossData.Xi = Xm
            CrossData.LeftAutitudeZi = 0
            CrossData.RightAutitudeZi = 0

            CrossData.LeftTopi = 0
            CrossData.RightTopi = 0

            CrossData.LeftBottomi = 0
            CrossData.RightBottomi = 0
            Return CrossData
        End If
        If Xm < Dat(0).Xi Then Return Dat(0)
        If Xm > Dat(UBound(Dat)).Xi Then Return Dat(UBound(Dat))

        For i As Integer = 0 To UBound(Dat) - 1
            If Xm >= Dat(i).Xi And Xm <= Dat(i + 1).Xi Then
                CrossData.Xi = Xm
                CrossData.LeftTopi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).LeftTopi, Dat(i + 1).Xi, Dat(i + 1).LeftTopi, Xm)
                CrossData.RightTopi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).RightTopi, Dat(i + 1).Xi, Dat(i + 1).RightTopi, Xm)

                CrossData.LeftBottomi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).LeftBottomi, Dat(i + 1).Xi, Dat(i + 1).LeftBottomi, Xm)
                CrossData.RightBottomi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).RightBottomi, Dat(i + 1).Xi, Dat(i + 1).RightBottomi, Xm)
                CrossData.LeftAutitudeZi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).LeftAutitudeZi, Dat(i + 1).Xi, Dat(i + 1).LeftAutitudeZi, Xm)
                CrossData.RightAutitudeZi = Maths.Geometry.MidValue(Dat(i).Xi, Dat(i).RightAutitudeZi, Dat(i + 1).Xi, Dat(i + 1).RightAutitudeZi, Xm)
                Exit For
            End If
        Next
        Return CrossData
    End Function

    ''' <summary>
    ''' Below the left height, the difference from the left height is scaled by LeftTopi; otherwise
    ''' the difference from the right height is scaled by RightTopi. Left 10, CenterZ 8, LeftTopi
    ''' 1.5 gives -3, and CenterZ equal to the left height takes the right branch.
    ''' </summary>
    Public Shared Function GetCenterAltitudeDY(ByVal CROSS As CrossData, ByVal CenterZ As Double) As Double
        '计算设计线的横坡点夹层
        Dim Dy As Double
        If CenterZ < CROSS.LeftAutitudeZi Then
            Dy = CenterZ - CROSS.LeftAutitudeZi
            GetCenterAltitudeDY = Dy * CROSS.LeftTopi
        Else
            Dy = CenterZ - CROSS.RightAutitudeZi
            GetCenterAltitudeDY = Dy * CROSS.RightTopi
        End If
    End Function
    

End Class
