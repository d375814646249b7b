' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): Application.WorksheetFunction,
' computed here with Excel's definitions of each function. The normal quantile for Confidence
' comes from MathNet.Numerics.
Namespace Microsoft.Office.Interop.Excel

    Public Class WorksheetFunction

        ''' <summary>The numbers in the arguments: numbers, arrays of them, and the numbers in ranges
        ''' (text, logical values and empty cells of a range are left out, as Excel does).</summary>
        Private Shared Function Numbers(Args As Object()) As List(Of Double)
            Dim L As New List(Of Double)
            For Each A In Args
                If TypeOf A Is Range Then A = DirectCast(A, Range).Value
                If TypeOf A Is Array Then
                    For Each V In DirectCast(A, Array)
                        If V IsNot Nothing AndAlso Not TypeOf V Is String AndAlso Not TypeOf V Is Boolean AndAlso IsNumeric(V) Then L.Add(CDbl(V))
                        If TypeOf V Is Date Then L.Add(CDate(V).ToOADate())
                    Next
                ElseIf TypeOf A Is Date Then
                    L.Add(CDate(A).ToOADate())
                ElseIf A IsNot Nothing Then
                    L.Add(CDbl(A))
                End If
            Next
            Return L
        End Function

        Private Shared Function Fails(Name As String) As Exception
            Return New InvalidOperationException("Unable to get the " & Name & " property of the WorksheetFunction class")
        End Function

        Public Function Average(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            If X.Count = 0 Then Throw Fails("Average")
            Return X.Sum() / X.Count
        End Function

        ''' <summary>Sample standard deviation, n - 1 in the denominator.</summary>
        Public Function StDev(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            If X.Count < 2 Then Throw Fails("StDev")
            Return SampleSD(X)
        End Function

        Private Shared Function SampleSD(X As List(Of Double)) As Double
            Dim M = X.Average()
            Return Math.Sqrt(X.Sum(Function(V) (V - M) * (V - M)) / (X.Count - 1))
        End Function

        ''' <summary>The most frequent value; of equally frequent ones, the one met first. No repeated value: error.</summary>
        Public Function Mode(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            Dim Best = 0.0, BestN = 1
            For I = 0 To X.Count - 1
                Dim N = 0
                For Each V In X
                    If V = X(I) Then N += 1
                Next
                If N > BestN Then Best = X(I) : BestN = N
            Next
            If BestN < 2 Then Throw Fails("Mode")
            Return Best
        End Function

        Public Function Median(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            If X.Count = 0 Then Throw Fails("Median")
            X.Sort()
            Dim H = X.Count \ 2
            Return If(X.Count Mod 2 = 1, X(H), (X(H - 1) + X(H)) / 2)
        End Function

        Public Function Max(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            Return If(X.Count = 0, 0, X.Max())
        End Function

        Public Function Min(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg)
            Return If(X.Count = 0, 0, X.Min())
        End Function

        ''' <summary>n / ((n-1)(n-2)) * sum(((x - mean) / s)^3), s the sample standard deviation.</summary>
        Public Function Skew(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg), N = X.Count
            If N < 3 Then Throw Fails("Skew")
            Dim M = X.Average(), S = SampleSD(X)
            If S = 0 Then Throw Fails("Skew")
            Return N / ((N - 1.0) * (N - 2.0)) * X.Sum(Function(V) Math.Pow((V - M) / S, 3))
        End Function

        ''' <summary>n(n+1) / ((n-1)(n-2)(n-3)) * sum(((x - mean) / s)^4) - 3(n-1)^2 / ((n-2)(n-3)).</summary>
        Public Function Kurt(ParamArray Arg As Object()) As Double
            Dim X = Numbers(Arg), N As Double = X.Count
            If N < 4 Then Throw Fails("Kurt")
            Dim M = X.Average(), S = SampleSD(X)
            If S = 0 Then Throw Fails("Kurt")
            Return N * (N + 1) / ((N - 1) * (N - 2) * (N - 3)) * X.Sum(Function(V) Math.Pow((V - M) / S, 4)) _
                   - 3 * (N - 1) * (N - 1) / ((N - 2) * (N - 3))
        End Function

        ''' <summary>Rounds half away from zero, on the 15 significant digits Excel keeps; negative digits round
        ''' left of the point.</summary>
        Public Function Round(Arg1 As Object, Arg2 As Object) As Double
            Dim V = CDbl(Arg1), D = CInt(Fix(CDbl(Arg2)))
            If Double.IsNaN(V) OrElse Double.IsInfinity(V) OrElse Math.Abs(V) >= 1.0E+28 Then Return V
            Dim X = CDec(V)
            If D >= 0 Then Return CDbl(Math.Round(X, Math.Min(D, 28), MidpointRounding.AwayFromZero))
            Dim P = CDec(Math.Pow(10, Math.Min(-D, 28)))
            Return CDbl(Math.Round(X / P, 0, MidpointRounding.AwayFromZero) * P)
        End Function

        ''' <summary>The k-th percentile, 0 &lt;= k &lt;= 1, interpolated between the sorted values at (n-1)k.</summary>
        Public Function Percentile(Arg1 As Object, Arg2 As Object) As Double
            Dim X = Numbers({Arg1}), K = CDbl(Arg2)
            If X.Count = 0 OrElse K < 0 OrElse K > 1 Then Throw Fails("Percentile")
            X.Sort()
            Dim P = (X.Count - 1) * K, Lo = CInt(Math.Floor(P))
            If Lo >= X.Count - 1 Then Return X(X.Count - 1)
            Return X(Lo) + (P - Lo) * (X(Lo + 1) - X(Lo))
        End Function

        ''' <summary>Half the width of the confidence interval for a mean: NORMSINV(1 - alpha/2) * sd / sqrt(n).</summary>
        Public Function Confidence(Arg1 As Object, Arg2 As Object, Arg3 As Object) As Double
            Dim Alpha = CDbl(Arg1), SD = CDbl(Arg2), N = Math.Floor(CDbl(Arg3))
            If Alpha <= 0 OrElse Alpha >= 1 OrElse SD <= 0 OrElse N < 1 Then Throw Fails("Confidence")
            Return MathNet.Numerics.Distributions.Normal.InvCDF(0, 1, 1 - Alpha / 2) * SD / Math.Sqrt(N)
        End Function

    End Class

End Namespace
