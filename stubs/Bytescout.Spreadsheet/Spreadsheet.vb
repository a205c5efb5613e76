' Stand-in for the outside spreadsheet library Bytescout.Spreadsheet: the Spreadsheet object, its
' Workbook and the Worksheets collection, with only the members DORRINIX calls. Files are read and
' written through NPOI; between LoadFromFile and SaveAs the sheets live in memory.

Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>
''' A spreadsheet document. A new one has an empty workbook (no worksheets).
''' </summary>
Public Class Spreadsheet

    Private mWorkbook As New Workbook()

    ''' <summary>Licence name; only stored.</summary>
    Public Property RegistrationName As String

    ''' <summary>Licence key; only stored.</summary>
    Public Property RegistrationKey As String

    Public ReadOnly Property Workbook As Workbook
        Get
            Return mWorkbook
        End Get
    End Property

    ''' <summary>
    ''' Reads an .xls or .xlsx file; the format is taken from the content, not the name. Throws when
    ''' the file cannot be read, and then keeps the sheets it had.
    ''' </summary>
    Public Sub LoadFromFile(fileName As String)
        Dim loaded As New Workbook()
        Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim source As IWorkbook = WorkbookFactory.Create(stream)
            Try
                Dim formatter As New DataFormatter(CultureInfo.CurrentCulture)
                For i = 0 To source.NumberOfSheets - 1
                    Dim sheet = source.GetSheetAt(i)
                    loaded.Worksheets.Add(sheet.SheetName).ReadFrom(sheet, formatter)
                Next
            Finally
                source.Close()
            End Try
        End Using
        mWorkbook = loaded
    End Sub

    ''' <summary>
    ''' Writes the workbook as .xls when the name ends in ".xls", otherwise as .xlsx. An existing
    ''' file is overwritten.
    ''' </summary>
    Public Sub SaveAs(fileName As String)
        Dim target As IWorkbook
        If String.Equals(Path.GetExtension(fileName), ".xls", StringComparison.OrdinalIgnoreCase) Then
            target = New HSSFWorkbook()
        Else
            target = New XSSFWorkbook()
        End If
        Try
            ' One style per number format, shared by every cell that uses it: .xls allows only
            ' about 4000 styles in a workbook.
            Dim styles As New Dictionary(Of String, ICellStyle)
            For i = 0 To mWorkbook.Worksheets.Count - 1
                Dim sheet = mWorkbook.Worksheets(i)
                sheet.WriteTo(target.CreateSheet(sheet.Name), styles)
            Next
            Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                target.Write(stream)
            End Using
        Finally
            target.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Releases the document; Workbook is Nothing afterwards.
    ''' </summary>
    Public Sub Close()
        mWorkbook = Nothing
    End Sub

End Class

''' <summary>
''' The worksheets of a spreadsheet.
''' </summary>
Public Class Workbook

    Public ReadOnly Property Worksheets As New Worksheets()

    Friend Sub New()
    End Sub

End Class

''' <summary>
''' The worksheets of a workbook, 0-based, in file order.
''' </summary>
Public Class Worksheets

    Private ReadOnly mItems As New List(Of Worksheet)

    Friend Sub New()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return mItems.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Worksheet
        Get
            Return mItems(index)
        End Get
    End Property

    ''' <summary>
    ''' Appends an empty worksheet with the given name.
    ''' </summary>
    Public Function Add(name As String) As Worksheet
        Dim sheet As New Worksheet(name)
        mItems.Add(sheet)
        Return sheet
    End Function

End Class
