' Stands in for Extreme.Statistics.SimpleRegressionModel and Parameter of the Extreme Optimization
' numerics library: a least-squares straight line of one variable on another. MathNet.Numerics
' fits the line; the standard errors and R squared are the textbook formulas.
Imports System.Collections.ObjectModel
Imports MathNet.Numerics
Imports MathStatistics = MathNet.Numerics.Statistics.Statistics
Imports Extreme.Mathematics.Curves

Namespace Global.Extreme.Statistics

    ''' <summary>One estimated regression coefficient.</summary>
    Public Class Parameter

        Friend Sub New(value As Double, standardError As Double)
            Me.Value = value
            Me.StandardError = standardError
        End Sub

        Public ReadOnly Property Value As Double

        Public ReadOnly Property StandardError As Double

    End Class

    Public Class SimpleRegressionModel

        Private ReadOnly dependent As NumericalVariable
        Private ReadOnly independent As NumericalVariable
        Private parameterList As ReadOnlyCollection(Of Parameter)
        Private residualStandardError As Double
        Private coefficientOfDetermination As Double

        ''' <summary>The dependent variable (y) comes first. Nothing is computed until Compute.</summary>
        Public Sub New(dependent As NumericalVariable, independent As NumericalVariable)
            Me.dependent = dependent
            Me.independent = independent
        End Sub

        ''' <summary>Item 0 is the intercept, item 1 the slope.</summary>
        Public ReadOnly Property Parameters As ReadOnlyCollection(Of Parameter)
            Get
                Return parameterList
            End Get
        End Property

        ''' <summary>Residual standard error, Sqrt(SSE / (n - 2)).</summary>
        Public ReadOnly Property StandardError As Double
            Get
                Return residualStandardError
            End Get
        End Property

        ''' <summary>1 - SSE / SST.</summary>
        Public ReadOnly Property RSquared As Double
            Get
                Return coefficientOfDetermination
            End Get
        End Property

        ''' <summary>
        ''' Fits the line. Throws when there are fewer than two points. Constant x gives NaN results
        ''' rather than an exception, and so do the standard errors for exactly two points.
        ''' </summary>
        Public Sub Compute()
            Dim x As Double() = independent.Values
            Dim y As Double() = dependent.Values
            Dim n As Integer = x.Length
            If n < 2 Then
                Throw New InvalidOperationException("A regression line needs at least two points.")
            End If

            Dim fitted = Fit.Line(x, y)
            Dim intercept As Double = fitted.A
            Dim slope As Double = fitted.B

            Dim xMean As Double = MathStatistics.Mean(x)
            Dim yMean As Double = MathStatistics.Mean(y)
            Dim sxx, sse, sst As Double
            For i As Integer = 0 To n - 1
                sxx += (x(i) - xMean) ^ 2
                sse += (y(i) - intercept - slope * x(i)) ^ 2
                sst += (y(i) - yMean) ^ 2
            Next

            residualStandardError = If(n > 2, Math.Sqrt(sse / (n - 2)), Double.NaN)
            coefficientOfDetermination = 1 - sse / sst
            parameterList = New ReadOnlyCollection(Of Parameter)({
                New Parameter(intercept, residualStandardError * Math.Sqrt(1.0 / n + xMean * xMean / sxx)),
                New Parameter(slope, residualStandardError / Math.Sqrt(sxx))})
        End Sub

        Public Function GetRegressionLine() As Line
            Return New Line(parameterList(1).Value, parameterList(0).Value)
        End Function

    End Class

End Namespace
