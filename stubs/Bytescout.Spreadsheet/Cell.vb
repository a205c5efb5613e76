' Stand-in for the outside spreadsheet library Bytescout.Spreadsheet: the Cell, with only the
' members DORRINIX calls. It converts its value from and to an NPOI file cell.

Imports System.Globalization
Imports NPOI.SS.UserModel

''' <summary>
''' One cell of a worksheet. Reading a blank cell never fails: ValueAsString gives "" and
''' ValueAsDouble gives 0.
''' </summary>
Public Class Cell

    ' Format that makes a date written without NumberFormatString show as a date.
    Private Const DefaultDateFormat As String = "m/d/yyyy h:mm"

    Private ReadOnly mSheet As Worksheet
    Private ReadOnly mRow As Integer
    Private ReadOnly mColumn As Integer
    Private mValue As Object
    ' Text a loaded date or error cell showed in its file; Nothing otherwise.
    Private mText As String
    Private mFormat As String

    Friend Sub New(sheet As Worksheet, row As Integer, column As Integer)
        mSheet = sheet
        mRow = row
        mColumn = column
    End Sub

    ''' <summary>
    ''' The stored value: text, a number, a Boolean or a date. DBNull is stored as blank.
    ''' </summary>
    Public Property Value As Object
        Get
            Return mValue
        End Get
        Set(value As Object)
            mValue = If(TypeOf value Is DBNull, Nothing, value)
            mText = Nothing
            mSheet.Store(mRow, mColumn, Me)
        End Set
    End Property

    ''' <summary>
    ''' Stores a date cell (shown with DefaultDateFormat unless NumberFormatString is set).
    ''' </summary>
    Public WriteOnly Property ValueAsDateTime As DateTime
        Set(value As DateTime)
            Me.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Excel number format code for the cell, e.g. "MM/dd/yy HH:mm". May be set after the value.
    ''' </summary>
    Public Property NumberFormatString As String
        Get
            Return mFormat
        End Get
        Set(value As String)
            mFormat = value
            mSheet.Store(mRow, mColumn, Me)
        End Set
    End Property

    ''' <summary>
    ''' The value as text: "" for a blank, a loaded date or error as its file showed it, a number in
    ''' up to 15 significant digits, a Boolean as TRUE or FALSE.
    ''' </summary>
    Public ReadOnly Property ValueAsString As String
        Get
            If mText IsNot Nothing Then Return mText
            Select Case Convert.GetTypeCode(mValue)
                Case TypeCode.Empty
                    Return ""
                Case TypeCode.Double
                    Return CDbl(mValue).ToString("G15", CultureInfo.CurrentCulture)
                Case TypeCode.Boolean
                    Return If(CBool(mValue), "TRUE", "FALSE")
                Case Else
                    Return Convert.ToString(mValue, CultureInfo.CurrentCulture)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value as a number: 0 for a blank or for text that is not a number (never throws), a
    ''' date as its OLE Automation date, a Boolean as 1 or 0.
    ''' </summary>
    Public ReadOnly Property ValueAsDouble As Double
        Get
            Select Case Convert.GetTypeCode(mValue)
                Case TypeCode.SByte To TypeCode.Decimal
                    Return Convert.ToDouble(mValue, CultureInfo.InvariantCulture)
                Case TypeCode.DateTime
                    Return CDate(mValue).ToOADate()
                Case TypeCode.Boolean
                    Return If(CBool(mValue), 1, 0)
                Case TypeCode.String
                    Dim number As Double
                    Dim styles = NumberStyles.Float Or NumberStyles.AllowThousands
                    If Not Double.TryParse(CStr(mValue), styles, CultureInfo.CurrentCulture, number) Then
                        Double.TryParse(CStr(mValue), styles, CultureInfo.InvariantCulture, number)
                    End If
                    Return number
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Takes the value of a file cell (a formula gives its cached result); a blank leaves this cell
    ''' out of the sheet.
    ''' </summary>
    Friend Sub ReadFrom(source As ICell, formatter As DataFormatter)
        Dim kind = source.CellType
        If kind = CellType.Formula Then kind = source.CachedFormulaResultType
        Select Case kind
            Case CellType.Numeric
                If DateUtil.IsCellDateFormatted(source) Then
                    mValue = DateTime.FromOADate(source.NumericCellValue)
                    mText = formatter.FormatRawCellContents(source.NumericCellValue, source.CellStyle.DataFormat,
                                                            source.CellStyle.GetDataFormatString())
                Else
                    mValue = source.NumericCellValue
                End If
            Case CellType.String
                mValue = source.StringCellValue
            Case CellType.Boolean
                mValue = source.BooleanCellValue
            Case CellType.Error
                mValue = FormulaError.ForInt(source.ErrorCellValue).String
            Case Else
                Return
        End Select
        mSheet.Store(mRow, mColumn, Me)
    End Sub

    ''' <summary>
    ''' Writes the value and number format into a new file cell. Styles are shared per format code.
    ''' </summary>
    Friend Sub WriteTo(target As ICell, styles As Dictionary(Of String, ICellStyle))
        Select Case Convert.GetTypeCode(mValue)
            Case TypeCode.Empty
            Case TypeCode.String
                target.SetCellValue(CStr(mValue))
            Case TypeCode.Boolean
                target.SetCellValue(CBool(mValue))
            Case TypeCode.DateTime
                target.SetCellValue(CDate(mValue))
            Case TypeCode.SByte To TypeCode.Decimal
                target.SetCellValue(Convert.ToDouble(mValue, CultureInfo.InvariantCulture))
            Case Else
                target.SetCellValue(Convert.ToString(mValue, CultureInfo.CurrentCulture))
        End Select
        Dim format = mFormat
        If format Is Nothing AndAlso TypeOf mValue Is DateTime Then format = DefaultDateFormat
        If format Is Nothing Then Return
        Dim style As ICellStyle = Nothing
        If Not styles.TryGetValue(format, style) Then
            Dim book = target.Sheet.Workbook
            style = book.CreateCellStyle()
            style.DataFormat = book.CreateDataFormat().GetFormat(format)
            styles.Add(format, style)
        End If
        target.CellStyle = style
    End Sub

End Class
