''' <summary>
''' Writes the header section: the DXF version the writer produces and the drawing extents.
''' </summary>
Public Class Headers

    ''' <summary>
    ''' The DXF release of the file written, as ten times the release number (R2000 gives 150).
    ''' </summary>
    Public Const Version As Integer = 150

    ''' <summary>
    ''' Appends the section to F; minPoint and maxPoint give $EXTMIN and $EXTMAX in X and Y.
    ''' </summary>
    Public Shared Sub GetHeader(ByVal CTR As SystemData.Datas, ByVal F As List(Of String), ByVal minPoint As Double(), ByVal maxPoint As Double())
        F.Add("0") : F.Add("SECTION")
        F.Add("2") : F.Add("HEADER")
        F.Add("9") : F.Add("$ACADVER")
        F.Add("1") : F.Add("AC1015")
        F.Add("9") : F.Add("$EXTMIN")
        F.Add("10") : F.Add(minPoint(0))
        F.Add("20") : F.Add(minPoint(1))
        F.Add("9") : F.Add("$EXTMAX")
        F.Add("10") : F.Add(maxPoint(0))
        F.Add("20") : F.Add(maxPoint(1))
        F.Add("0") : F.Add("ENDSEC")
    End Sub

End Class

''' <summary>
''' Datas.Version as ObjectA reads it: the DXF release this writer produces.
''' </summary>
Friend Module DatasVersion
    <System.Runtime.CompilerServices.Extension>
    Friend Function Version(ByVal CTR As SystemData.Datas) As Integer
        Return Headers.Version
    End Function
End Module
