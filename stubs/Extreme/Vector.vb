' Stands in for Extreme.Mathematics.LinearAlgebra.Vector and GeneralVector of the Extreme
' Optimization numerics library: dense vectors with dot product and Euclidean norm, held by MathNet.Numerics.
Imports DenseVector = MathNet.Numerics.LinearAlgebra.Double.DenseVector

Namespace Global.Extreme.Mathematics.LinearAlgebra

    Public MustInherit Class Vector

        Private ReadOnly components As MathNet.Numerics.LinearAlgebra.Vector(Of Double)

        ''' <summary>The components may be empty.</summary>
        Protected Sub New(components As Double())
            Me.components = DenseVector.OfArray(components)
        End Sub

        ''' <summary>Sum of the products of matching components; both vectors have the same length.</summary>
        Public Shared Function DotProduct(a As Vector, b As Vector) As Double
            Return a.components.DotProduct(b.components)
        End Function

        ''' <summary>The Euclidean (2-) norm; 0 for an empty vector.</summary>
        Public Function Norm() As Double
            Return components.L2Norm()
        End Function

    End Class

    Public Class GeneralVector
        Inherits Vector

        Public Sub New(components As Double())
            MyBase.New(components)
        End Sub

    End Class

End Namespace
