' Extracts principal components from several asset series. The data are reduced to a covariance or
' correlation matrix, which Jacobi rotations diagonalise into eigenvalues and eigenvectors sorted
' largest first. The expected order is InitializeLocalData, SetLocalData for each cell,
' DoPCALocalData, then the getters, which read arrays allocated only by DoPCALocalData or DoPCA.
' All arrays are 1-based, with index 0 unused. Building the matrix subtracts the means from the
' data array in place, and getIntensity adds them back before projecting.
Option Explicit On

Public Class clsPCA
    ''' <summary>
    ''' PCA rotates only its upper off-diagonal part, so the diagonal and lower triangle keep the
    ''' computed matrix.
    ''' </summary>
    Dim mtrx(,) As Single
    Dim evals() As Single
    ''' <summary>
    ''' Column f is the eigenvector for evals(f); SortEvals moves columns with their values.
    ''' </summary>
    Dim evec(,) As Single
    Dim zmean() As Single
    Dim zstddev() As Single
    Dim nAssets As Integer
    Dim nObservations As Integer
    ''' <summary>
    ''' Indexed (asset, observation); holds demeaned values once DoPCALocalData has run.
    ''' </summary>
    Dim LocalData(,) As Single
    Dim TotVar As Single
    ''' <summary>
    ''' Any MatrixType other than cCovariances selects correlations.
    ''' </summary>
    Public cCovariances As Integer = 0
    Public cCorrelations As Integer = 1
  
    ''' <summary>
    ''' Adds zmean back to recover each observation's raw values, then weights them by column
    ''' iFactor of evec; x is resized and filled at 1..nObservations. It reads LocalData and
    ''' nObservations, which DoPCA does not set.
    ''' </summary>
    Public Sub getIntensity(ByRef x() As Single, ByVal iFactor As Integer)

        Dim rawVals(nAssets) As Single

        ReDim x(nObservations)

        Dim i As Integer
        Dim j As Integer

        For i = 1 To nObservations

            For j = 1 To nAssets
                rawVals(j) = zmean(j) + LocalData(j, i)
            Next

            x(i) = 0
            For j = 1 To nAssets
                x(i) = x(i) + evec(j, iFactor) * rawVals(j)
            Next


        Next


    End Sub

    Public Function GetMean(ByVal iAsset As Integer)

        If iAsset <= nAssets Then
            GetMean = zmean(iAsset)
        Else
            GetMean = 0
        End If


    End Function

    ''' <summary>
    ''' For i &gt;= j this is the computed matrix; for i &lt; j it holds what the rotations left,
    ''' near 0 after convergence.
    ''' </summary>
    Public Function GetMatrix(ByVal i As Integer, ByVal j As Integer) As Single

        ' Returns the correlation/covariance between i and j

        If i <= nAssets And j <= nAssets Then
            GetMatrix = mtrx(i, j)
        Else
            GetMatrix = 0
        End If


    End Function

    ''' <summary>
    ''' Factor 1 is the largest after SortEvals; an index above nAssets returns 0.
    ''' </summary>
    Public Function GetEval(ByVal iFactor As Integer) As Single


        If iFactor <= nAssets Then
            GetEval = evals(iFactor)
        End If


    End Function

    Public Function GetEvec(ByVal iAsset As Integer, ByVal iFactor As Integer) As Single


        ' Outside the range the result is 0.
        If iAsset <= nAssets And iFactor <= nAssets Then
            GetEvec = evec(iAsset, iFactor)
        End If


    End Function

    ''' <summary>
    ''' TotVar is the trace of the matrix: the sum of the per-asset variances for covariances, the
    ''' asset count for correlations, so the proportions over all factors add to 1. Returns 0 while TotVar is 0.
    ''' </summary>
    Public Function GetProportion(ByVal iFactor As Integer) As Single

        If TotVar > 0 Then
            GetProportion = evals(iFactor) / TotVar
        Else

        End If


    End Function

    Public Sub InitializeLocalData(ByVal iassets As Integer, ByVal iObs As Integer)

        nAssets = iassets
        nObservations = iObs

        ' ReDim clears any values loaded earlier.
        ReDim LocalData(nAssets, nObservations)

    End Sub

    Public Sub SetLocalData(ByVal iAsset As Integer, ByVal iObs As Integer, ByVal xval As Single)

        LocalData(iAsset, iObs) = xval

    End Sub
    Public Sub DoPCALocalData(ByVal MatrixType As Integer)

        '*************************************************
        ' Calculates PCA on the LocalData() array
        ' For this to work, the array must be 
        ' properly initialized.
        ' 
        '*************************************************

        Dim i As Integer


        ReDim mtrx(nAssets, nAssets)
        ReDim evec(nAssets, nAssets)
        ReDim evals(nAssets)
        ReDim zmean(nAssets)
        ReDim zstddev(nAssets)

        ' Calculate the correlations and get mean and std. dev

        If MatrixType = cCovariances Then
            ' zData receives the array reference, so CovMat and CorMat demean LocalData itself.
            CovMat(nObservations, nAssets, LocalData)
        Else
            CorMat(nObservations, nAssets, LocalData)
        End If

        PCA()
        SortEvals()

    End Sub
    Public Sub DoPCA(ByVal MatrixType As Integer, ByVal xData(,) As Single, ByVal nAsst As Integer, ByVal nObs As Integer)

        '************************************************
        ' Deprecated
        '************************************************

        nAssets = nAsst
        Dim i As Integer


        ReDim mtrx(nAssets, nAssets)
        ReDim evec(nAssets, nAssets)
        ReDim evals(nAssets)
        ReDim zmean(nAssets)
        ReDim zstddev(nAssets)

        ' Calculate the correlations and get mean and std. dev

        If MatrixType = cCovariances Then
            CovMat(nObs, nAssets, xData)
        Else
            CorMat(nObs, nAssets, xData)
        End If

        PCA()
        SortEvals()

    End Sub


    ''' <summary>
    ''' evec starts as the identity and evals as the diagonal; each sweep removes off-diagonal
    ''' elements with plane rotations applied to mtrx and to evec's columns. a holds the diagonal at
    ''' the sweep's start and tmp the shifts since, merged into evals after each sweep. It stops at
    ''' an exact zero off-diagonal sum or after 50 sweeps.
    ''' </summary>
    Private Sub PCA()
      
        Dim a() As Single
        Dim b, c, d As Single
        Dim i, j, iter, k, l As Integer
        Dim g, h, s, sm, t, tau, tresh, theta, z As Single
        Dim tmp() As Single

        ReDim a(nAssets)
        ReDim tmp(nAssets)

        For i = 1 To nAssets
            For j = 1 To nAssets
                evec(i, j) = 0
            Next j

            evec(i, i) = 1
        Next i

        For i = 1 To nAssets
            evals(i) = mtrx(i, i)
            a(i) = evals(i)
            tmp(i) = 0
        Next i

        k = 0
        iter = 1
        sm = 0
        Do While (iter <= 50)
            sm = 0
            For i = 1 To nAssets - 1
                For j = i + 1 To nAssets
                    sm = sm + Math.Abs(mtrx(i, j))
                Next j
            Next i


            If sm = 0 Then

                ' This means the EigenVectors have been found
                ' release unused arrays and routine

                tmp = Nothing
                a = Nothing
                Exit Sub

            End If

            ' Early sweeps skip elements below a fifth of the mean off-diagonal size, e.g. sm =
            ' 0.9 with 3 assets gives 0.02.
            If iter < 4 Then

                tresh = 0.2 * sm / (nAssets * nAssets)

            Else
                tresh = 0
            End If

            For i = 1 To nAssets - 1
                For j = i + 1 To nAssets
                    g = 100 * Math.Abs(mtrx(i, j))

                    ' After four sweeps, an element too small to change either diagonal value when
                    ' scaled by 100 is zeroed outright, which lets sm reach exactly 0.
                    If iter > 4 And Math.Abs(evals(i)) + g = Math.Abs(evals(i)) And Math.Abs(evals(j)) + g = Math.Abs(evals(j)) Then

                        mtrx(i, j) = 0

                    ElseIf Math.Abs(mtrx(i, j)) > tresh Then

                        h = evals(j) - evals(i)
                        ' When h dwarfs the element, t = element/h avoids squaring a huge theta.
                        If Math.Abs(h) + g = Math.Abs(h) Then

                            t = mtrx(i, j) / h

                        Else

                            theta = 0.5 * h / mtrx(i, j)
                            ' Smaller root of t^2 + 2*theta*t - 1 = 0 with theta's sign, so |t| <=
                            ' 1 and the angle is at most 45 degrees.
                            t = 1 / (Math.Abs(theta) + Math.Sqrt(1 + theta * theta))
                            If theta < 0 Then t = -t

                        End If

                        c = 1 / Math.Sqrt(1 + t * t)

                        s = t * c
                        tau = s / (1 + c)
                        h = t * mtrx(i, j)

                        tmp(i) = tmp(i) - h

                        tmp(j) = tmp(j) + h

                        evals(i) = evals(i) - h
                        evals(j) = evals(j) + h
                        mtrx(i, j) = 0


                        ' These ranges reach the upper-triangle elements in rows and columns i and
                        ' j, skipping (i, j) and the diagonal.
                        For l = 1 To i - 1
                            ROTATE(mtrx, l, i, l, j, tau, s)
                        Next l
                        For l = i + 1 To j - 1
                            ROTATE(mtrx, i, l, l, j, tau, s)
                        Next l
                        For l = j + 1 To nAssets
                            ROTATE(mtrx, i, l, j, l, tau, s)
                        Next l

                        For l = 1 To nAssets
                            ROTATE(evec, l, i, l, j, tau, s)
                        Next l

                        k = k + 1
                    End If

                Next j
            Next i

            For i = 1 To nAssets
                a(i) = a(i) + tmp(i)
                evals(i) = a(i)
                tmp(i) = 0
            Next i

            iter = iter + 1

        Loop

    End Sub
    ''' <summary>
    ''' a is an array reference, so the rotation with sine S and tau = S/(1 + cos) updates the
    ''' caller's matrix.
    ''' </summary>
    Private Sub ROTATE(ByVal a(,) As Single, ByVal i As Integer, ByVal j As Integer, ByVal k As Integer, ByVal L As Integer, ByVal tau As Single, ByVal S As Single)

    
        Dim g, h As Single

        g = a(i, j)
        h = a(k, L)
        a(i, j) = g - S * (h + g * tau)
        a(k, L) = h + S * (g - h * tau)


    End Sub

    ''' <summary>
    ''' Descending bubble sort over nAssets passes; e.g. {1, 3, 2} becomes {3, 1, 2} then {3, 2, 1}
    ''' in the first pass.
    ''' </summary>
    Private Sub SortEvals()

        Dim i, j, k As Integer
        Dim tmp As Single
        For i = 1 To nAssets

            For j = 2 To nAssets

                If evals(j) > evals(j - 1) Then

                    tmp = evals(j - 1)
                    evals(j - 1) = evals(j)
                    evals(j) = tmp

                    For k = 1 To nAssets

                        tmp = evec(k, j - 1)
                        evec(k, j - 1) = evec(k, j)
                        evec(k, j) = tmp

                    Next k


                End If

            Next j
        Next i


    End Sub


    ''' <summary>
    ''' Population statistics divide by n. Example: series {1, 3} and {2, 6} give means 2 and 4,
    ''' variances 1 and 4, covariance 2, correlation 2 / (1 · 2) = 1. TotVar ends as the trace, M (2 here).
    ''' </summary>
    Private Sub CorMat(ByVal n As Integer, ByVal M As Integer, ByVal zData(,) As Single)

        Dim i, j, k, j1 As Integer

        TotVar = 0

        For j = 1 To M

            zmean(j) = 0


            For i = 1 To n

                zmean(j) = zmean(j) + zData(j, i)

            Next i

            zmean(j) = zmean(j) / n

        Next j


        For j = 1 To M

            zstddev(j) = 0

            For i = 1 To n

                zstddev(j) = zstddev(j) + (zData(j, i) - zmean(j)) * (zData(j, i) - zmean(j))

            Next i

            zstddev(j) = zstddev(j) / n
            TotVar = TotVar + zstddev(j)
            zstddev(j) = Math.Sqrt(zstddev(j))

            ' A near-flat series gets divisor 1, so its correlations come out near 0 instead of
            ' dividing by zero.
            If zstddev(j) <= 0.00005 Then

                zstddev(j) = 1

            End If

        Next j

        For i = 1 To n

            For j = 1 To M
                zData(j, i) = zData(j, i) - zmean(j)
            Next j

        Next i

        For j = 1 To M - 1

            ' mtrx(M, M) is set after the loop, as j stops at M - 1.
            mtrx(j, j) = 1
            For j1 = j + 1 To M
                mtrx(j, j1) = 0
                For i = 1 To n

                    mtrx(j, j1) = mtrx(j, j1) + zData(j, i) * zData(j1, i) / (zstddev(j) * zstddev(j1) * n)

                Next i
                mtrx(j1, j) = mtrx(j, j1)
            Next j1
        Next j

        mtrx(M, M) = 1
        TotVar = M

    End Sub


    Private Sub CovMat(ByVal n As Integer, ByVal M As Integer, ByVal zData(,) As Single)

        Dim i, j, k, j1 As Integer

        For j = 1 To M
            zmean(j) = 0
            For i = 1 To n
                zmean(j) = zmean(j) + zData(j, i)
            Next i
            zmean(j) = zmean(j) / n
        Next j


        For i = 1 To n
            For j = 1 To M
                zData(j, i) = zData(j, i) - zmean(j)
            Next j
        Next i

        TotVar = 0
        For j = 1 To M
            zstddev(j) = 0
            For i = 1 To n
                zstddev(j) = zstddev(j) + zData(j, i) * zData(j, i)
            Next i
            zstddev(j) = zstddev(j) / n
            TotVar = TotVar + zstddev(j)
            zstddev(j) = Math.Sqrt(zstddev(j))
            ' zstddev does not enter mtrx here; the floor only affects the stored value.
            If zstddev(j) <= 0.0001 Then
                zstddev(j) = 1
            End If

        Next j

        For j = 1 To M

            ' Upper triangle with diagonal, mirrored below; e.g. series {1, 3} gives variance 1.
            For j1 = j To M
                mtrx(j, j1) = 0
                For i = 1 To n
                    mtrx(j, j1) = mtrx(j, j1) + zData(j, i) * zData(j1, i)
                Next i
                mtrx(j, j1) = mtrx(j, j1) / n
                mtrx(j1, j) = mtrx(j, j1)
            Next j1
        Next j


    End Sub

End Class
