' Stands in for Extreme.Statistics.Stats of the Extreme Optimization numerics library: the shared
' descriptive statistics DORRINIX calls. MathNet.Numerics does the arithmetic.
Imports MathNet.Numerics.Statistics
Imports MathStatistics = MathNet.Numerics.Statistics.Statistics

Namespace Global.Extreme.Statistics

    ''' <summary>
    ''' Shared descriptive statistics. A class rather than a Module, so that Min and Max are not
    ''' promoted into files that import Extreme.Statistics, where they would clash with System.Math.
    ''' </summary>
    Public NotInheritable Class Stats

        Private Sub New()
        End Sub

        Public Shared Function Min(variable As NumericalVariable) As Double
            Return variable.Minimum
        End Function

        Public Shared Function Max(variable As NumericalVariable) As Double
            Return variable.Maximum
        End Function

        Public Shared Function Mean(variable As NumericalVariable) As Double
            Return variable.Mean
        End Function

        Public Shared Function Mean(values As Double()) As Double
            Return MathStatistics.Mean(values)
        End Function

        ''' <summary>Sample standard deviation (divisor n - 1).</summary>
        Public Shared Function StandardDeviation(variable As NumericalVariable) As Double
            Return variable.StandardDeviation
        End Function

        ''' <summary>Middle value; the mean of the two middle values when the count is even.</summary>
        Public Shared Function Median(values As Double()) As Double
            Return MathStatistics.Median(values)
        End Function

        Public Shared Function Percentile(variable As NumericalVariable, percent As Integer) As Double
            Return variable.GetPercentile(percent)
        End Function

        ''' <summary>
        ''' Percentile by linear interpolation at position (n - 1) * percent / 100 of the sorted
        ''' values (R type 7, as Excel PERCENTILE.INC), so 0 gives the minimum, 50 the median and 100
        ''' the maximum. For 1..10 the 25th percentile is 3.25. The values are not reordered.
        ''' </summary>
        Public Shared Function Percentile(values As Double(), percent As Integer) As Double
            If percent < 0 OrElse percent > 100 Then
                Throw New ArgumentOutOfRangeException(NameOf(percent), "The percent must be between 0 and 100.")
            End If
            Return MathStatistics.QuantileCustom(values, percent / 100.0, QuantileDefinition.R7)
        End Function

    End Class

End Namespace
