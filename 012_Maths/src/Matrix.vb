''' <summary>
''' Supplies shared arithmetic on zero-based Double arrays: transposition, matrix and matrix-vector
''' products, and element-wise sums and differences. Each routine reads its inputs and builds a new
''' result sized from their UBound values. The exception is the vector Add and Substract: when only
''' one argument is present, they hand back that array itself. Checked size mismatches show a
''' message box, after which the vector product and the matrix sum return Nothing.
''' </summary>
Public Class Matrix

    ''' <summary>
    ''' Cell (i, j) of the input lands at (j, i), so a 2x3 input gives a 3x2 result; with no
    ''' declared return type the result reaches callers as Object.
    ''' </summary>
    Public Shared Function Transpose(ByVal M0(,) As Double)
        Dim MR(UBound(M0, 2), UBound(M0, 1)) As Double
        For i = 0 To UBound(M0, 1)
            For j = 0 To UBound(M0, 2)
                MR(j, i) = M0(i, j)
            Next
        Next
        Return MR
    End Function

    Public Shared Function Multip(ByVal A(,) As Double, ByVal B(,) As Double) As Double(,)
        'multip=A*B with size(A)=N1*N2 & size(B)=N2*N3---> size(MULTIP)=N1*N3
        If A Is Nothing Or B Is Nothing Then Return Nothing
        ' Each cell is the dot product of row i of A and column j of B over k = 0 to N2, so B
        ' needs at least N2 + 1 rows; a 2x3 A and 3x4 B give N1 = 1, N3 = 3 and a 2x4 result.
        Dim N1 As Integer = UBound(A, 1)
        Dim N2 As Integer = UBound(A, 2)
        Dim N3 As Integer = UBound(B, 2)
        Dim AB(N1, N3) As Double

        For i = 0 To N1
            For j = 0 To N3
                Dim S As Double = 0
                For k = 0 To N2
                    S += A(i, k) * B(k, j)
                Next
                AB(i, j) = S
            Next
        Next
        Return AB
    End Function

    Public Shared Function Multip(ByVal M1(,) As Double, ByVal M2() As Double) As Double()
        If M1 Is Nothing Or M2 Is Nothing Then Return Nothing
        If UBound(M1, 2) <> UBound(M2, 1) Then
            MsgBox("Multip(M1(,),M2()): dimension not conformant", MsgBoxStyle.OkOnly, "Error")
            Return Nothing
        End If
        Dim MR(UBound(M1, 1)) As Double
        ' MR(i) accumulates M1(i, j) * M2(j), so a 3x3 matrix times a 3-vector gives a 3-vector.
        For i = 0 To UBound(M1, 1)
            For j = 0 To UBound(M2, 1)
                MR(i) = MR(i) + M1(i, j) * M2(j)
            Next
        Next
        Multip = MR
    End Function

    Public Shared Function Add(M1(,) As Double, M2(,) As Double) As Double(,)
        Dim B(UBound(M1, 1), UBound(M1, 2)) As Double

        ' Row bounds must match and M2 must have at least as many columns as M1.
        If UBound(M1, 1) = UBound(M2, 1) And UBound(M2, 2) >= UBound(M1, 2) Then
            For i = 0 To UBound(M1, 1)
                For j = 0 To UBound(M1, 2)
                    B(i, j) = M1(i, j) + M2(i, j)
                Next
            Next
            Return (B)
        End If
        MsgBox("Add(M1(,),M2(,)): dimension not conformant", MsgBoxStyle.OkOnly, "Error")
        Return Nothing
    End Function

    Public Shared Function Add(A() As Double, B() As Double) As Double()
        Dim I, Dimen, DimenB As Integer


        ' A Nothing argument counts as absent and the other array object is returned as is; when
        ' both exist, a length mismatch is reported; a shorter B gives Nothing, else the sum runs over A's length.
        If (A Is Nothing) And (B Is Nothing) Then
            Return Nothing
        ElseIf (Not A Is Nothing) And (B Is Nothing) Then
            Add = A
            Exit Function
        ElseIf (A Is Nothing) And (Not B Is Nothing) Then
            Add = B
            Exit Function
        Else
            Dimen = UBound(A)
            DimenB = UBound(B)
            If Dimen <> DimenB Then
                MsgBox("Add(A(),B()): Not Conformant...")
                If DimenB < Dimen Then Return Nothing
            End If
        End If


        Dim R(Dimen) As Double

        For I = 0 To Dimen
            R(I) = A(I) + B(I)
        Next I
        Return R
    End Function

    Public Shared Function Substract(ByVal A() As Double, ByVal B() As Double) As Double()
        Dim I, Dimen, DimenB As Integer

        ' Nothing and length mismatches are handled as in Add; when only B is present, B itself is
        ' returned.
        If (A Is Nothing) And (B Is Nothing) Then
            Return Nothing
        ElseIf (Not A Is Nothing) And (B Is Nothing) Then
            Substract = A
            Exit Function
        ElseIf (A Is Nothing) And (Not B Is Nothing) Then
            Substract = B
            Exit Function
        Else
            Dimen = UBound(A)
            DimenB = UBound(B)
            If Dimen <> DimenB Then
                MsgBox("Subs(A(),B()): Not Conformant...")
                If DimenB < Dimen Then Return Nothing
            End If

        End If
        Dim R(Dimen) As Double
        For I = 0 To Dimen
            R(I) = A(I) - B(I)
        Next I
        Return R
    End Function
End Class
