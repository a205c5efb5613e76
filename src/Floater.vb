''' <summary>
''' A modeless copy of one graph, opened from a graph's "Floating Window" menu. The caller sets
''' Name, Text and pbxGraph.Image, then shows it owned by its own window.
''' </summary>
Public Class Floater

End Class
