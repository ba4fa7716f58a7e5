' STAND-IN for the ExcelDataReader 2.x API (namespace Excel) that ImportarXls uses; only 3.6.0 is
' served, with another API. This hands the reading on to ExcelDataReader 3.6.0 and builds the
' DataSet (one table per sheet) that 2.x's AsDataSet gave.

Namespace Excel
    Public Interface IExcelDataReader
        Inherits IDisposable
        Property IsFirstRowAsColumnNames As Boolean
        Function AsDataSet() As DataSet
        Sub Close()
    End Interface

    ''' <summary>A legacy .xls (BIFF) workbook.</summary>
    Public Class ExcelBinaryReader
        Implements IExcelDataReader
        Private ReadOnly lector As Global.ExcelDataReader.IExcelDataReader

        Friend Sub New(lector As Global.ExcelDataReader.IExcelDataReader)
            Me.lector = lector
        End Sub

        Public Property IsFirstRowAsColumnNames As Boolean Implements IExcelDataReader.IsFirstRowAsColumnNames

        ''' <summary>Each sheet as a table; with IsFirstRowAsColumnNames its first row names the columns.</summary>
        Public Function AsDataSet() As DataSet Implements IExcelDataReader.AsDataSet
            Dim datos As New DataSet
            Do
                Dim tabla As New DataTable(lector.Name)
                Dim primera = True
                While lector.Read()
                    If primera Then
                        For i = 0 To lector.FieldCount - 1
                            Dim nombre = If(IsFirstRowAsColumnNames, Convert.ToString(lector.GetValue(i)), "")
                            If String.IsNullOrEmpty(nombre) OrElse tabla.Columns.Contains(nombre) Then nombre = "Column" & i
                            tabla.Columns.Add(nombre, GetType(Object))
                        Next
                        primera = False
                        If IsFirstRowAsColumnNames Then Continue While
                    End If
                    Dim valores(tabla.Columns.Count - 1) As Object
                    For i = 0 To Math.Min(lector.FieldCount, tabla.Columns.Count) - 1
                        valores(i) = If(lector.GetValue(i), DBNull.Value)
                    Next
                    tabla.Rows.Add(valores)
                End While
                datos.Tables.Add(tabla)
            Loop While lector.NextResult()
            Return datos
        End Function

        Public Sub Close() Implements IExcelDataReader.Close
            lector.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            lector.Dispose()
        End Sub
    End Class

    Public Class ExcelReaderFactory
        Public Shared Function CreateBinaryReader(fileStream As Stream) As IExcelDataReader
            Return New ExcelBinaryReader(Global.ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(fileStream))
        End Function
    End Class
End Namespace
