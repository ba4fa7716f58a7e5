Imports OfficeOpenXml
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.IO

Public Class ExportarExcel
    Private archivo As String
    Private dt As DataTable
    Private column_headers As Boolean

    ''' <summary>
    ''' The table is kept by reference, so rows changed after construction but before export are
    ''' what get written.
    ''' </summary>
    Public Sub New(archivo As String, ByRef datos As DataTable, headers As Boolean)
        Me.archivo = archivo
        Me.column_headers = headers

        dt = datos
    End Sub

    Public Sub exportarXlsx()
        Using package As New ExcelPackage()
        Dim wb As ExcelWorkbook
        Dim ws As ExcelWorksheet
        Dim column_index As Integer
        Dim row_index As Integer

        wb = package.Workbook
        ' Uses the 1900 date system so stored dates keep their usual serial values.
        wb.Date1904 = False

        ws = wb.Worksheets.Add(dt.TableName)

        ' EPPlus cells are 1-based, so the headers start at column 1 of row 1.
        column_index = 1
        If column_headers Then
            For Each column As DataColumn In dt.Columns
                ws.Cells(1, column_index).Value = column.ColumnName
                column_index += 1
            Next
        End If

        row_index = 1
        For Each row As DataRow In dt.Rows
            Dim formato As String
            For Each column As DataColumn In dt.Columns
                formato = ""
                Dim valor = row(dt.Columns.IndexOf(column))
                ' The format is picked by the column's type name, and any other type keeps an
                ' empty format string.
                Select Case (column.DataType.ToString)
                    Case "System.DateTime", "System.Date"
                        formato = "dd/MM/yyyy"
                    Case "System.Decimal"
                        ' Positives and negatives both show two decimals with thousands
                        ' separators, and negatives appear in parentheses: -1234.5 shows as
                        ' (1,234.50) and zero as 0.00.
                        formato = "#,##0.00;(#,##0.00);0.00"
                    Case "System.Int32"
                        formato = "###,###,##0;-###,###,##0"
                End Select
                ' A null value leaves the cell untouched, so it stays empty.
                If Not IsDBNull(valor) Then
                    If column_headers Then
                        ' Example: with headers, table row 0, column 2 lands in sheet row 2,
                        ' column 3, just below the header row.
                        ws.Cells(dt.Rows.IndexOf(row) + 2, dt.Columns.IndexOf(column) + 1).Value = valor
                        ws.Cells(dt.Rows.IndexOf(row) + 2, dt.Columns.IndexOf(column) + 1).Style.Numberformat.Format = formato
                    Else
                        ws.Cells(dt.Rows.IndexOf(row) + 1, dt.Columns.IndexOf(column) + 1).Value = valor
                        ws.Cells(dt.Rows.IndexOf(row) + 1, dt.Columns.IndexOf(column) + 1).Style.Numberformat.Format = formato
                    End If
                End If
            Next
            row_index += 1
        Next

        ' Save writes the package to this path.
        package.File = New FileInfo(archivo)
        package.Save()
        End Using
    End Sub

    Public Sub exportarXls()
        Dim wb As HSSFWorkbook
        Dim ws As ISheet
        Dim column_index As Integer
        Dim row_index As Integer
        Dim xlRow As IRow

        Dim fecha As ICellStyle
        Dim decimales As ICellStyle
        Dim enteros As ICellStyle

        wb = New HSSFWorkbook
        ws = wb.CreateSheet(dt.TableName)

        ' NPOI indexes rows and cells from 0, unlike the EPPlus method above.
        column_index = 0
        If column_headers Then
            xlRow = ws.CreateRow(0)
            For Each column As DataColumn In dt.Columns
                xlRow.CreateCell(column_index).SetCellValue(column.ColumnName)
                column_index += 1
            Next
        End If

        row_index = 0

        ' Each style is created once and shared by every cell of its type rather than made per
        ' cell.
        fecha = wb.CreateCellStyle
        fecha.DataFormat = wb.CreateDataFormat.GetFormat("dd/MM/yyyy")

        decimales = wb.CreateCellStyle
        decimales.DataFormat = wb.CreateDataFormat.GetFormat("#,##0.00;(#,##0.00);0.00")

        enteros = wb.CreateCellStyle
        enteros.DataFormat = wb.CreateDataFormat.GetFormat("###,###,##0;-###,###,##0")

        For Each row As DataRow In dt.Rows
            Dim data_row As IRow
            If column_headers Then
                ' Example: with headers, table row 0 becomes sheet row 1, since row 0 holds the
                ' column names.
                data_row = ws.CreateRow(dt.Rows.IndexOf(row) + 1)
            Else
                data_row = ws.CreateRow(dt.Rows.IndexOf(row))
            End If

            For Each column As DataColumn In dt.Columns
                Dim xlColumn As ICell
                xlColumn = data_row.CreateCell(dt.Columns.IndexOf(column))

                Dim valor = row(dt.Columns.IndexOf(column))
                ' A null still gets a cell, which is explicitly set to blank.
                If IsDBNull(valor) Then
                    xlColumn.SetCellType(CellType.Blank)
                Else
                    Select Case (column.DataType.ToString)
                        Case "System.DateTime", "System.Date"
                            xlColumn.SetCellValue(nz_date(valor))
                            xlColumn.CellStyle = fecha
                        Case "System.Decimal"
                            xlColumn.SetCellValue(nz_decimal(valor))
                            xlColumn.CellStyle = decimales
                        Case "System.Int32"
                            xlColumn.SetCellValue(nz_integer(valor))
                            xlColumn.CellStyle = enteros
                        ' Any other column type is written through nz_string and gets no style.
                        Case Else
                            xlColumn.SetCellValue(nz_string(valor))
                    End Select
                End If
            Next
            row_index += 1
        Next

        ' FileMode.Create overwrites any existing file at the path.
        Using file As New FileStream(archivo, FileMode.Create)
            wb.Write(file)
            file.Close()
        End Using
    End Sub
End Class
