' Reads one worksheet of an .xls workbook into a DataTable through the Jet OLE DB provider, with
' the sheet given as a bracketed table name like the default first sheet.
Imports System.Data.OleDb

Public Class ImportarExcel
    Private conn_string As String
    Private hoja As String

    Public Sub New(archivo As String, Optional hoja As String = "[Sheet1$]")
        ' HDR=NO makes the first sheet row data rather than column names.
        conn_string = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                    "Data Source=""{0}"";" & _
                                    "Extended Properties=""Excel 8.0;HDR=NO;""", archivo)
        Me.hoja = hoja
    End Sub

    Public Function importar() As DataTable
        Dim conn As OleDbConnection
        Dim comm As OleDbCommand
        Dim dt As DataTable

        conn = New OleDbConnection(conn_string)
        comm = New OleDbCommand("SELECT * FROM " & Me.hoja, conn)
        dt = New DataTable

        Try
            conn.Open()
            ' Load reads every row before the Finally closes the connection.
            dt.Load(comm.ExecuteReader())
        Finally
            conn.Close()
        End Try

        importar = dt
    End Function
End Class
