' Stand-in for the ComponentOne C1.Win.C1Chart library: the least-squares polynomial fit behind its
' trend lines (Coeffs(k) is the coefficient of x^k, Rsq the coefficient of determination).

Namespace C1.Win.C1Chart

    ''' <summary>
    ''' Fits a least-squares polynomial to the points. Fit centres and scales x to the range -1 to
    ''' 1, builds the columns of powers, and passes them to SolveQR, which applies Householder
    ''' reduction and then back substitution. It then computes Rsq on the scaled fit and expands the
    ''' coefficients back to powers of x. Fit returns Nothing in these cases: there are no points,
    ''' there are fewer points than terms, every x is equal and there is more than one term, or the
    ''' system is singular.
    ''' </summary>
    Friend Module Regression

        ' Fits a polynomial with NumTerms coefficients. The x values are centred and scaled and the
        ' system solved by Householder QR, then the coefficients are expanded back to powers of x.
        Friend Function Fit(P As IList(Of PointF), NumTerms As Integer) As RegressionStatistics
            Dim N As Integer = P.Count, M As Integer = NumTerms
            If N = 0 OrElse N < M Then Return Nothing
            Dim XMin As Double = Double.MaxValue, XMax As Double = Double.MinValue
            For Each Q In P
                XMin = Math.Min(XMin, Q.X) : XMax = Math.Max(XMax, Q.X)
            Next
            Dim C As Double = (XMin + XMax) / 2, S As Double = (XMax - XMin) / 2
            If S = 0 Then
                If M > 1 Then Return Nothing
                S = 1
            End If

            Dim A(N - 1, M - 1) As Double, Y(N - 1) As Double
            For I As Integer = 0 To N - 1
                Dim T As Double = (P(I).X - C) / S, V As Double = 1
                For J As Integer = 0 To M - 1
                    A(I, J) = V : V *= T
                Next
                Y(I) = P(I).Y
            Next
            Dim B As Double() = SolveQR(A, Y, N, M)
            If B Is Nothing Then Return Nothing

            ' Goodness of fit, on the scaled variable.
            Dim Mean As Double = 0
            For I As Integer = 0 To N - 1
                Mean += P(I).Y
            Next
            Mean /= N
            Dim SSRes As Double = 0, SSTot As Double = 0
            For I As Integer = 0 To N - 1
                Dim T As Double = (P(I).X - C) / S, V As Double = 1, F As Double = 0
                For J As Integer = 0 To M - 1
                    F += B(J) * V : V *= T
                Next
                SSRes += (P(I).Y - F) ^ 2
                SSTot += (P(I).Y - Mean) ^ 2
            Next

            ' p(x) = sum b_k ((x - c) / s)^k, expanded by the binomial theorem.
            Dim Coeffs(M - 1) As Double
            For K As Integer = 0 To M - 1
                Dim BK As Double = B(K) / S ^ K, Binom As Double = 1
                For J As Integer = 0 To K
                    ' Binom = C(K, J)
                    Coeffs(J) += BK * Binom * (-C) ^ (K - J)
                    Binom = Binom * (K - J) / (J + 1)
                Next
            Next
            Return New RegressionStatistics With {.Coeffs = Coeffs, .Rsq = If(SSTot = 0, Double.NaN, 1 - SSRes / SSTot)}
        End Function

        Private Function SolveQR(A As Double(,), Y As Double(), N As Integer, M As Integer) As Double()
            For K As Integer = 0 To M - 1
                Dim Norm As Double = 0
                For I As Integer = K To N - 1
                    Norm += A(I, K) ^ 2
                Next
                Norm = Math.Sqrt(Norm)
                If Norm < 1.0E-300 Then Return Nothing
                Dim Alpha As Double = If(A(K, K) > 0, -Norm, Norm)
                Dim V(N - 1) As Double
                For I As Integer = K To N - 1
                    V(I) = A(I, K)
                Next
                V(K) -= Alpha
                Dim VV As Double = 0
                For I As Integer = K To N - 1
                    VV += V(I) ^ 2
                Next
                If VV > 0 Then
                    For J As Integer = K To M - 1
                        Dim D As Double = 0
                        For I As Integer = K To N - 1
                            D += V(I) * A(I, J)
                        Next
                        D = 2 * D / VV
                        For I As Integer = K To N - 1
                            A(I, J) -= D * V(I)
                        Next
                    Next
                    Dim DY As Double = 0
                    For I As Integer = K To N - 1
                        DY += V(I) * Y(I)
                    Next
                    DY = 2 * DY / VV
                    For I As Integer = K To N - 1
                        Y(I) -= DY * V(I)
                    Next
                End If
            Next
            ' Back substitution on R.
            Dim B(M - 1) As Double
            Dim Scale As Double = Math.Abs(A(0, 0))
            For K As Integer = M - 1 To 0 Step -1
                If Math.Abs(A(K, K)) <= Scale * 1.0E-12 Then Return Nothing
                Dim Sum As Double = Y(K)
                For J As Integer = K + 1 To M - 1
                    Sum -= A(K, J) * B(J)
                Next
                B(K) = Sum / A(K, K)
            Next
            Return B
        End Function

    End Module

End Namespace
