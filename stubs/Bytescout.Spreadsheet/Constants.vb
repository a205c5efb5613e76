' Stand-in for the Constants namespace of the outside spreadsheet library Bytescout.Spreadsheet.
' DORRINIX imports Bytescout.Spreadsheet.Constants but uses none of its members, so the namespace
' only has to exist; this one enum gives it a member.

Namespace Constants

    ''' <summary>
    ''' File formats the stand-in reads and writes.
    ''' </summary>
    Public Enum SpreadsheetFormat
        Xls
        Xlsx
    End Enum

End Namespace
