Namespace Global.ForceIO
    ''' <summary>
    ''' Usage (dead) load results, kept in the fixed stage folder 999 like the other load-case
    ''' readers of the report.
    ''' </summary>
    Friend Class UsageDeadIO
        Inherits StageIO
        Public Sub New(ByVal Size As DataIO.BeamSize)
            MyBase.New(Size, "999")
        End Sub
    End Class

    ''' <summary>
    ''' Combination strength table of a railway girder, the railway counterpart of HW_mIO.
    ''' </summary>
    Friend Class RwBeamIO
        Inherits HW_mIO
        Public Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
            MyBase.New(Size, GroupID)
        End Sub
        Public Overrides ReadOnly Property Suffix0() As String
            Get
                Return ".RwM"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Combination strength with the section forces, road girder.
    ''' </summary>
    Friend Class HwQueryIO
        Inherits HW_mIO
        Public Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
            MyBase.New(Size, GroupID)
        End Sub
        Public Overrides ReadOnly Property Suffix0() As String
            Get
                Return ".HwQ"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Combination strength with the section forces, railway girder.
    ''' </summary>
    Friend Class RwQueryIO
        Inherits HW_mIO
        Public Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
            MyBase.New(Size, GroupID)
        End Sub
        Public Overrides ReadOnly Property Suffix0() As String
            Get
                Return ".RwQ"
            End Get
        End Property
    End Class
End Namespace
