''' <summary>
''' Same storage and geometry as PierFront, but keeps the side outline in its own pair of files.
''' </summary>
Public Class PierLateral
       Inherits PierFront

       Public Sub New(ByVal PierMain As PierMain)
           MyBase.New(PierMain)
       End Sub

       ''' <summary>
       ''' Only the file suffixes differ, so GetGeometry and WriteGeometry work unchanged on the
       ''' lateral outline.
       ''' </summary>
       Public Overrides ReadOnly Property LeftFileID() As String
           Get
               Return PierMain.GetDataPath() + "_LeftLateralData.Txt"
           End Get
       End Property

       Public Overrides ReadOnly Property RightFileID() As String
           Get
               Return PierMain.GetDataPath() + "_RightLateralData.Txt"
           End Get
       End Property

   End Class
