''' <summary>
''' Empty class with no members; only the Help type itself exists.
''' </summary>
Public Class Help

End Class
