' Writes a DataTable as delimited text, one line per row, with an optional first line of column
' names; the separator defaults to a tab. Two helpers build each line by appending every value
' followed by the separator and then trimming the trailing separator.
Imports System.IO

Public Class ExportarTexto
    Private archivo As String
    Private separador As String
    Private dt As DataTable
    Private column_headers As Boolean

    Public Sub New(archivo As String, ByRef datos As DataTable, headers As Boolean, Optional separador As String = vbTab)
        Me.archivo = archivo
        Me.separador = separador
        Me.column_headers = headers

        dt = datos
    End Sub

    Public Sub exportar()
        Dim strWriter As StreamWriter = Nothing

        Try
            strWriter = New StreamWriter(archivo)
            If column_headers Then
                strWriter.WriteLine(lista_columnas())
            End If
            For Each row As DataRow In dt.Rows
                strWriter.WriteLine(lista_valores(row))
            Next
        Finally
            ' Closing in Finally releases the file even when writing fails partway through.
            If strWriter IsNot Nothing Then strWriter.Close()
        End Try
    End Sub

    Private Function lista_columnas() As String
        ' With no columns there is nothing to trim, and the Remove below would otherwise get a
        ' negative start.
        If dt.Columns.Count = 0 Then
            lista_columnas = ""
        Else
            Dim lista As String
            lista = ""
            For Each column As DataColumn In dt.Columns
                lista &= column.ColumnName & separador
            Next
            ' Example: columns A and B with a tab separator build "A<tab>B<tab>", and removing the
            ' last tab leaves "A<tab>B".
            lista_columnas = lista.Remove(lista.Length - separador.Length, separador.Length)
        End If
    End Function

    Private Function lista_valores(row As DataRow) As String
        If dt.Columns.Count = 0 Then
            lista_valores = ""
        Else
            Dim lista As String
            lista = ""
            For Each valor In row.ItemArray
                lista &= nz_string(valor) + separador
            Next
            lista_valores = lista.Remove(lista.Length - separador.Length, separador.Length)
        End If
    End Function
End Class
