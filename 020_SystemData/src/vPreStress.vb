''' <summary>
''' Holds prestressing-steel values for one user and index, stored in a binary file. Input and Write
''' must read and write the fields in the same order.
''' </summary>
Public Class vPreStress

    Public MatID As vPreStressID
    Public fpk As Double
    Public fpd_fp As Double
    Public fpd_fp_ As Double
    Public Ep As Double
    Public Stress As Double
    Dim UserID As String
    Dim Index As String

    Sub New(ByVal UserID As String, ByVal Index As String)
        Me.UserID = UserID
        Me.Index = Index
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            ' With Index "1" the file is DataPath(UserID) followed by "\vPreStress1.DAT".
            Dim fname = Main.DataPath(Me.UserID) & "\vPreStress" & Me.Index & ".DAT"
            Return fname
        End Get
    End Property

    Public Sub Input()
        If FileName Is Nothing OrElse FileName = "" Then Return
        If System.IO.File.Exists(FileName) = False Then Return
        ' Any read error is skipped, and fields that fail keep their earlier values.
        On Error Resume Next

        FileOpen(3, FileName, OpenMode.Binary)
        ' Binary file positions start at 1, so this reads from the beginning of the file.
        Seek(3, 1)

        FileGetObject(3, MatID)
        FileGetObject(3, fpk)
        FileGetObject(3, fpd_fp)
        FileGetObject(3, fpd_fp_)
        FileGetObject(3, Ep)
        FileGetObject(3, Stress)

        FileClose(3)
    End Sub

    Public Sub Write()
        Dim opened As Boolean = False
        On Error GoTo WriteFailed
        ' Opening in Binary mode creates the file if it is missing.
        FileOpen(4, FileName, OpenMode.Binary)
        opened = True

        FilePutObject(4, MatID)
        FilePutObject(4, fpk)
        FilePutObject(4, fpd_fp)
        FilePutObject(4, fpd_fp_)
        FilePutObject(4, Ep)
        FilePutObject(4, Stress)
        FileClose(4)
        Exit Sub
WriteFailed:
        Dim writeError As Exception = Err.GetException()
        If opened Then FileClose(4)
        Throw writeError
    End Sub

    Public Sub AutoData()
        ' Sets Index to the literal "Index", so the defaults are written to vPreStressIndex.DAT
        ' whatever index was given to the constructor.
        Me.Index = "Index"
        MatID = vPreStressID.KL400
        fpk = 785
        fpd_fp = 650
        fpd_fp_ = 400
        Ep = 195000
        Stress = 500
        Write()
    End Sub

End Class
