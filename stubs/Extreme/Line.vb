' Stands in for Extreme.Mathematics.Curves.Line of the Extreme Optimization numerics library: the
' straight line SimpleRegressionModel.GetRegressionLine returns.
Namespace Global.Extreme.Mathematics.Curves

    ''' <summary>The line y = Slope * x + YIntercept.</summary>
    Public Class Line

        Friend Sub New(slope As Double, yIntercept As Double)
            Me.Slope = slope
            Me.YIntercept = yIntercept
        End Sub

        Public ReadOnly Property Slope As Double

        Public ReadOnly Property YIntercept As Double

    End Class

End Namespace
