''' <summary>
''' Dense linear algebra on 1-based Double arrays (row and column 0 are allocated but ignored),
''' centred on the eigen-decomposition of symmetric matrices. QREigenvaluesAlgorithm first reduces a
''' matrix to tridiagonal form with Householder reflections. SymmetricQRAlgorithm then repeatedly
''' deflates the matrix and applies Wilkinson-shifted implicit QR steps built from Givens rotations,
''' multiplying every rotation into one orthogonal matrix. At the end the diagonal holds the
''' eigenvalues and the columns of that matrix hold the eigenvectors. A power-method routine, a
''' largest-eigenvalue wrapper and a modified Gram-Schmidt QR factorisation sit beside small copy,
''' multiply, norm and transpose helpers that mostly write into caller-allocated arrays of the right
''' size. Test procedures show results in message boxes, and debug routines append matrices to text
''' files.
''' </summary>
Module GSAE_Matrices


#Region " test procedures "


    Public Sub TestQREigenvaluesAlgorithm()

        ' A 5x5 array whose row and column 0 stay zero, so only the 1-based 4x4 block is used;
        ' that block is symmetric, which the tridiagonalisation and the symmetric QR step rely on.
        Dim fMatrix(,) As Double = New Double(4, 4) {}
        fMatrix(0, 0) = 0 : fMatrix(0, 1) = 0 : fMatrix(0, 2) = 0 : fMatrix(0, 3) = 0 : fMatrix(0, 4) = 0
        fMatrix(1, 0) = 0 : fMatrix(1, 1) = 1 : fMatrix(1, 2) = 2 : fMatrix(1, 3) = 3 : fMatrix(1, 4) = 4
        fMatrix(2, 0) = 0 : fMatrix(2, 1) = 2 : fMatrix(2, 2) = 3 : fMatrix(2, 3) = 4 : fMatrix(2, 4) = 0
        fMatrix(3, 0) = 0 : fMatrix(3, 1) = 3 : fMatrix(3, 2) = 4 : fMatrix(3, 3) = 5 : fMatrix(3, 4) = 6
        fMatrix(4, 0) = 0 : fMatrix(4, 1) = 4 : fMatrix(4, 2) = 0 : fMatrix(4, 3) = 6 : fMatrix(4, 4) = 7

        ' Passes n = 4 rather than the array's upper bound, because every routine here indexes
        ' from 1 to n.
        ShowEigenvalueAlgorithmCalculationDetails(fMatrix, 4)

    End Sub

    ''' <summary>
    ''' 2x2 case [-0.5 0.5; 0.5 -0.5] with eigenvalues 0 and -1; with n = 2 the tridiagonalisation
    ''' leaves the matrix as it is, so the QR stage does all the work, and its Wilkinson shift is
    ''' -0.5 - 0.25/(0 + 0.5) = -1, exactly one eigenvalue.
    ''' </summary>
    Public Sub TestQREigenvaluesAlgorithm2()

        Dim fMatrix(,) As Double = New Double(2, 2) {}
        fMatrix(0, 0) = 0 : fMatrix(0, 1) = 0 : fMatrix(0, 2) = 0
        fMatrix(1, 0) = 0 : fMatrix(1, 1) = -0.5 : fMatrix(1, 2) = 0.5
        fMatrix(2, 0) = 0 : fMatrix(2, 1) = 0.5 : fMatrix(2, 2) = -0.5

        ShowEigenvalueAlgorithmCalculationDetails(fMatrix, 2)

    End Sub

    ''' <summary>
    ''' Lists rows and columns 1..n with three decimals in a message box; the QR loop calls it when
    ''' it gives up, and only for n up to 20.
    ''' </summary>
    Private Sub ShowMatrix(ByRef A(,) As Double, ByVal n As Integer)
        Dim s = "A=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(A(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r
        MsgBox(s)
    End Sub

    ''' <summary>
    ''' Runs QREigenvaluesAlgorithm on T and checks it by rebuilding Q D Q^T, with the eigenvalues
    ''' on the diagonal of D; that product should reproduce T to display precision. T is printed
    ''' again at the end to show that the decomposition left it unchanged.
    ''' </summary>
    Public Sub ShowEigenvalueAlgorithmCalculationDetails(ByRef T(,) As Double, ByVal n As Integer)

        ' Work arrays are allocated (n, n) so that 1-based indices up to n fit; D stays zero
        ' except on its diagonal.
        Dim Q(,) As Double = New Double(n, n) {}
        Dim QT(,) As Double = New Double(n, n) {}
        Dim fEigenvalues(n) As Double
        Dim s As String = "A=" & vbNewLine
        Dim r As Integer, c As Integer
        Dim temp1(,) As Double = New Double(n, n) {}
        Dim temp2(,) As Double = New Double(n, n) {}
        Dim D(,) As Double = New Double(n, n) {}
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(T(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        ' The tolerance 1e-6 is the relative size below which a subdiagonal entry is treated as
        ' zero during deflation.
        QREigenvaluesAlgorithm(T, n, 0.000001, fEigenvalues, Q)

        s = s & vbNewLine & "After QREigenvaluesAlgorithm..." & vbNewLine
        s = s & "Eigenvalues=" & vbNewLine
        For r = 1 To n
            s = s & " " & Format(fEigenvalues(r), "0.000") : s = s & vbNewLine
        Next r

        s = s & "Eigenvectors(Q)=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(Q(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        ' The transpose is taken on a copy because MatrixTranspose works in place and Q is still
        ' needed for the QD product.
        MatrixCopy(Q, n, QT)
        MatrixTranspose(QT, n)

        s = s & "Q^T=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(QT(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        For r = 1 To n
            D(r, r) = fEigenvalues(r)
        Next r

        ' Two products with separate output arrays are needed, because MatrixTimesMatrix
        ' overwrites its output while it is still reading its inputs.
        MatrixTimesMatrix(Q, n, D, temp1)

        s = s & "QD=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(temp1(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r


        MatrixTimesMatrix(temp1, n, QT, temp2)

        s = s & "D = Q^T A Q  so  A=QDQ^T=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(temp2(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        s = s & "[reminder- check no change] A=" & vbNewLine
        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(T(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        MsgBox(s)

    End Sub


    ''' <summary>
    ''' Eigenvalues of a symmetric matrix land in fEigenvalues(1..iDim) in diagonal order, not
    ''' sorted, and the matching eigenvectors are the columns of fEigenVectors. fMatrix is only
    ''' read, and both output arrays must already be sized iDim.
    ''' </summary>
    Public Sub QREigenvaluesAlgorithm(ByRef fMatrix(,) As Double, ByVal iDim As Integer, ByVal fToll As Double, ByRef fEigenvalues() As Double, ByRef fEigenVectors(,) As Double)

        Dim rT(,) As Double = New Double(iDim, iDim) {}
        ' Produces the tridiagonal rT = Q^T A Q and sets fEigenVectors to that Q. The QR stage
        ' keeps multiplying its rotations onto the same matrix, so the final columns diagonalise
        ' the original fMatrix and not just rT.
        GolubHouseholderTridiagonalisation(fMatrix, iDim, rT, fEigenVectors)
        SymmetricQRAlgorithm(rT, fEigenVectors, iDim, fToll)

        Dim r As Integer
        ' After convergence the off-diagonal of rT is below tolerance, so the diagonal entries are
        ' the eigenvalues.
        For r = 1 To iDim
            fEigenvalues(r) = rT(r, r)
        Next r

    End Sub


    ''' <summary>
    ''' Starts from an already tridiagonal matrix with the identity as QQ, so the final Q holds only
    ''' the QR stage's rotations.
    ''' </summary>
    Public Sub TestSymmetricQRAlgorithm()
        Dim T(,) As Double = New Double(4, 4) {}
        T(0, 0) = 0 : T(0, 1) = 0 : T(0, 2) = 0 : T(0, 3) = 0 : T(0, 4) = 0
        T(1, 0) = 0 : T(1, 1) = 1 : T(1, 2) = 2 : T(1, 3) = 0 : T(1, 4) = 0
        T(2, 0) = 0 : T(2, 1) = 2 : T(2, 2) = 3 : T(2, 3) = 4 : T(2, 4) = 0
        T(3, 0) = 0 : T(3, 1) = 0 : T(3, 2) = 4 : T(3, 3) = 5 : T(3, 4) = 6
        T(4, 0) = 0 : T(4, 1) = 0 : T(4, 2) = 0 : T(4, 3) = 6 : T(4, 4) = 7

        Dim q(,) As Double = New Double(4, 4) {}
        q(0, 0) = 0 : q(0, 1) = 0 : q(0, 2) = 0 : q(0, 3) = 0 : q(0, 4) = 0
        q(1, 0) = 0 : q(1, 1) = 1 : q(1, 2) = 0 : q(1, 3) = 0 : q(1, 4) = 0
        q(2, 0) = 0 : q(2, 1) = 0 : q(2, 2) = 1 : q(2, 3) = 0 : q(2, 4) = 0
        q(3, 0) = 0 : q(3, 1) = 0 : q(3, 2) = 0 : q(3, 3) = 1 : q(3, 4) = 0
        q(4, 0) = 0 : q(4, 1) = 0 : q(4, 2) = 0 : q(4, 3) = 0 : q(4, 4) = 1

        Dim i As Integer, j As Integer
        Dim s As String

        s = "T=" & vbNewLine
        For i = 1 To 4
            For j = 1 To 4
                s = s & " " & Format(T(i, j), "0.000")
            Next j
            s = s & vbNewLine
        Next i

        s = s & "Q=" & vbNewLine
        For i = 1 To 4
            For j = 1 To 4
                s = s & " " & Format(q(i, j), "0.000")
            Next j
            s = s & vbNewLine
        Next i

        SymmetricQRAlgorithm(T, q, 4, 0.000001)

        s = s & "After SymmetricQRAlgorithm..." & vbNewLine

        s = s & "T=" & vbNewLine
        For i = 1 To 4
            For j = 1 To 4
                s = s & " " & Format(T(i, j), "0.000")
            Next j
            s = s & vbNewLine
        Next i

        s = s & "Q=" & vbNewLine
        For i = 1 To 4
            For j = 1 To 4
                s = s & " " & Format(q(i, j), "0.000")
            Next j
            s = s & vbNewLine
        Next i

        MsgBox(s)

    End Sub


    ''' <summary>
    ''' Diagonalises the symmetric tridiagonal T in place and post-multiplies QQ by every rotation
    ''' it uses. Each pass zeroes negligible subdiagonals, splits off the diagonal tail of size p
    ''' and the already-split head of size k, and runs one shifted QR step on the unreduced middle
    ''' block. Passes repeat until the whole subdiagonal is zero or 5000 passes have run.
    ''' </summary>
    Private Sub SymmetricQRAlgorithm(ByRef T(,) As Double, ByRef QQ(,) As Double, ByVal n As Integer, ByVal tol As Double)

        Dim Ti(,) As Double
        Dim temp(,) As Double = New Double(n, n) {}
        Dim Q(,) As Double = New Double(n, n) {}
        Dim G(,) As Double = New Double(n, n) {}
        Dim temp2(,) As Double = New Double(n, n) {}
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim p As Integer

        ' Arrays are reference types, so Ti and T are the same array: the writes made through T
        ' later in the loop are what Ti sees on the next pass.
        Ti = T

        Do
            ' set negligible subdiagonal elements to zero
            For j = 1 To (n - 1)
                ' Relative test: with tol = 1e-6 and neighbouring diagonal entries 3 and 4, a
                ' subdiagonal up to 7e-6 in magnitude is cleared. Both symmetric copies are zeroed
                ' so that T stays symmetric.
                If (Math.Abs(Ti(j + 1, j)) <= tol * (Math.Abs(Ti(j, j)) + Math.Abs(Ti(j + 1, j + 1)))) Then
                    Ti(j + 1, j) = 0 : Ti(j, j + 1) = 0
                End If
            Next j

            ' find the largest p such that the bottom p x p block is diagonal
            For j = n To 2 Step -1
                ' Scans upward from the bottom; if no nonzero subdiagonal is found, the For loop
                ' finishes with j = 1, which means T is diagonal.
                If Ti(j, j - 1) <> 0 Then
                    Exit For
                End If
            Next j
            If (j = 1) Then
                ' we're done
                Exit Do
            End If
            ' Example: n = 4 with T(4,3) = 0 and T(3,2) nonzero stops at j = 3, so p = 1 and only
            ' the last row and column are split off.
            p = n - j

            ' find the smallest k such that T(k+1:n-p, k+1:n-p) is unreduced
            For j = (n - p) To 2 Step -1
                ' Walks up from the bottom of the remaining part to the nearest zero subdiagonal;
                ' if there is none, the loop ends at j = 1, which makes k = 0.
                If Ti(j, j - 1) = 0 Then
                    Exit For
                End If
            Next j
            ' Continuing the example, if T(2,1) = 0 the scan stops at j = 2, so k = 1 and the
            ' unreduced block is rows and columns 2..3.
            k = j - 1

            ' apply an implicit QR step to the unreduced block
            For j = 1 To n - k - p
                ' Copies the block into the 1-based top-left of temp and resets Q to the identity
                ' of the block size, because the QR step indexes from 1 and accumulates its
                ' rotations into Q.
                For i = 1 To n - k - p
                    temp(j, i) = Ti(j + k, i + k)
                    Q(j, i) = 0
                Next i
                Q(j, j) = 1
            Next j

            ' Entries of temp beyond the block size may still hold values from earlier passes; the
            ' step reads only indices 1..n-k-p, so they have no effect.
            ImplicitSymmetricQRStepWithWilkinsonShift(temp, Q, n - k - p)

            ' Writes the stepped block back; entries outside the block keep their values, which is
            ' consistent because zero subdiagonals separate the block from the rest.
            For j = k + 1 To n - p
                For i = k + 1 To n - p
                    T(j, i) = temp(j - k, i - k)
                Next i
            Next j

            ' QQ = QQ diag(I_k, Q, I_p)

            For j = 1 To n
                For i = 1 To n
                    G(j, i) = 0
                Next i
                G(j, j) = 1
            Next j

            ' G is the identity except for the block, i.e. diag(I_k, Q, I_p), so multiplying QQ by
            ' G changes only columns k+1..n-p.
            For j = k + 1 To n - p
                For i = k + 1 To n - p
                    G(j, i) = Q(j - k, i - k)
                Next i
            Next j

            ' The product goes to temp2 and is then copied back, because MatrixTimesMatrix cannot
            ' write into one of its own inputs.
            MatrixTimesMatrix(QQ, n, G, temp2)
            MatrixCopy(temp2, n, QQ)

            ' m starts at 0 like any VB local and counts passes; after 5000 passes the current
            ' matrix is reported and the loop ends with T not fully diagonal.
            m = m + 1
            If (m > 5000) Then

                MsgBox("SymmetricQRAlgorithm Error!")

                ' Appends the matrix twice to the same file, first with six decimals and then in
                ' full-accuracy format.
                PrintMatrix("d:\cant diagonalise to tollerance.txt", Ti, n)
                PrintMatrix("d:\cant diagonalise to tollerance.txt", Ti, n, True)
                If (n <= 20) Then
                    ShowMatrix(Ti, n)
                End If

                Exit Do
            End If

        Loop

    End Sub


    ''' <summary>
    ''' Tridiagonal test matrix with a small last subdiagonal of 0.01 and the identity as Q, showing
    ''' the effect of a single shifted step.
    ''' </summary>
    Public Sub TestImplicitSymmetricQRStepWithWilkinsonShift()

        Dim T(,) As Double = New Double(4, 4) {}
        T(0, 0) = 0 : T(0, 1) = 0 : T(0, 2) = 0 : T(0, 3) = 0 : T(0, 4) = 0
        T(1, 0) = 0 : T(1, 1) = 1 : T(1, 2) = 1 : T(1, 3) = 0 : T(1, 4) = 0
        T(2, 0) = 0 : T(2, 1) = 1 : T(2, 2) = 2 : T(2, 3) = 1 : T(2, 4) = 0
        T(3, 0) = 0 : T(3, 1) = 0 : T(3, 2) = 1 : T(3, 3) = 3 : T(3, 4) = 0.01
        T(4, 0) = 0 : T(4, 1) = 0 : T(4, 2) = 0 : T(4, 3) = 0.01 : T(4, 4) = 4

        Dim q(,) As Double = New Double(4, 4) {}
        q(0, 0) = 0 : q(0, 1) = 0 : q(0, 2) = 0 : q(0, 3) = 0 : q(0, 4) = 0
        q(1, 0) = 0 : q(1, 1) = 1 : q(1, 2) = 0 : q(1, 3) = 0 : q(1, 4) = 0
        q(2, 0) = 0 : q(2, 1) = 0 : q(2, 2) = 1 : q(2, 3) = 0 : q(2, 4) = 0
        q(3, 0) = 0 : q(3, 1) = 0 : q(3, 2) = 0 : q(3, 3) = 1 : q(3, 4) = 0
        q(4, 0) = 0 : q(4, 1) = 0 : q(4, 2) = 0 : q(4, 3) = 0 : q(4, 4) = 1

        Dim r As Integer, c As Integer
        Dim s As String

        s = "T=" & vbNewLine
        For r = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(T(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        s = s & "Q=" & vbNewLine
        For r = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(q(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        ImplicitSymmetricQRStepWithWilkinsonShift(T, q, 4)

        s = s & "One ImplicitSymmetricQRStepWithWilkinsonShift later..." & vbNewLine

        s = s & "T=" & vbNewLine
        For r = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(T(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        s = s & "Q=" & vbNewLine
        For r = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(q(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        MsgBox(s)

    End Sub

    ' one implicit symmetric QR step with Wilkinson shift, applied by Givens rotations

    Private Sub ImplicitSymmetricQRStepWithWilkinsonShift(ByRef T(,) As Double, ByRef Q(,) As Double, ByVal n As Integer)

        ' Half the difference of the last two diagonal entries; together with the last subdiagonal
        ' b it gives the eigenvalue of the trailing 2x2 block nearer T(n,n), which is the
        ' Wilkinson shift.
        Dim fHalfDiagonalDifference As Double = (T(n - 1, n - 1) - T(n, n)) / 2
        Dim fWilkinsonShift As Double
        Dim rSinTheta As Double
        Dim rCosTheta As Double
        Dim fGivensA As Double
        Dim fGivensB As Double
        Dim rTemp1 As Double
        Dim rTemp2 As Double
        Dim rTemp3 As Double

        Dim r As Integer, c As Integer, k As Integer

        ' The square root takes the sign of the half-difference, so the denominator adds two terms
        ' of the same sign instead of cancelling them. Example: T(3,3) = 3, T(4,4) = 4 and b =
        ' 0.01 give d = -0.5 and a shift of 4 - 0.0001/(-1.0001), about 4.0001.
        If fHalfDiagonalDifference >= 0 Then
            fWilkinsonShift = T(n, n) - (T(n, n - 1) ^ 2) / (fHalfDiagonalDifference + Math.Sqrt((fHalfDiagonalDifference ^ 2) + T(n, n - 1) ^ 2))
        Else
            fWilkinsonShift = T(n, n) - (T(n, n - 1) ^ 2) / (fHalfDiagonalDifference - Math.Sqrt((fHalfDiagonalDifference ^ 2) + T(n, n - 1) ^ 2))
        End If

        ' The first rotation is chosen from the first column of T minus the shift, which makes
        ' this an implicit shifted QR step without ever forming T - shift*I.
        fGivensA = T(1, 1) - fWilkinsonShift
        fGivensB = T(2, 1)

        ' Each rotation acts on rows and columns k and k+1. After the first rotation a nonzero
        ' bulge appears at T(k+2,k), and each later rotation pushes it one place down until it
        ' drops off the bottom.
        For k = 1 To n - 1

            ' Returns c and s so that the rotation zeroes the second entry of the pair (fGivensA,
            ' fGivensB).
            Givens(fGivensA, fGivensB, rCosTheta, rSinTheta)

            ' Q <- Q G_k
            For c = 1 To n
                ' Columns k and k+1 of Q become c*qk - s*qk1 and s*qk + c*qk1, i.e. Q times the
                ' rotation with c on the diagonal, s at (k,k+1) and -s at (k+1,k). The new column
                ' k goes to a temporary because both updates need the old Q(c,k).
                rTemp1 = Q(c, k) * rCosTheta - Q(c, k + 1) * rSinTheta
                Q(c, k + 1) = Q(c, k) * rSinTheta + Q(c, k + 1) * rCosTheta
                Q(c, k) = rTemp1
            Next c

            ' T <- G_k^T T G_k
            For c = 1 To n
                ' Columns of T are rotated first and rows second, which forms G^T T G, so T stays
                ' symmetric and keeps its eigenvalues.
                rTemp2 = T(c, k) * rCosTheta - T(c, k + 1) * rSinTheta
                T(c, k + 1) = T(c, k) * rSinTheta + T(c, k + 1) * rCosTheta
                T(c, k) = rTemp2
            Next c

            For r = 1 To n
                rTemp3 = T(k, r) * rCosTheta - T(k + 1, r) * rSinTheta
                T(k + 1, r) = T(k, r) * rSinTheta + T(k + 1, r) * rCosTheta
                T(k, r) = rTemp3
            Next r

            ' The next rotation targets the pair T(k+1,k), T(k+2,k), where the bulge now sits; on
            ' the last k there is no row k+2, so nothing is read.
            If k < n - 1 Then
                fGivensA = T(k + 1, k)
                fGivensB = T(k + 2, k)
            End If

        Next k

    End Sub

    ''' <summary>
    ''' Computes the same shifted step as ImplicitSymmetricQRStepWithWilkinsonShift, with the same
    ''' shift, the same Givens choices and the same column-then-row rotation of T.
    ''' </summary>
    Private Sub ImplicitSymmetricQRStepWithWilkinsonShift_old(ByRef T(,) As Double, ByRef Q(,) As Double, ByVal n As Integer)

        Dim fHalfDiagonalDifference As Double = (T(n - 1, n - 1) - T(n, n)) / 2
        Dim fWilkinsonShift As Double
        Dim rSinTheta As Double
        Dim rCosTheta As Double
        Dim k As Integer
        Dim r As Integer, c As Integer
        Dim fGivensA As Double
        Dim fGivensB As Double
        Dim rTemp1 As Double
        Dim rTemp2 As Double
        Dim rTemp3 As Double
        Dim Temp2(,) As Double
        Dim G(,) As Double

        If fHalfDiagonalDifference >= 0 Then
            fWilkinsonShift = T(n, n) - (T(n, n - 1) ^ 2) / (fHalfDiagonalDifference + Math.Sqrt((fHalfDiagonalDifference ^ 2) + T(n, n - 1) ^ 2))
        Else
            fWilkinsonShift = T(n, n) - (T(n, n - 1) ^ 2) / (fHalfDiagonalDifference - Math.Sqrt((fHalfDiagonalDifference ^ 2) + T(n, n - 1) ^ 2))
        End If

        fGivensA = T(1, 1) - fWilkinsonShift
        fGivensB = T(2, 1)

        For k = 1 To n - 1

            Givens(fGivensA, fGivensB, rCosTheta, rSinTheta)

            If False Then

                MakeGivens(rCosTheta, rSinTheta, k, k + 1, n, G)

            End If

            If False Then

                Temp2 = New Double(n, n) {}
                G = New Double(n, n) {}
                MatrixTimesMatrix(Q, n, G, Temp2)
                MatrixCopy(Temp2, n, Q)

            Else

                ' Q <- Q G_k
                For c = 1 To n
                    rTemp1 = Q(c, k) * rCosTheta - Q(c, k + 1) * rSinTheta
                    Q(c, k + 1) = Q(c, k) * rSinTheta + Q(c, k + 1) * rCosTheta
                    Q(c, k) = rTemp1
                Next c

            End If

            If False Then

                MatrixTimesMatrix(T, n, G, Temp2)
                G(k, k + 1) = -G(k, k + 1)
                G(k + 1, k) = -G(k + 1, k)
                MatrixTimesMatrix(G, n, Temp2, T)

            Else

                ' T <- G_k^T T G_k
                For c = 1 To n
                    rTemp2 = T(c, k) * rCosTheta - T(c, k + 1) * rSinTheta
                    T(c, k + 1) = T(c, k) * rSinTheta + T(c, k + 1) * rCosTheta
                    T(c, k) = rTemp2
                Next c

                For r = 1 To n
                    rTemp3 = T(k, r) * rCosTheta - T(k + 1, r) * rSinTheta
                    T(k + 1, r) = T(k, r) * rSinTheta + T(k + 1, r) * rCosTheta
                    T(k, r) = rTemp3
                Next r

            End If

            If k < n - 1 Then
                fGivensA = T(k + 1, k)
                fGivensB = T(k + 2, k)
            End If

        Next k

    End Sub

    ''' <summary>
    ''' Builds the full n x n rotation that matches the inline updates: the identity with c at (i,i)
    ''' and (k,k), s at (i,k) and -s at (k,i).
    ''' </summary>
    Private Sub MakeGivens(ByVal c As Double, ByVal s As Double, ByVal i As Integer, ByVal k As Integer, ByVal n As Integer, ByRef G(,) As Double)

        Dim r As Integer, c2 As Integer
        For r = 1 To n
            For c2 = 1 To n
                G(r, c2) = 0
            Next c2
            G(r, r) = 1
        Next r
        G(i, i) = c
        G(k, k) = c
        G(i, k) = s
        G(k, i) = -s

    End Sub

#End Region

#Region " implicit symmetric QR algorithm Golub & Van Loan p.360 [1] "


    ''' <summary>
    ''' Gives c and s with s*a + c*b = 0, so that the rotation as applied in the QR step clears b.
    ''' Dividing by whichever of a and b is larger in magnitude keeps t within [-1, 1], so 1 + t*t
    ''' cannot overflow.
    ''' </summary>
    Private Sub Givens(ByVal a As Double, ByVal b As Double, ByRef c As Double, ByRef s As Double)
        ' Givens rotation procedure [1]
        Dim t As Double
        ' When b = 0 no rotation is needed; returning the identity also avoids dividing by zero
        ' when a and b are both zero.
        If b = 0.0# Then
            c = 1
            s = 0
        ElseIf Math.Abs(b) > Math.Abs(a) Then
            t = -a / b
            s = 1 / Math.Sqrt(1 + t * t)
            c = s * t
        Else
            ' Example: a = 4 and b = 3 give t = -0.75, c = 0.8 and s = -0.6, and -0.6*4 + 0.8*3 =
            ' 0.
            t = -b / a
            c = 1 / Math.Sqrt(1 + t * t)
            s = c * t
        End If
    End Sub

#End Region

#Region " gram-schmidt alg [2] "


    ''' <summary>
    ''' Factors a 4x4 matrix and multiplies Q by R again, so the QR block should match A to display
    ''' precision.
    ''' </summary>
    Public Sub TestModifiedGramSchmidtOrthogonalisation()

        Dim A(,) As Double = New Double(4, 4) {}
        A(0, 0) = 0 : A(0, 1) = 0 : A(0, 2) = 0 : A(0, 3) = 0 : A(0, 4) = 0
        A(1, 0) = 0 : A(1, 1) = 1 : A(1, 2) = -1 : A(1, 3) = 2 : A(1, 4) = 2
        A(2, 0) = 0 : A(2, 1) = -1 : A(2, 2) = 2 : A(2, 3) = 1 : A(2, 4) = -1
        A(3, 0) = 0 : A(3, 1) = 2 : A(3, 2) = 1 : A(3, 3) = 3 : A(3, 4) = 2
        A(4, 0) = 0 : A(4, 1) = 2 : A(4, 2) = -1 : A(4, 3) = 2 : A(4, 4) = 1
        Dim Q(,) As Double = New Double(4, 4) {}
        Dim R(,) As Double = New Double(4, 4) {}
        Dim QR(,) As Double = New Double(4, 4) {}
        Dim iRow As Integer
        Dim c As Integer
        Dim s As String

        ModifiedGramSchmidtOrthogonalisation(A, 4, 4, Q, R)

        For iRow = 1 To 4
            For c = 1 To 4
                s = s & " " & A(iRow, c).ToString
            Next c
            s = s & vbNewLine
        Next iRow

        s = s & "Q=" & vbNewLine
        For iRow = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(Q(iRow, c), "0.000")
            Next c
            s = s & vbNewLine
        Next iRow
        s = s & "R=" & vbNewLine
        For iRow = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(R(iRow, c), "0.000")
            Next c
            s = s & vbNewLine
        Next iRow

        MatrixTimesMatrix(Q, 4, R, QR)

        s = s & "QR=" & vbNewLine
        For iRow = 1 To 4
            For c = 1 To 4
                s = s & " " & Format(QR(iRow, c), "0.000")
            Next c
            s = s & vbNewLine
        Next iRow

        MsgBox(s)

    End Sub

    ''' <summary>
    ''' Factors an n-row, m-column A into Q (n x m, orthonormal columns) and an upper-triangular R
    ''' (m x m) with A = QR. Column iRow is normalised into Q, and its component is removed at once
    ''' from every later column of the working copy, so later projections use the reduced columns. A
    ''' is only read.
    ''' </summary>
    Private Sub ModifiedGramSchmidtOrthogonalisation(ByRef A(,) As Double, ByVal n As Integer, ByVal m As Integer, ByRef Q(,) As Double, ByRef R(,) As Double)
        ' generally would use Householder algorithm, but just use this for testing

        Dim iRow As Integer
        Dim c As Integer
        Dim c2 As Integer
        Dim t As Double
        ' A working copy, so the projections can change columns without touching A.
        Dim temp(,) As Double = New Double(n, m) {}

        For iRow = 1 To n
            For c = 1 To m
                temp(iRow, c) = A(iRow, c)
            Next c
        Next iRow
        For iRow = 1 To m
            t = temp(1, iRow) * temp(1, iRow)
            For c = 2 To n
                t = t + temp(c, iRow) * temp(c, iRow)
            Next c
            ' Example: the test's first column (1, -1, 2, 2) has norm sqrt(10), about 3.162, which
            ' becomes R(1,1); Q's first column is that column divided by 3.162.
            R(iRow, iRow) = Math.Sqrt(t)
            For c = 1 To n
                Q(c, iRow) = temp(c, iRow) / R(iRow, iRow)
            Next c
            ' R(iRow, c) is the dot product of the new Q column with the current, already reduced,
            ' column c; subtracting R(iRow, c) times the Q column leaves column c orthogonal to
            ' it.
            For c = iRow + 1 To m
                R(iRow, c) = Q(1, iRow) * temp(1, c)
                For c2 = 2 To n
                    R(iRow, c) += Q(c2, iRow) * temp(c2, c)
                Next c2
                For c2 = 1 To n
                    temp(c2, c) = temp(c2, c) - R(iRow, c) * Q(c2, iRow)
                Next c2
            Next c
        Next iRow

    End Sub

    Private Sub ClassicalGramSchmidtOrthogonalisation(ByRef A(,) As Double, ByVal m As Integer, ByVal n As Integer, ByRef Q(,) As Double, ByRef R(,) As Double)
        ' shows working, but this procedure is not numerically stable

        ' assumes m >= n
        Dim iRow As Integer ' row
        Dim c As Integer ' col
        Dim temp(,) As Double = New Double(m, n) {}

        For c = 1 To n
            For iRow = 1 To m
                temp(iRow, c) = A(iRow, c)
            Next iRow
            For iRow = 1 To c - 1
                MsgBox("not done!, can't follow")
                Exit Sub
            Next iRow
        Next c

    End Sub

#End Region

#Region " Householder transformations "



    ''' <summary>
    ''' Runs the full-product tridiagonalisation and the Householder-vector version on the same
    ''' symmetric A so that their B and U can be compared; both results are shown and appended to
    ''' text files.
    ''' </summary>
    Public Sub TestTridiagonalisation()

        Dim A(,) As Double = New Double(4, 4) {}
        A(0, 0) = 0 : A(0, 1) = 0 : A(0, 2) = 0 : A(0, 3) = 0 : A(0, 4) = 0
        A(1, 0) = 0 : A(1, 1) = 1 : A(1, 2) = -1 : A(1, 3) = 2 : A(1, 4) = 2
        A(2, 0) = 0 : A(2, 1) = -1 : A(2, 2) = 2 : A(2, 3) = 1 : A(2, 4) = -1
        A(3, 0) = 0 : A(3, 1) = 2 : A(3, 2) = 1 : A(3, 3) = 3 : A(3, 4) = 2
        A(4, 0) = 0 : A(4, 1) = 2 : A(4, 2) = -1 : A(4, 3) = 2 : A(4, 4) = 1

        Dim n As Integer = 4 ' set same size as A
        Dim B(,) As Double = New Double(4, 4) {}
        Dim U(,) As Double = New Double(4, 4) {}
        Dim r As Integer
        Dim c As Integer
        Dim s As String

        HouseholderTridiagonalisation_old(A, n, B, U)

        For r = 1 To n
            For c = 1 To n
                s = s & " " & A(r, c).ToString
            Next c
            s = s & vbNewLine
        Next r

        s = s & "Slow diagonalised version:" & vbNewLine

        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(B(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        s = s & vbNewLine

        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(U(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        PrintMatrix("d:\non-golub_del.txt", A, n)
        PrintMatrix("d:\non-golub_del.txt", B, n)
        PrintMatrix("d:\non-golub_del.txt", U, n)

        ' Overwrites B and U from the first run; neither routine changes A, so both start from the
        ' same input.
        GolubHouseholderTridiagonalisation(A, n, B, U)

        s = s & vbNewLine & "Golub diagonalised version:" & vbNewLine

        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(B(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        s = s & vbNewLine

        For r = 1 To n
            For c = 1 To n
                s = s & " " & Format(U(r, c), "0.000")
            Next c
            s = s & vbNewLine
        Next r

        MsgBox(s)

        PrintMatrix("d:\golub_del.txt", A, n)
        PrintMatrix("d:\golub_del.txt", B, n)
        PrintMatrix("d:\golub_del.txt", U, n)

    End Sub

    ''' <summary>
    ''' Reduces a symmetric A to a tridiagonal B = U^T A U by forming each reflection H = I - 2 z
    ''' z^T explicitly and doing full n x n products, which costs O(n^3) per column. After the loop,
    ''' entries outside the band are cleared and tiny band entries are rounded to zero.
    ''' </summary>
    Public Sub HouseholderTridiagonalisation_old(ByRef A(,) As Double, ByVal n As Integer, ByRef B(,) As Double, ByRef U(,) As Double)
        ' B=U^T A U  (tri-diagonalisation of A)
        ' uses full matrix multiplications, so slow for large matrices

        Dim bFirst As Boolean = True
        Dim temp1(,) As Double = New Double(n, n) {}
        Dim r As Integer
        Dim c As Integer
        Dim i As Integer
        Dim k As Integer
        Dim S As Double
        Dim m As Integer
        Dim temp2(,) As Double = New Double(n, n) {}
        Dim temp3(,) As Double = New Double(n, n) {}
        Dim z(n) As Double
        Dim fSlowShift As Double
        Dim fMaxZapped As Double

        ' B starts as a copy, so A is left unchanged.
        For r = 1 To n
            For c = 1 To n
                B(r, c) = A(r, c)
            Next c
        Next r

        ' A 2x2 matrix is already tridiagonal, so U is just the identity.
        If (n = 2) Then
            U(1, 1) = 1 : U(2, 2) = 1
            U(2, 1) = 0 : U(1, 2) = 0
        Else

            ' Step i zeroes B(i+2..n, i); the last two columns need no reflection.
            For i = 1 To n - 2

                ' norm of the part of column i below the diagonal
                S = 0
                For r = i + 1 To n
                    S = S + B(r, i) * B(r, i)
                Next r
                S = Math.Sqrt(S)

                ' A zero sub-column is already reduced and is skipped without a reflection.
                If S > 0 Then

                    ' m takes the sign of B(i+1,i), so S + m*B(i+1,i) = S + |B(i+1,i)| is at least
                    ' S; z(i+1)^2 is then at least 0.5, which keeps the division below away from
                    ' zero.
                    If (B(i + 1, i) < 0) Then
                        m = -1
                    Else
                        m = 1
                    End If

                    ' build the unit vector z for the reflection
                    fSlowShift = 0.5 * (1 + m * B(i + 1, i) / S)
                    For r = 1 To i
                        z(r) = 0
                    Next r
                    ' z(i+1)^2 = (S + m b)/(2S), and the remaining entries squared sum to (S^2 -
                    ' b^2)/(2S(S + m b)) = (S - m b)/(2S), so z has unit length and H is
                    ' orthogonal.
                    z(i + 1) = Math.Sqrt(fSlowShift)
                    ' Reads row i instead of column i; the values are the same as long as B stays
                    ' symmetric.
                    For r = i + 2 To n
                        z(r) = m * B(i, r) / (2 * z(i + 1) * S)
                    Next r

                    ' H = I - 2 z z^T
                    For r = 1 To n
                        For c = 1 To n
                            temp1(r, c) = -2 * z(r) * z(c)
                        Next c
                        temp1(r, r) = temp1(r, r) + 1
                    Next r

                    ' temp2 = H B
                    For r = 1 To n
                        For c = 1 To n
                            temp2(r, c) = 0
                            For k = 1 To n
                                temp2(r, c) = temp2(r, c) + temp1(r, k) * B(k, c)
                            Next k
                        Next c
                    Next r

                    ' temp3 = H B H
                    For r = 1 To n
                        For c = 1 To n
                            temp3(r, c) = 0
                            For k = 1 To n
                                temp3(r, c) = temp3(r, c) + temp2(r, k) * temp1(k, c)
                            Next k
                        Next c
                    Next r

                    ' B becomes H B H; since H is symmetric, this is also H^T B H.
                    For r = 1 To n
                        For c = 1 To n
                            B(r, c) = temp3(r, c)
                        Next c
                    Next r

                    ' U = U H
                    If bFirst Then
                        ' The first reflection is copied into U directly, and later ones are
                        ' multiplied on the right, giving U = H1 H2 and so on.
                        For r = 1 To n
                            For c = 1 To n
                                U(r, c) = temp1(r, c)
                            Next c
                        Next r
                        bFirst = False
                    Else
                        For r = 1 To n
                            For c = 1 To n
                                temp2(r, c) = 0
                                For k = 1 To n
                                    temp2(r, c) = temp2(r, c) + U(r, k) * temp1(k, c)
                                Next k
                            Next c
                        Next r
                        For r = 1 To n
                            For c = 1 To n
                                U(r, c) = temp2(r, c)
                            Next c
                        Next r
                    End If

                End If

            Next i

            ' blank out elements outside the tridiagonal band of B (these will be very small)
            ' and remember the largest value removed
            For r = 1 To n - 2
                ' Entries outside the band should be zero up to rounding; the largest magnitude
                ' removed is kept as a scale for the next step.
                For c = r + 2 To n
                    If fMaxZapped < Math.Abs(B(r, c)) Then fMaxZapped = Math.Abs(B(r, c))
                    B(r, c) = 0
                    B(c, r) = 0
                Next c
            Next r

            ' experimental! - zero 'almost' zero values
            fMaxZapped = fMaxZapped * 100
            ' Diagonal and subdiagonal entries below 100 times the largest removed value are set
            ' to zero; if nothing nonzero was removed, the threshold is 0 and nothing changes.
            For r = 1 To n
                If (Math.Abs(B(r, r)) < fMaxZapped) Then B(r, r) = 0
            Next r
            For r = 2 To n
                If (Math.Abs(B(r, r - 1)) < fMaxZapped) Then B(r, r - 1) = 0 : B(r - 1, r) = 0
            Next r

        End If

    End Sub


    ''' <summary>
    ''' Applies (I - Beta v v^T) from the left to rows and columns iOffset+1 onward of fMatrix
    ''' without forming the matrix: w = Beta v^T M for each column, then M = M - v w^T. v is indexed
    ''' from 1, so v(1) pairs with row iOffset+1.
    ''' </summary>
    Private Sub GolubHouseHolderLeftMultiplyMatrix(ByRef fHouseholderV() As Double, ByVal Beta As Double, ByRef fMatrix(,) As Double, ByVal iOffset As Integer, ByVal iRows As Integer, ByVal iCols As Integer)

        ' equivalent to premultiply by M = I - Beta*v*v^T
        Dim wVector(iCols) As Double
        Dim iCol As Integer
        Dim iRow As Integer
        For iCol = 1 + iOffset To iCols
            For iRow = 1 + iOffset To iRows
                wVector(iCol) += fMatrix(iRow, iCol) * fHouseholderV(iRow - iOffset)
            Next iRow
            wVector(iCol) = wVector(iCol) * Beta
        Next iCol
        For iRow = 1 + iOffset To iRows
            For iCol = 1 + iOffset To iCols
                fMatrix(iRow, iCol) = fMatrix(iRow, iCol) - fHouseholderV(iRow - iOffset) * wVector(iCol)
            Next iCol
        Next iRow

    End Sub


    ''' <summary>
    ''' Applies (I - Beta v v^T) from the right to columns iOffset+1..iCols of every row: w = Beta M
    ''' v, then M = M - w v^T. Rows are not offset, so accumulating Q = Q diag(I_k, P) changes every
    ''' row of Q but only its trailing columns.
    ''' </summary>
    Private Sub GolubHouseHolderRightMultiplyMatrix(ByRef fHouseholderV() As Double, ByVal Beta As Double, ByRef fMatrix(,) As Double, ByVal iOffset As Integer, ByVal iRows As Integer, ByVal iCols As Integer)

        ' equivalent to postmultiply by M=I - Beta*v*v^T
        ' assumes v is length iCols - ioffset
        Dim wVector(iRows) As Double
        Dim iCol As Integer
        Dim iRow As Integer
        For iRow = 1 To iRows
            For iCol = 1 + iOffset To iCols
                wVector(iRow) += fMatrix(iRow, iCol) * fHouseholderV(iCol - iOffset)
            Next iCol
            wVector(iRow) = wVector(iRow) * Beta
        Next iRow
        For iRow = 1 To iRows
            For iCol = 1 + iOffset To iCols
                fMatrix(iRow, iCol) = fMatrix(iRow, iCol) - wVector(iRow) * fHouseholderV(iCol - iOffset)
            Next iCol
        Next iRow

    End Sub


    ''' <summary>
    ''' Shows x = (1, -1, 2, 3) next to the explicit reflection built from its Householder vector.
    ''' </summary>
    Public Sub TestGolubHouseholderMatrix()

        Dim fX(4) As Double
        fX(0) = 0
        fX(1) = 1
        fX(2) = -1
        fX(3) = 2
        fX(4) = 3
        Dim fHouseholderMatrix(,) As Double = New Double(4, 4) {}
        GolubMakeHouseholderMatrix(fX, 4, 3, fHouseholderMatrix)
        Dim s = "["
        Dim i As Integer, j As Integer
        For i = 1 To 4
            s = s & " " & fX(i).ToString
        Next i
        s = s & "]" & vbNewLine
        For i = 1 To 4
            For j = 1 To 4
                s = s & " " & Format(fHouseholderMatrix(i, j), "0.000")
            Next j
            s = s & vbNewLine
        Next i

        MsgBox(s)

    End Sub

    ''' <summary>
    ''' Fills fHouseholderMatrix(1..iDim, 1..iDim) with I - Beta v v^T; applied to fX, this matrix
    ''' gives a multiple of e1.
    ''' </summary>
    Private Sub GolubMakeHouseholderMatrix(ByRef fX() As Double, ByVal iDim As Integer, ByVal iUseDim As Integer, ByRef fHouseholderMatrix(,) As Double)

        ' returns H = I - Beta*v*v^T for the Householder vector of x

        Dim fHouseholderV(iDim) As Double
        Dim Beta As Double
        Dim r As Integer, c As Integer
        GolubHouseholderVector(fX, iDim, fHouseholderV, Beta)
        For r = 1 To iDim
            For c = 1 To iDim
                fHouseholderMatrix(r, c) = -Beta * fHouseholderV(r) * fHouseholderV(c)
            Next c
            fHouseholderMatrix(r, r) = fHouseholderMatrix(r, r) + 1
        Next r

    End Sub

    ''' <summary>
    ''' With x = (1, 1, 2, 3): s = 14, mu = sqrt(15) about 3.873, v(1) = -14/4.873 about -2.873,
    ''' Beta = 2*8.254/22.254 about 0.7418, and the scaled v is about (1, -0.348, -0.696, -1.044).
    ''' </summary>
    Public Sub TestGolubHouseholderVector()

        Dim fX(4) As Double
        fX(0) = 0
        fX(1) = 1
        fX(2) = 1
        fX(3) = 2
        fX(4) = 3
        Dim fV(4) As Double
        Dim fBeta As Double
        GolubHouseholderVector(fX, 4, fV, fBeta)
        Dim s = "["
        Dim i As Integer
        For i = 1 To 4
            s = s & " " & fX(i).ToString
        Next i
        s = s & "]" & vbNewLine
        For i = 1 To 4
            s = s & " " & Format(fV(i), "0.000000")
            s = s & vbNewLine
        Next i
        s = s & vbNewLine & "Beta=" & Format(fBeta, "0.000000")

        MsgBox(s)

    End Sub


    ''' <summary>
    ''' For each column k this takes the Householder vector w of B(k+1..n, k) and updates the
    ''' trailing block with the symmetric rank-2 form B22 - w z^T - z w^T, so no reflection matrix
    ''' is ever formed. The reflection is folded into Q from the right. A is only read, and B and Q
    ''' must be sized n.
    ''' </summary>
    Public Sub GolubHouseholderTridiagonalisation(ByRef A(,) As Double, ByVal n As Integer, ByRef B(,) As Double, ByRef Q(,) As Double)
        ' B=Q^T A Q (tri-diagonalisation of A)
        ' A=nxn symmetric matrix, upon exit Q=P1P2...Pn-2

        ' Householder tridiagonalisation (Golub and Van Loan)

        Dim r As Integer
        Dim c As Integer
        Dim k As Integer
        Dim d1 As Double
        Dim fBeta As Double
        Dim v(n) As Double
        Dim w(n) As Double
        Dim p(n) As Double
        Dim z(n) As Double

        ' Q starts as the identity, so the right-multiplications accumulate Q = P1 P2 ... Pn-2.
        For r = 1 To n
            For c = 1 To n
                B(r, c) = A(r, c)
                Q(r, c) = 0
            Next c
            Q(r, r) = 1
        Next r

        ' Q is already the identity from above; a 2x2 input is already tridiagonal, and B is left
        ' equal to A.
        If (n = 2) Then

            Q(1, 1) = 1 : Q(2, 2) = 1
            Q(2, 1) = 0 : Q(1, 2) = 0

        Else

            For k = 1 To n - 2

                ' Householder vector for the part of column k below the diagonal
                For r = k + 1 To n
                    ' The sub-column is moved to 1-based positions, so v(1) is B(k+1,k).
                    v(r - k) = B(r, k)
                Next r

                ' Example: on the test matrix, k = 1 gives v = (-1, 2, 2); since v(1) <= 0, the
                ' leading entry is -1 - 3 = -4 before scaling, s = 8, Beta = 2*16/24 = 4/3 and w =
                ' (1, -0.5, -0.5), which maps v to (3, 0, 0).
                GolubHouseholderVector(v, n - k, w, fBeta)

                ' p = Beta * B(k+1:n, k+1:n) * w
                For r = k + 1 To n
                    d1 = 0
                    For c = k + 1 To n
                        d1 = d1 + B(r, c) * w(c - k)
                    Next c
                    ' p = Beta * B22 * w; the p^T w correction below makes B22 - w z^T - z w^T
                    ' equal P B22 P for a symmetric B22.
                    p(r - k) = fBeta * d1
                Next r

                ' z = p - (Beta * p^T w / 2) w
                d1 = 0
                For r = 1 To n - k
                    d1 = d1 + p(r) * w(r)
                Next r
                d1 = fBeta * d1 / 2

                For r = 1 To n - k
                    z(r) = p(r) - d1 * w(r)
                Next r

                ' The reflection maps the column segment to +||x|| e1 (see
                ' GolubHouseholderVector). So when a reflection is applied the new subdiagonal is
                ' this positive norm; with Beta = 0 the entry is kept as it is.
                d1 = 0
                For r = k + 1 To n
                    d1 = d1 + B(r, k) * B(r, k)
                Next r
                ' Example: the sub-column (-1, 2, 2) has norm 3, so B(2,1) becomes 3. The entries
                ' below it are not cleared here; the band-clearing loop after the k loop removes
                ' them.
                If fBeta <> 0 Then B(k + 1, k) = Math.Sqrt(d1)
                B(k, k + 1) = B(k + 1, k)

                ' B(k+1:n, k+1:n) = B(k+1:n, k+1:n) - w z^T - z w^T
                For r = k + 1 To n
                    For c = k + 1 To n
                        B(r, c) = B(r, c) - (w(r - k) * z(c - k) + z(r - k) * w(c - k))
                    Next c
                Next r

                ' Offset k makes the reflection act only on columns k+1..n of Q, matching P =
                ' diag(I_k, I - Beta w w^T).
                GolubHouseHolderRightMultiplyMatrix(w, fBeta, Q, k, n, n)

            Next k

            ' zap the elements outside the tridiagonal band of B
            For r = 1 To n
                ' This clearing is required: the loop above never overwrites B(k+2..n, k) or B(k,
                ' k+2..n), which still hold the original column values.
                For c = r + 2 To n
                    B(r, c) = 0
                    B(c, r) = 0
                Next c
            Next r

        End If

    End Sub


    ''' <summary>
    ''' x and v are 1-based with n entries, and n must be at least 2 because x(2) is read. When the
    ''' tail x(2..n) is zero, Beta = 0 and v = e1, so the reflection is the identity.
    ''' </summary>
    Private Sub GolubHouseholderVector(ByRef x() As Double, ByVal n As Integer, ByRef v() As Double, ByRef Beta As Double)
        ' Householder vector v (with v(1)=1) and Beta such that
        ' (I - Beta*v*v^T) x is a multiple of e1

        Dim mu As Double
        Dim s As Double
        Dim i As Integer

        s = x(2) * x(2)
        v(1) = 1
        v(2) = x(2)
        For i = 3 To n
            s = s + x(i) * x(i)
            v(i) = x(i)
        Next i

        If s = 0 Then
            Beta = 0
        Else
            mu = Math.Sqrt(x(1) ^ 2 + s)

            ' Both formulas equal x(1) - mu; for a positive x(1), the form -s/(x(1) + mu) avoids
            ' subtracting two nearly equal numbers.
            If (x(1) <= 0) Then
                v(1) = x(1) - mu
            Else
                v(1) = -s / (x(1) + mu)
            End If

            ' This is Beta = 2/(v^T v) after v(1) is scaled to 1, written in terms of the unscaled
            ' v(1) and s.
            Beta = 2 * v(1) ^ 2 / (s + v(1) ^ 2)

            ' Dividing by v(1) makes the leading entry exactly 1, so callers can treat it as
            ' fixed.
            For i = 2 To n
                v(i) = v(i) / v(1)
            Next i

            v(1) = 1

        End If

    End Sub


#End Region

#Region " power method "


    ' Golub+Van Loan eigenvector power method

    Public Sub ExtractMainEigenvector(ByRef fMatrix(,) As Double, ByVal iDim As Integer, ByVal fTollerance As Double, ByVal iMaxIterations As Integer, ByRef fEigenvector() As Double, ByRef fEigenvalue As Double)

        ' power method to extract main eigenvector

        Dim fOldEigenVector(iDim) As Double
        ' Power iteration: the vector is repeatedly multiplied by fMatrix and normalised, stopping
        ' when successive unit vectors differ in L2 norm by less than fTollerance, or after
        ' iMaxIterations. It tends toward the eigenvector whose eigenvalue is largest in magnitude
        ' when that eigenvalue is well separated from the rest.
        Dim iIteration As Integer
        Dim r As Integer

        ' May give fEigenvector a new array or the alternating start vector; a nonzero vector
        ' passed in by the caller is used as it is.
        ChooseStartingEigenVector(iDim, fEigenvector)

        For iIteration = 1 To iMaxIterations

            VectorCopy(fEigenvector, iDim, fOldEigenVector)
            MatrixTimesVector(fMatrix, iDim, fOldEigenVector, fEigenvector)
            ' UnitiseVector also fixes the sign, so for a negative dominant eigenvalue successive
            ' iterates do not flip sign, and the difference test can still pass.
            UnitiseVector(iDim, fEigenvector)

            ' just for testing
            ' PrintVector("d:\tempvectorlist.txt", fEigenvector, iDim)

            If f_L2VectorDifference(fEigenvector, fOldEigenVector, iDim) < fTollerance Then Exit For

        Next iIteration

        ' One more multiply, so the eigenvalue can be read as the ratio of A x to x in one
        ' component.
        VectorCopy(fEigenvector, iDim, fOldEigenVector)
        MatrixTimesVector(fMatrix, iDim, fOldEigenVector, fEigenvector)

        ' extract eigenvalue, doesn't matter which element we use to work this out,
        ' so just use the first positive element
        fEigenvalue = 0
        ' After UnitiseVector the first nonzero entry is positive, so this picks the first nonzero
        ' component; for a zero vector fEigenvalue stays 0. Example: x = (0.6, 0.8) with A x =
        ' (1.8, 2.4) gives 3.
        For r = 1 To iDim
            If fOldEigenVector(r) > 0 Then
                fEigenvalue = fEigenvector(r) / fOldEigenVector(r)
                Exit For
            End If
        Next r

        ' The vector returned is A x rescaled to unit length with the standard sign, not x itself.
        UnitiseVector(iDim, fEigenvector)

    End Sub

    ''' <summary>
    ''' Runs the full QR eigen-decomposition and returns the largest eigenvalue by value (not
    ''' magnitude) together with its column of eigenvectors. Ties keep the lowest index because the
    ''' comparison is strict. fEigenvector must be sized iDim.
    ''' </summary>
    Public Sub ExtractMostPositiveEigenvector(ByRef fMatrix(,) As Double, ByVal iDim As Integer, ByVal fTollerance As Double, ByVal iMaxIterations As Integer, ByRef fEigenvector() As Double, ByRef fEigenvalue As Double)

        Dim fEigenvectorMatrix(,) As Double = New Double(iDim, iDim) {}
        Dim fEigenvalues() As Double = New Double(iDim) {}
        Dim r As Integer
        Dim iMostPositive As Integer

        QREigenvaluesAlgorithm(fMatrix, iDim, fTollerance, fEigenvalues, fEigenvectorMatrix)

        ' find largest (most positive) eigenvalue
        iMostPositive = 1
        For r = 2 To iDim
            If fEigenvalues(r) > fEigenvalues(iMostPositive) Then iMostPositive = r
        Next r

        ' find associated vector
        For r = 1 To iDim
            fEigenvector(r) = fEigenvectorMatrix(r, iMostPositive)
        Next r

        ' return value
        fEigenvalue = fEigenvalues(iMostPositive)

    End Sub

    ''' <summary>
    ''' An all-zero vector, or one whose upper bound is not iDim, is replaced by the alternating
    ''' pattern of unit length; for iDim = 4 that is (0.5, -0.5, 0.5, -0.5).
    ''' </summary>
    Public Sub ChooseStartingEigenVector(ByVal iDim As Integer, ByRef fEigenvector() As Double)

        ' choose fEigenvector = u1=(1,-1,1,-1,....)^T unless a non-zero vector is given

        Dim bVectorIsNonZero As Boolean = False
        Dim r As Integer
        ' fEigenvector is ByRef, so the new array of the right size replaces the caller's array.
        If Not UBound(fEigenvector) = iDim Then
            fEigenvector = New Double(iDim) {}
        Else
            ' check for non-zero vector
            For r = 1 To iDim
                If Not (fEigenvector(r) = 0) Then
                    bVectorIsNonZero = True
                    Exit For
                End If
            Next r
        End If
        If Not bVectorIsNonZero Then

            fEigenvector(1) = 1 / Math.Sqrt(iDim)
            For r = 2 To iDim
                fEigenvector(r) = -fEigenvector(r - 1)
            Next r

        End If

    End Sub

#End Region

#Region " low level mathematical routines "


    Public Function f_L2Norm(ByRef fVector() As Double, ByVal iDim As Integer) As Double
        ' length of a vector

        Dim r As Integer
        Dim fResult As Double
        For r = 1 To iDim
            fResult = fResult + fVector(r) * fVector(r)
        Next r
        Return Math.Sqrt(fResult)

    End Function

    ''' <summary>
    ''' Divides by the L2 norm, negated when the first nonzero entry is negative, so the result has
    ''' unit length and a positive first nonzero entry. Example: (-3, 4) becomes (0.6, -0.8). A zero
    ''' vector is left unchanged.
    ''' </summary>
    Public Sub UnitiseVector(ByVal iDim As Integer, ByRef fVector() As Double)

        ' convert vector to unit vector by dividing by norm (length)

        Dim fNorm As Double = f_L2Norm(fVector, iDim)
        Dim r As Integer

        If fNorm = 0 Then
            ' can't do much
        Else

            ' standardise sign first (so if first non-zero element is negative then switch sign)
            For r = 1 To iDim
                If fVector(r) > 0 Then
                    Exit For
                ElseIf fVector(r) < 0 Then
                    fNorm = -fNorm
                    Exit For
                End If
            Next r

            For r = 1 To iDim
                fVector(r) = fVector(r) / fNorm
            Next r

        End If

    End Sub

    ''' <summary>
    ''' fProduct must be a different array from fVector, because product rows are written while
    ''' fVector is still being read.
    ''' </summary>
    Public Sub MatrixTimesVector(ByRef fMatrix(,) As Double, ByVal iDim As Integer, ByRef fVector() As Double, ByRef fProduct() As Double)

        ' matrix vector multiplication

        Dim r As Integer, c As Integer
        For r = 1 To iDim
            fProduct(r) = fMatrix(r, 1) * fVector(1)
            For c = 2 To iDim
                fProduct(r) = fProduct(r) + fMatrix(r, c) * fVector(c)
            Next c
        Next r

    End Sub

    ''' <summary>
    ''' fProduct must not be either input, because its entries are overwritten while the inputs are
    ''' still being read; callers use a temporary and then MatrixCopy.
    ''' </summary>
    Public Sub MatrixTimesMatrix(ByRef fMatrix1(,) As Double, ByVal iDim As Integer, ByRef fMatrix2(,) As Double, ByRef fProduct(,) As Double)

        ' square matrix multiply

        Dim r As Integer, c As Integer, k As Integer
        For r = 1 To iDim
            For c = 1 To iDim
                fProduct(r, c) = 0
                For k = 1 To iDim
                    fProduct(r, c) = fProduct(r, c) + fMatrix1(r, k) * fMatrix2(k, c)
                Next k
            Next c
        Next r

    End Sub

    ''' <summary>
    ''' Serves as the power method's convergence test on two unit vectors.
    ''' </summary>
    Public Function f_L2VectorDifference(ByRef fVector1() As Double, ByRef fVector2() As Double, ByVal iDim As Integer) As Double

        ' length of the difference of two vectors

        Dim fTemp As Double
        Dim fResult As Double
        Dim r As Integer
        For r = 1 To iDim
            fTemp = fVector1(r) - fVector2(r)
            fResult = fResult + fTemp * fTemp
        Next r
        Return Math.Sqrt(fResult)

    End Function


#End Region

#Region " very-low level matrix/vector copying routines "


    ''' <summary>
    ''' Copies indices 1..iDim only; row and column 0 of the destination are not touched.
    ''' </summary>
    Public Sub MatrixCopy(ByRef fMatrix(,) As Double, ByVal iDim As Integer, ByRef fMatrixCopy(,) As Double)

        Dim r As Integer, c As Integer
        For r = 1 To iDim
            For c = 1 To iDim
                fMatrixCopy(r, c) = fMatrix(r, c)
            Next c
        Next r

    End Sub

    ''' <summary>
    ''' The inner loop starts at r + 1 so that each off-diagonal pair is swapped exactly once;
    ''' looping over every c would swap each pair back.
    ''' </summary>
    Public Sub MatrixTranspose(ByRef fMatrix(,) As Double, ByVal iDim As Integer)

        ' in-situ matrix transpose

        Dim tempswap As Double
        Dim r As Integer, c As Integer
        For r = 1 To iDim
            For c = (r + 1) To iDim
                tempswap = fMatrix(r, c)
                fMatrix(r, c) = fMatrix(c, r)
                fMatrix(c, r) = tempswap
            Next c
        Next r

    End Sub

    Public Sub VectorCopy(ByRef fVector() As Double, ByVal iDim As Integer, ByRef fVectorCopy() As Double)

        Dim r As Integer
        For r = 1 To iDim
            fVectorCopy(r) = fVector(r)
        Next r

    End Sub

#End Region

#Region " file I/O for debug purposes "


    ''' <summary>
    ''' Opens the file in append mode, so each call adds one tab-separated line after whatever the
    ''' file already holds.
    ''' </summary>
    Public Sub PrintVector(ByRef sFileName As String, ByRef fVector() As Double, ByVal iDim As Integer)

        Dim sw As New System.IO.StreamWriter(sFileName, True)

        Dim r As Integer
        For r = 1 To iDim
            sw.Write(Format(fVector(r), "0.000000") & vbTab)
        Next r
        sw.WriteLine()
        sw.Close()

    End Sub

    ''' <summary>
    ''' Appends the matrix rows, tab-separated, followed by a separator line; with bFullAccuracy,
    ''' the empty format string writes each value in general form instead of six fixed decimals.
    ''' </summary>
    Public Sub PrintMatrix(ByRef sFileName As String, ByRef fMatrix(,) As Double, ByVal iDim As Integer, Optional ByVal bFullAccuracy As Boolean = False)

        Dim sw As New System.IO.StreamWriter(sFileName, True)

        Dim r As Integer, c As Integer
        For r = 1 To iDim
            For c = 1 To iDim
                If bFullAccuracy Then
                    sw.Write(Format(fMatrix(r, c), "") & vbTab)
                Else
                    sw.Write(Format(fMatrix(r, c), "0.000000") & vbTab)
                End If
            Next c
            sw.WriteLine()
        Next r
        sw.WriteLine("======================")
        sw.Close()

    End Sub

    ''' <summary>
    ''' Integer overload with the same append-and-separator layout.
    ''' </summary>
    Public Sub PrintMatrix(ByRef sFileName As String, ByRef iMatrix(,) As Integer, ByVal iDim As Integer)

        Dim sw As New System.IO.StreamWriter(sFileName, True)

        Dim r As Integer, c As Integer
        For r = 1 To iDim
            For c = 1 To iDim
                sw.Write(iMatrix(r, c).ToString & vbTab)
            Next c
            sw.WriteLine()
        Next r
        sw.WriteLine("======================")
        sw.Close()

    End Sub

#End Region

#Region " submatrices "


    ''' <summary>
    ''' Keeps the rows and columns whose iMemberID equals iMemberIDToUse, in their original order,
    ''' packed into a 1-based iSubMatrix. Example: IDs (1, 2, 1) with ID 1 give a 2x2 matrix from
    ''' rows and columns 1 and 3. iSubMatrix must be at least as large as the number of matches;
    ''' when nothing matches, it is not written.
    ''' </summary>
    Public Sub MakeSubmatrix(ByRef iFullMatrix(,) As Integer, ByVal iDim As Integer, ByRef iMemberID() As Integer, ByVal iMemberIDToUse As Integer, ByRef iSubMatrix(,) As Integer)

        ' copy the rows and columns of the members with the given ID into a smaller matrix

        Dim iSubRow As Integer
        Dim r As Integer, c As Integer, iSubCol As Integer
        For r = 1 To iDim
            If iMemberID(r) = iMemberIDToUse Then
                iSubRow = iSubRow + 1
                ' The column counter is reset for each kept row, so every row fills columns from
                ' 1.
                iSubCol = 0
                For c = 1 To iDim
                    If iMemberID(c) = iMemberIDToUse Then
                        iSubCol = iSubCol + 1
                        iSubMatrix(iSubRow, iSubCol) = iFullMatrix(r, c)
                    End If
                Next c
            End If
        Next r

    End Sub

#End Region


End Module
