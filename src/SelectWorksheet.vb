''' <summary>
''' Asks which worksheet of a workbook to read. The caller fills lstList, shows the dialog and
''' reads lstList.SelectedIndex; OK returns DialogResult.OK and Cancel DialogResult.Cancel.
''' </summary>
Public Class SelectWorksheet

End Class
