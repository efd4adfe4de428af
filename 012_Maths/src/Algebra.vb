''' <summary>
''' Provides shared arithmetic helpers and a linear solver: a parity test, a last-digit reader, and
''' ResultEquation, which reduces a square coefficient matrix to upper-triangular form and then
''' back-substitutes. The solver works on copies, so the caller's matrix and right-hand side are not
''' changed. Two private routines write a vector or a square matrix to a text file through fixed
''' file numbers.
''' </summary>
Public Class Algebra


    ''' <summary>
    ''' Dans le cas d'un nombre pair, la division de n par 2 est un nombre entière entrainant sa soustraction par 2n aura un résultat nulle qui est inférieur à 0.1.
    ''' Dans le cas contraire c’est-à-dire d’un nombre impair la différence entre N-2n sera supérieur à 0.1.            
    ''' </summary>
    ''' <param name="N">N : les atomes du nombre à étudier</param>
    ''' <returns>retourne true si le nombre est pair ou false si pas</returns>
    ''' <remarks></remarks>
    Public Shared Function EvenNumber(ByVal N As Integer) As Boolean
        Dim estPair = False
        ' Subtracting 0.1 moves an exact half below .5 so CInt rounds it down: for 7, 3.4 gives 3
        ' and 7-6=1, so odd; for 6, 2.9 gives 3 and 6-6=0, so even.
        If N - 2 * CInt(N / 2 - 0.1) = 0 Then
            estPair = True
        End If
        Return estPair
    End Function

    ''' <summary>
    ''' Routine permettant de trouver le dernier chiffre d'un nombre qui est situé à ses extrémités 
    ''' </summary>
    ''' <param name="n">n : le nombre à étudier</param>
    ''' <returns>la fonction renvoi un chiffre situé à l'extrémité</returns>
    ''' <remarks></remarks>
    Public Shared Function EndNumber(ByVal n As Integer) As Integer
        Dim extremiteDroiteNombre As Integer
        Dim chaineCarac As String
        chaineCarac = CStr(n)
        ' Right keeps the last character and the assignment converts it back to Integer, so a
        ' negative number still gives a digit: -47 gives 7.
        extremiteDroiteNombre = Right(chaineCarac, 1)
        Return extremiteDroiteNombre
    End Function


    ''' <summary>
    ''' Résolution de l'equation Ki * Xi = Fi => X i= Fi/ki 
    ''' par la méthode de Gauss 
    ''' </summary>
    ''' <param name="ki">matrice ki : le coefficient </param>
    ''' <param name="Fi">matrice Fi : le second membre de l'equation </param>
    ''' <returns>Retourne la matrice Xi</returns>
    ''' <remarks></remarks>
    Public Shared Function ResultEquation(ByRef ki(,) As Double, ByVal Fi() As Double) As Double()
        Dim Xi() As Double
        Dim i, j As Integer
        Dim Kl(,) As Double
        ' Elimination runs on this copy, and Xi is copied from Fi below, so neither argument is
        ' altered.
        Kl = ki.Clone
        If Fi Is Nothing Then
            ' With no right-hand side the function returns Nothing.
            Exit Function
        End If
        Xi = Fi.Clone
        ' Forward elimination with row swapping: the row with the largest entry in column i is moved
        ' to row i, then each row below i has cF times row i subtracted
        ' from it, so column i below the diagonal becomes zero.
        For i = 0 To UBound(Kl, 1) - 1
            Dim p As Integer = i
            For j = i + 1 To UBound(Kl, 1)
                If Math.Abs(Kl(j, i)) > Math.Abs(Kl(p, i)) Then p = j
            Next j
            If p <> i Then
                For k = 0 To UBound(Kl, 1)
                    Dim t As Double = Kl(i, k)
                    Kl(i, k) = Kl(p, k)
                    Kl(p, k) = t
                Next k
                Dim tx As Double = Xi(i)
                Xi(i) = Xi(p)
                Xi(p) = tx
            End If
            For j = i + 1 To UBound(Kl, 1)
                ' Adding 1e-20 to the pivot keeps a zero pivot from dividing by exactly zero.
                Dim cF As Double = Kl(j, i) / (Kl(i, i) + 0.00000000000000000001)
                For k = 0 To UBound(Kl, 1) ' sur chaque ligne.....
                    Kl(j, k) = Kl(j, k) - Kl(i, k) * cF
                Next k
                Xi(j) = Xi(j) - Xi(i) * cF
            Next j
        Next i
        ' Back substitution from the last row upward uses the solved values to the right before
        ' dividing by the diagonal.
        For i = UBound(Xi, 1) To 0 Step -1
            For j = i + 1 To UBound(Xi, 1)
                Xi(i) = Xi(i) - Xi(j) * Kl(i, j)
            Next j
            Xi(i) = Xi(i) / (Kl(i, i))
        Next i
        Return Xi
    End Function
    ''' <summary>
    ''' écriture dans un fichier d'un vecteur
    ''' </summary>
    ''' <param name="Vect">matrice à écrire</param>
    ''' <param name="fiName">nom du fichier</param>
    ''' <remarks></remarks>
    Private Shared Sub SaveVect(ByVal Vect() As Double, ByVal fiName As String)
        Dim i As Integer

        FileOpen(16, fiName, OpenMode.Output)
        For i = 0 To UBound(Vect)
            ' Each value goes on its own line, after a looked-up prefix string.
            PrintLine(16, ResourceLookup.GetString(0) & Vect(i))
        Next
        FileClose(16) ' fermer le fichier

    End Sub
    ''' <summary>
    ''' écriture dans un fichier d'une matrice
    ''' </summary>
    ''' <param name="Vect">matrice à écrire</param>
    ''' <param name="fiName">nom du fichier</param>
    ''' <remarks></remarks>
    Private Shared Sub SaveMatrice(ByVal Vect(,) As Double, ByVal fiName As String)
        Dim i, j As Integer
        Dim ligne As String

        ' The file is written only when the looked-up flag at index 4 is true.
        If ResourceLookup.GetFlag(4) Then
            FileOpen(15, fiName, OpenMode.Output)
            For i = 0 To UBound(Vect)
                ligne = ""
                ' Both loops use the first dimension's bound, so the matrix is treated as square.
                For j = 0 To UBound(Vect)
                    ligne = ligne & Vect(i, j) & ResourceLookup.GetString(6)
                Next
                PrintLine(15, ResourceLookup.GetString(14) & ligne)
            Next
            FileClose(15) ' fermer le fichier
        End If
    End Sub


End Class
