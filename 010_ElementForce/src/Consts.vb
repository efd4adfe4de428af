''' <summary>
''' Switches and file names of the force data, written from their callers. The debug switches keep
''' their shipped value (off); giEdition is the full edition.
''' </summary>
Friend Module ElementForceConst
    Friend Const DEBUG_ As Boolean = False
    Friend Const DEBUGVB As Boolean = False
    Friend Const giEdition As Integer = 2
    Friend Const BACKSLANT As String = "\"
    Friend Const EXTNAME_PIER As String = ".PIER"
    Friend Const EXTNAME_BSUP As String = ".BSUP"
    Friend Const Beam_Crowd As String = "\Crowd.dat"
    Friend Const Beam_CrowdFull As String = "\CrowdFull.dat"
End Module

''' <summary>
''' DataID prefixes of the generated files. Sections and widths use the prefixes that
''' AutoBeamSection deletes before a new run, so a run replaces the files of the last one.
''' </summary>
Friend Class FileDefine
    Friend Const NodeXStart As String = "NodeX"
    Friend Const XBeamStart As String = "XBeam"
    Friend Const SecDataHead As String = NodeXStart
    Friend Const DeckWidth As String = XBeamStart
End Class

Friend Class FileShape
    Friend Const xBar As String = "\xBar.dat"
End Class

''' <summary>CornerSection: sections given by corner points (DataSec files); BorderSection: by outlines.</summary>
Friend Enum SectionTypeName
    CornerSection
    BorderSection
End Enum

Namespace Global.DataIO
    Friend Module ForceFileConst
        Friend Const SectionTypeNum As ElementForce.SectionTypeName = ElementForce.SectionTypeName.CornerSection
        Friend Const File_Pre_Stress As String = "\vPreStress.dat"
    End Module
End Namespace
