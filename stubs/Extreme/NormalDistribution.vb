' Stands in for Extreme.Statistics.Distributions.NormalDistribution (and its ContinuousDistribution
' base) of the Extreme Optimization numerics library. MathNet.Numerics gives the distribution function.
Imports MathNet.Numerics.Distributions

Namespace Global.Extreme.Statistics.Distributions

    Public MustInherit Class ContinuousDistribution

        ''' <summary>The cumulative distribution function, P(X &lt;= x).</summary>
        Public MustOverride Function DistributionFunction(x As Double) As Double

    End Class

    Public Class NormalDistribution
        Inherits ContinuousDistribution

        Private ReadOnly distribution As Normal

        Public Sub New(mean As Double, standardDeviation As Double)
            distribution = New Normal(mean, standardDeviation)
        End Sub

        Public Overrides Function DistributionFunction(x As Double) As Double
            Return distribution.CumulativeDistribution(x)
        End Function

    End Class

End Namespace
