' Stand-in for the outside spreadsheet library Bytescout.Spreadsheet: the Worksheet and its Columns,
' with only the members DORRINIX calls. A sheet keeps its written cells in memory; NPOI reads them
' from and writes them to a file sheet.

Imports NPOI.SS.UserModel

''' <summary>
''' A worksheet: cells addressed by 0-based row and column.
''' </summary>
Public Class Worksheet

    ' Cells that hold something, keyed by row * ColumnSpan + column.
    Private Const ColumnSpan As Long = 65536
    Private ReadOnly mCells As New Dictionary(Of Long, Cell)
    Private mRowMax As Integer = -1
    Private mColumnMax As Integer = -1

    Friend Sub New(name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property Name As String

    Public ReadOnly Property Columns As New Columns()

    ''' <summary>0-based index of the last row that holds a cell; -1 for an empty sheet.</summary>
    Public ReadOnly Property UsedRangeRowMax As Integer
        Get
            Return mRowMax
        End Get
    End Property

    ''' <summary>0-based index of the last column, over all rows, that holds a cell; -1 for an empty sheet.</summary>
    Public ReadOnly Property UsedRangeColumnMax As Integer
        Get
            Return mColumnMax
        End Get
    End Property

    ''' <summary>
    ''' The cell at row, column. Never Nothing: a cell not yet written reads as blank and joins the
    ''' sheet when it is written.
    ''' </summary>
    Public Function Cell(row As Integer, column As Integer) As Cell
        Dim found As Cell = Nothing
        If mCells.TryGetValue(row * ColumnSpan + column, found) Then Return found
        Return New Cell(Me, row, column)
    End Function

    Friend Sub Store(row As Integer, column As Integer, written As Cell)
        mCells(row * ColumnSpan + column) = written
        mRowMax = Math.Max(mRowMax, row)
        mColumnMax = Math.Max(mColumnMax, column)
    End Sub

    ''' <summary>
    ''' Copies every non-blank cell of a file sheet into this sheet.
    ''' </summary>
    Friend Sub ReadFrom(source As ISheet, formatter As DataFormatter)
        For r = source.FirstRowNum To source.LastRowNum
            Dim sourceRow = source.GetRow(r)
            If sourceRow Is Nothing Then Continue For
            For Each sourceCell In sourceRow.Cells
                Cell(sourceCell.RowIndex, sourceCell.ColumnIndex).ReadFrom(sourceCell, formatter)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes the column widths and cells of this sheet into a new file sheet.
    ''' </summary>
    Friend Sub WriteTo(target As ISheet, styles As Dictionary(Of String, ICellStyle))
        Columns.WriteTo(target)
        For Each key In mCells.Keys.OrderBy(Function(k) k)
            Dim row = CInt(key \ ColumnSpan)
            Dim targetRow = If(target.GetRow(row), target.CreateRow(row))
            mCells(key).WriteTo(targetRow.CreateCell(CInt(key Mod ColumnSpan)), styles)
        Next
    End Sub

End Class

''' <summary>
''' The columns of a worksheet, by 0-based index.
''' </summary>
Public Class Columns

    Private ReadOnly mItems As New Dictionary(Of Integer, Column)

    Friend Sub New()
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Column
        Get
            Dim found As Column = Nothing
            If Not mItems.TryGetValue(index, found) Then
                found = New Column()
                mItems.Add(index, found)
            End If
            Return found
        End Get
    End Property

    ''' <summary>
    ''' Sets the width of every column given one (pixels at about 7 per character, as the file's
    ''' 1/256-character units, capped at 255 characters).
    ''' </summary>
    Friend Sub WriteTo(target As ISheet)
        For Each pair In mItems
            If pair.Value.Width > 0 Then
                target.SetColumnWidth(pair.Key, Math.Min(255 * 256, CInt(Math.Round(pair.Value.Width / 7 * 256))))
            End If
        Next
    End Sub

End Class

''' <summary>
''' A worksheet column.
''' </summary>
Public Class Column

    Friend Sub New()
    End Sub

    ''' <summary>Width in pixels; 0 leaves the default width.</summary>
    Public Property Width As Integer

End Class
