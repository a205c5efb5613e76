' Stands in for Extreme.Statistics.Tests.OneSampleKolmogorovSmirnovTest of the Extreme Optimization
' numerics library: the two-sided one-sample Kolmogorov-Smirnov test of a sample against a
' continuous distribution. MathNet.Numerics has no such test, so this is plain code.
Imports Extreme.Statistics.Distributions

Namespace Global.Extreme.Statistics.Tests

    Public Class OneSampleKolmogorovSmirnovTest

        ''' <summary>Computes D = sup |Fn(x) - F(x)| and its p-value.</summary>
        Public Sub New(sample As NumericalVariable, distribution As ContinuousDistribution)
            Dim sorted As Double() = CType(sample.Values.Clone(), Double())
            Array.Sort(sorted)
            Dim n As Integer = sorted.Length
            Dim d As Double = 0
            For i As Integer = 1 To n
                Dim f As Double = distribution.DistributionFunction(sorted(i - 1))
                d = Math.Max(d, Math.Max(i / n - f, f - (i - 1) / n))
            Next
            Statistic = d
            ' Stephens' small-sample correction of the asymptotic Kolmogorov distribution.
            Dim rootN As Double = Math.Sqrt(n)
            PValue = KolmogorovTail((rootN + 0.12 + 0.11 / rootN) * d)
        End Sub

        ''' <summary>The Kolmogorov-Smirnov statistic D.</summary>
        Public ReadOnly Property Statistic As Double

        ''' <summary>The two-sided p-value.</summary>
        Public ReadOnly Property PValue As Double

        ''' <summary>True when the p-value is below the significance level.</summary>
        Public Function Reject(significanceLevel As Double) As Boolean
            Return PValue < significanceLevel
        End Function

        ''' <summary>
        ''' P(K &gt; lambda) for the Kolmogorov distribution K. Small lambda uses the series in
        ''' exp(-(2k - 1)^2 pi^2 / (8 lambda^2)), larger lambda 2 * sum (-1)^(k - 1) exp(-2 k^2 lambda^2);
        ''' each converges within a few terms on its side of 1.18.
        ''' </summary>
        Private Shared Function KolmogorovTail(lambda As Double) As Double
            If lambda <= 0 Then Return 1
            Dim sum As Double = 0
            If lambda < 1.18 Then
                For k As Integer = 1 To 20
                    sum += Math.Exp(-((2 * k - 1) * Math.PI / lambda) ^ 2 / 8)
                Next
                Return Math.Max(0, Math.Min(1, 1 - Math.Sqrt(2 * Math.PI) / lambda * sum))
            End If
            For k As Integer = 1 To 20
                sum += If(k Mod 2 = 1, 2, -2) * Math.Exp(-2 * (k * lambda) ^ 2)
            Next
            Return Math.Max(0, Math.Min(1, sum))
        End Function

    End Class

End Namespace
