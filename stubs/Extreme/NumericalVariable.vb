' Stands in for Extreme.Statistics.NumericalVariable and MissingValueAction of the Extreme
' Optimization numerics library: a column of numbers with its descriptive statistics.
' MathNet.Numerics does the arithmetic.
Imports MathStatistics = MathNet.Numerics.Statistics.Statistics

Namespace Global.Extreme.Statistics

    ''' <summary>What ProcessMissingValues does with missing values (NaN).</summary>
    Public Enum MissingValueAction
        ''' <summary>Drop the missing values.</summary>
        Remove
    End Enum

    Public Class NumericalVariable

        Private sample As Double()

        ''' <summary>Keeps a copy of the data, which may be empty and may hold NaN.</summary>
        Public Sub New(data As Double())
            sample = CType(data.Clone(), Double())
        End Sub

        ''' <summary>The program never reads the name back, so it is not kept.</summary>
        Public Sub New(name As String, data As Double())
            Me.New(data)
        End Sub

        Friend ReadOnly Property Values As Double()
            Get
                Return sample
            End Get
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return sample.Length
            End Get
        End Property

        Public ReadOnly Property Minimum As Double
            Get
                Return MathStatistics.Minimum(sample)
            End Get
        End Property

        Public ReadOnly Property Maximum As Double
            Get
                Return MathStatistics.Maximum(sample)
            End Get
        End Property

        Public ReadOnly Property Mean As Double
            Get
                Return MathStatistics.Mean(sample)
            End Get
        End Property

        Public ReadOnly Property Median As Double
            Get
                Return MathStatistics.Median(sample)
            End Get
        End Property

        ''' <summary>Sample standard deviation (divisor n - 1).</summary>
        Public ReadOnly Property StandardDeviation As Double
            Get
                Return MathStatistics.StandardDeviation(sample)
            End Get
        End Property

        ''' <summary>Same definition as Stats.Percentile; percent runs from 0 to 100.</summary>
        Public Function GetPercentile(percent As Integer) As Double
            Return Stats.Percentile(sample, percent)
        End Function

        Public Sub ProcessMissingValues(action As MissingValueAction)
            If action = MissingValueAction.Remove Then
                sample = Array.FindAll(sample, Function(value) Not Double.IsNaN(value))
            End If
        End Sub

    End Class

End Namespace
