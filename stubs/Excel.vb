' Stand-in for Excel (Microsoft.Office.Interop.Excel), a host program that can't run here. A
' workbook is its first sheet's cells as text: .xls/.xlsx are read through NPOI, .csv as comma
' separated text; SaveAs writes a CSV (xlCSVWindows) or a real .xls (xlExcel5/xlExcel8) through NPOI.
Imports Microsoft.VisualBasic.FileIO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlCSVWindows = 23
        xlExcel5 = 39
        xlExcel8 = 56
    End Enum

    Public Class Application
        Public Property DisplayAlerts As Boolean = True
        Public Property ShowStartupDialog As Boolean
        Public Property ShowWindowsInTaskbar As Boolean
        Public Property ScreenUpdating As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing,
                             Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing,
                             Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing,
                             Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            Dim rows As New List(Of String())
            If Path.GetExtension(Filename).ToLower() = ".csv" Then
                Using parser As New TextFieldParser(Filename)
                    parser.SetDelimiters(",")
                    parser.HasFieldsEnclosedInQuotes = True
                    While Not parser.EndOfData
                        rows.Add(parser.ReadFields())
                    End While
                End Using
            Else
                Using stream As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                    Dim sheet As ISheet = WorkbookFactory.Create(stream).GetSheetAt(0)
                    Dim formatter As New DataFormatter
                    For r As Integer = 0 To sheet.LastRowNum
                        Dim sheetRow As IRow = sheet.GetRow(r)
                        Dim cells As New List(Of String)
                        If sheetRow IsNot Nothing Then
                            For c As Integer = 0 To sheetRow.LastCellNum - 1
                                cells.Add(formatter.FormatCellValue(sheetRow.GetCell(c)))
                            Next
                        End If
                        rows.Add(cells.ToArray())
                    Next
                End Using
            End If
            Return New Workbook(New Worksheet(rows))
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As Sheets

        Friend Sub New(sheet As Worksheet)
            Worksheets = New Sheets(sheet)
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written, unlike Excel's Workbook.Close, which
        ''' saves the workbook when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            m_sheet = sheet
        End Sub

        ''' <summary>Only the first sheet is kept.</summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                ' Any index, name or number, gives the first sheet, unlike Excel, where
                ' Worksheets(2) is the second sheet and a missing one raises an error.
                Return m_sheet
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly m_rows As List(Of String())

        Friend Sub New(rows As List(Of String()))
            m_rows = rows
        End Sub

        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(m_rows.Count, m_rows.Select(Function(r) r.Length).DefaultIfEmpty(0).Max(), "")
            End Get
        End Property

        ''' <summary>The cell's text; 1-based like Excel's, "" outside the data.</summary>
        Public ReadOnly Property Cells(row As Integer, column As Integer) As Range
            Get
                Dim text As String = ""
                If row >= 1 AndAlso row <= m_rows.Count AndAlso column >= 1 AndAlso column <= m_rows(row - 1).Length Then text = m_rows(row - 1)(column - 1)
                Return New Range(1, 1, text)
            End Get
        End Property

        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
            If CType(FileFormat, XlFileFormat) = XlFileFormat.xlCSVWindows Then
                File.WriteAllLines(Filename, m_rows.Select(Function(r) String.Join(",", r.Select(AddressOf CsvField))))
            Else
                ' Every format other than CSV, including xlExcel5 and a missing FileFormat, is
                ' written as one HSSF .xls sheet, while Excel writes xlExcel5 in the older Excel 5
                ' format.
                Dim book As New HSSFWorkbook
                Dim sheet As ISheet = book.CreateSheet("Sheet1")
                For r As Integer = 0 To m_rows.Count - 1
                    Dim sheetRow As IRow = sheet.CreateRow(r)
                    For c As Integer = 0 To m_rows(r).Length - 1
                        sheetRow.CreateCell(c).SetCellValue(m_rows(r)(c))
                    Next
                Next
                Using stream As New FileStream(Filename, FileMode.Create)
                    book.Write(stream)
                End Using
            End If
        End Sub

        Private Shared Function CsvField(value As String) As String
            If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return value
            Return """" & value.Replace("""", """""") & """"
        End Function
    End Class

    Public Class Range
        Private ReadOnly m_rowCount As Integer
        Private ReadOnly m_columnCount As Integer

        Friend Sub New(rowCount As Integer, columnCount As Integer, text As String)
            m_rowCount = rowCount
            m_columnCount = columnCount
            Me.Text = text
        End Sub

        Public ReadOnly Property Text As String

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(m_rowCount, 1, "")
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(m_columnCount, 1, "")
            End Get
        End Property

        ''' <summary>Rows.Count is the row count, Columns.Count the column count.</summary>
        Public ReadOnly Property Count As Integer
            Get
                ' Gives the row count for any range, so UsedRange.Count is its number of rows,
                ' where Excel counts every cell in the range.
                Return m_rowCount
            End Get
        End Property
    End Class

End Namespace
