' Stands in for Extreme.Statistics.Histogram and HistogramBin of the Extreme Optimization numerics
' library: equal-width bins between two bounds, counting the values of a variable.
Imports System.Collections.ObjectModel

Namespace Global.Extreme.Statistics

    ''' <summary>One bin, [LowerBound, UpperBound); the last bin of a histogram also holds its upper bound.</summary>
    Public Class HistogramBin

        Private count As Double

        Friend Sub New(lowerBound As Double, upperBound As Double)
            Me.LowerBound = lowerBound
            Me.UpperBound = upperBound
        End Sub

        Public ReadOnly Property LowerBound As Double

        Public ReadOnly Property UpperBound As Double

        ''' <summary>How many values fell in the bin.</summary>
        Public ReadOnly Property Value As Double
            Get
                Return count
            End Get
        End Property

        Friend Sub Increment()
            count += 1
        End Sub

    End Class

    Public Class Histogram

        Private ReadOnly lowerBound As Double
        Private ReadOnly upperBound As Double
        Private ReadOnly binList As ReadOnlyCollection(Of HistogramBin)

        ''' <summary>Exactly numberOfBins bins of equal width, with no overflow or underflow bins.</summary>
        Public Sub New(lowerBound As Double, upperBound As Double, numberOfBins As Integer)
            Me.lowerBound = lowerBound
            Me.upperBound = upperBound
            Dim bins(numberOfBins - 1) As HistogramBin
            For i As Integer = 0 To numberOfBins - 1
                bins(i) = New HistogramBin(BinEdge(i, numberOfBins), BinEdge(i + 1, numberOfBins))
            Next
            binList = New ReadOnlyCollection(Of HistogramBin)(bins)
        End Sub

        ''' <summary>The bins in ascending order.</summary>
        Public ReadOnly Property Bins As ReadOnlyCollection(Of HistogramBin)
            Get
                Return binList
            End Get
        End Property

        ''' <summary>The sum of all bin values.</summary>
        Public ReadOnly Property TotalValue As Double
            Get
                Return binList.Sum(Function(bin) bin.Value)
            End Get
        End Property

        ''' <summary>Adds each value to its bin. Values outside the bounds, and NaN, are not counted.</summary>
        Public Sub Tabulate(variable As NumericalVariable)
            Dim width As Double = (upperBound - lowerBound) / binList.Count
            For Each value As Double In variable.Values
                If value >= lowerBound AndAlso value <= upperBound Then
                    Dim index As Integer = CInt(Math.Floor((value - lowerBound) / width))
                    binList(Math.Min(index, binList.Count - 1)).Increment()
                End If
            Next
        End Sub

        Private Function BinEdge(i As Integer, numberOfBins As Integer) As Double
            If i = numberOfBins Then Return upperBound
            Return lowerBound + i * (upperBound - lowerBound) / numberOfBins
        End Function

    End Class

End Namespace
