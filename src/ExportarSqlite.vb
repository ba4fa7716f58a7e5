' Exports selected data from the PostgreSQL database into the SQLite file given at construction.
' ventas and proyectos turn the ids of the selected grid rows into an IN list and collect INSERT
' statements for each related table through generarInserts. They then create the target tables
' from a resource script and run all inserts in one SQLite transaction. catalogo hands a
' transaction-bound SQLite command to Producto.listaExportar, while perfilesImportacion has
' PostgreSQL produce both the table scripts and the data scripts. Each public method opens its own
' SQLite connection and closes it before returning.
Imports System.Data.SQLite
Imports NPOI.SS.Formula.Eval
Public Class ExportarSqlite
    Private m_archivo As String
    Public Sub New(archivo As String)
        m_archivo = archivo
    End Sub
    ''' <summary>
    ''' Runs sqlObtener on PostgreSQL and returns one INSERT into tabla per row, all concatenated,
    ''' using the reader's column names and fix to render each value. A query with no rows yields an
    ''' empty string. For columns id and total, each statement takes the form INSERT INTO ventas
    ''' (id,total) VALUES(&lt;id&gt;,&lt;total&gt;); and the trailing semicolon lets the statements
    ''' run as one script.
    ''' </summary>
    Private Function generarInserts(tabla As String, sqlObtener As String) As String
        Dim sql As String = ""
        Dim reader As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader(sqlObtener)
        While reader.Read
            Dim datos As String = ""
            Dim campos As String = ""
            For i As Integer = 0 To reader.FieldCount - 1
                campos &= reader.GetName(i) & ","
                datos &= fix(reader(i), True, False) & ","
            Next
            ' Drops the trailing comma the loop leaves on both lists.
            campos = campos.Remove(campos.Length - 1, 1)
            datos = datos.Remove(datos.Length - 1, 1)
            sql &= String.Format("INSERT INTO {0} ({1}) VALUES({2});", tabla, campos, datos)
        End While
        Return sql
    End Function

    Public Sub ventas(rows As DataGridViewSelectedRowCollection)
        Dim ids As String = "("
        For Each row As DataGridViewRow In rows
            ' Only the four TiposDocumento values checked here contribute an id, and other
            ' selected rows are ignored.
            Dim tipoDoc As TiposDocumento = row.Cells("tipo_doc").Value
            If tipoDoc = TiposDocumento.FacturaVenta Or tipoDoc = TiposDocumento.ReciboVenta Or
                    tipoDoc = TiposDocumento.FacturaElectronica Or tipoDoc = TiposDocumento.FYDUCA Then ids &= String.Format("{0},", row.Cells("id").Value.ToString)
        Next
        ' Removes the trailing comma, so ids 5 and 9 produce the list (5,9).
        ids = ids.Remove(ids.Length - 1, 1)
        ids &= ")"

        Dim sql As String = ""

        ' Sales come first, followed by their lines, their returns, the customers referenced by
        ' ventas.cliente and the products chosen by a resource query over the same ids.
        sql &= generarInserts("ventas", "SELECT * FROM ventas WHERE id IN " & ids)
        sql &= generarInserts("lineas_ventas", "SELECT * FROM lineas_ventas WHERE venta IN " & ids)
        sql &= generarInserts("devoluciones_ventas", "SELECT * FROM devoluciones_ventas WHERE venta IN " & ids)
        sql &= generarInserts("contactos", "SELECT * FROM contactos WHERE id IN (SELECT DISTINCT cliente FROM ventas WHERE id IN " & ids & ")")
        sql &= generarInserts("productos", String.Format(My.Resources.qry_productos_exportados, ids))


        Dim connectionSqlite = New SQLiteConnection(String.Format("Data Source={0}", m_archivo))
		Try
			connectionSqlite.Open()
			' Table creation and every insert share this transaction, so the file receives the
			' data only if Commit is reached.
			Dim transactionSqlite = connectionSqlite.BeginTransaction()
			'creando las tablas necesarias
			Dim commandSqlite = New SQLiteCommand(My.Resources.qry_crear_exportar_ventas, connectionSqlite, transactionSqlite)
			commandSqlite.ExecuteNonQuery
			'Generando las consultas de inserts
			commandSqlite.CommandText = sql.Replace("False", "0").Replace("True", "1")
			commandSqlite.ExecuteNonQuery
			transactionSqlite.Commit
		Finally
			connectionSqlite.Close
		End Try
    End Sub


    Public Sub catalogo(IdListaPrecios As Integer, bworker As ComponentModel.BackgroundWorker)
        Dim connectionSqlite = New SQLiteConnection("Data Source=" & m_archivo)
        connectionSqlite.Open()
        Dim trnSqlite As SQLiteTransaction = connectionSqlite.BeginTransaction
        Try
            Dim cmdSqlite = New SQLiteCommand(My.Resources.qry_crear_exportar_catalogo, connectionSqlite, trnSqlite)
            cmdSqlite.ExecuteNonQuery

            ' The command stays bound to this transaction, so whatever listaExportar executes
            ' through it is committed together, and bworker is passed through unchanged.
            Producto.listaExportar(IdListaPrecios, cmdSqlite, bworker)
            trnSqlite.Commit()
        Catch ex As SQLiteException
            trnSqlite.Rollback()
            Throw ex
        Finally
            connectionSqlite.Close
        End Try
    End Sub
    Public Sub proyectos(rows As DataGridViewSelectedRowCollection)
        Dim ids As String = "("
        For Each row As DataGridViewRow In rows
            ' Unlike ventas, every selected row contributes its id here.
            ids &= String.Format("{0},", row.Cells("id").Value.ToString)
        Next
        ids = ids.Remove(ids.Length - 1, 1)
        ids &= ")"

        Dim sql As String = ""
        ' Selects the expenses linked to the projects through compras and their lineas_gastos
        ' lines.
        sql &= generarInserts("egresos", String.Format("SELECT DISTINCT egresos.* FROM egresos JOIN (compras JOIN lineas_gastos ON compras.id=lineas_gastos.compra) ON compras.egreso=egresos.id WHERE lineas_gastos.proyecto IN {0}", ids))
        ' rubros_proyectos is copied whole, with no project filter.
        sql &= generarInserts("rubros_proyectos", String.Format("SELECT * FROM rubros_proyectos"))
        ' productos is filled by three queries: services of the categories on project worksheets,
        ' services of categories referenced by the ordinarias, dobles or extras columns of those
        ' worksheets' encargados, and products in the projects' warehouse exits.
        sql &= generarInserts("productos", String.Format("SELECT DISTINCT productos.* FROM hojas_trabajo JOIN (categorias_servicios c JOIN productos ON c.servicio=productos.id) ON hojas_trabajo.servicio=c.id WHERE hojas_trabajo.proyecto IN {0}", ids))
        sql &= generarInserts("productos", String.Format("SELECT DISTINCT p.* FROM productos p JOIN (categorias_servicios c " &
        "LEFT JOIN (encargados_servicios e1 JOIN hojas_trabajo h1 ON e1.id=h1.encargado AND h1.proyecto IN {0}) ON c.id=e1.ordinarias " &
        "LEFT JOIN (encargados_servicios e2 JOIN hojas_trabajo h2 ON e2.id=h2.encargado AND h2.proyecto IN {0}) ON c.id=e2.dobles " &
        "LEFT JOIN (encargados_servicios e3 JOIN hojas_trabajo h3 ON e3.id=h3.encargado AND h3.proyecto IN {0}) ON c.id=e3.extras) " &
        " ON p.id=c.servicio WHERE COALESCE(e1.id, e2.id, e3.id) IS NOT NULL", ids))
        sql &= generarInserts("contactos", String.Format("SELECT contactos.* FROM contactos JOIN (SELECT DISTINCT e.contacto FROM hojas_trabajo JOIN encargados_servicios e ON hojas_trabajo.encargado=e.id WHERE hojas_trabajo.proyecto IN {0}) AS enc ON contactos.id=enc.contacto", ids))
        sql &= generarInserts("encargados_servicios", String.Format("SELECT DISTINCT e.* FROM hojas_trabajo JOIN encargados_servicios e ON hojas_trabajo.encargado=e.id WHERE hojas_trabajo.proyecto IN {0}", ids))
        ' A category is kept when a project worksheet uses it directly or when one of the
        ' worksheets' encargados references it through ordinarias, dobles or extras. The LEFT
        ' JOINs leave unmatched ids null, so COALESCE detects any match.
        sql &= generarInserts("categorias_servicios", String.Format("SELECT DISTINCT c.* FROM categorias_servicios c " &
        "LEFT JOIN hojas_trabajo h ON h.servicio = c.id " &
        "LEFT JOIN (encargados_servicios e1 JOIN hojas_trabajo h1 ON e1.id=h1.encargado AND h1.proyecto IN {0}) ON c.id=e1.ordinarias " &
        "LEFT JOIN (encargados_servicios e2 JOIN hojas_trabajo h2 ON e2.id=h2.encargado AND h2.proyecto IN {0}) ON c.id=e2.dobles " &
        "LEFT JOIN (encargados_servicios e3 JOIN hojas_trabajo h3 ON e3.id=h3.encargado AND h3.proyecto IN {0}) ON c.id=e3.extras " &
        "WHERE coalesce(e1.id, e2.id, e3.id) Is NOT NULL OR h.proyecto IN {0}", ids))
        sql &= generarInserts("hojas_trabajo", String.Format("SELECT * FROM hojas_trabajo WHERE proyecto IN {0}", ids))
        sql &= generarInserts("productos", String.Format("SELECT DISTINCT productos.* FROM productos JOIN (lineas_salida_bodega l JOIN salidas_bodega s ON l.salida_bodega=s.id) ON productos.id=l.producto WHERE s.proyecto IN {0}", ids))
        sql &= generarInserts("salidas_bodega", String.Format("SELECT * FROM salidas_bodega WHERE proyecto IN {0}", ids))
        sql &= generarInserts("lineas_salida_bodega", String.Format("SELECT l.* FROM lineas_salida_bodega l JOIN salidas_bodega s ON l.salida_bodega=s.id WHERE s.proyecto IN {0}", ids))
        sql &= generarInserts("compras", String.Format("SELECT compras.* FROM compras JOIN lineas_gastos ON compras.id=lineas_gastos.compra WHERE lineas_gastos.proyecto IN {0}", ids))
        sql &= generarInserts("lineas_gastos", String.Format("SELECT * FROM lineas_gastos WHERE proyecto IN {0}", ids))

        Dim connectionSqlite = New SQLiteConnection(String.Format("Data Source={0}", m_archivo))
        Try
            connectionSqlite.Open()
            Dim transactionSqlite = connectionSqlite.BeginTransaction()
            'creando las tablas necesarias
            Dim commandSqlite = New SQLiteCommand(My.Resources.qry_crear_exportar_proyectos, connectionSqlite, transactionSqlite)
            commandSqlite.ExecuteNonQuery
            'Generando las consultas de inserts
            commandSqlite.CommandText = sql.Replace("False", "0").Replace("True", "1")
            commandSqlite.ExecuteNonQuery
            transactionSqlite.Commit
        Finally
            connectionSqlite.Close
        End Try
    End Sub

    Public Sub perfilesImportacion(idPerfiles As List(Of Integer))
        Dim connectionSqlite = New SQLiteConnection("Data Source=" & m_archivo)
        connectionSqlite.Open()
        Dim trnSqlite As SQLiteTransaction = connectionSqlite.BeginTransaction
        Try
            Dim cmdSqlite = New SQLiteCommand
            cmdSqlite.Connection = connectionSqlite
            cmdSqlite.Transaction = trnSqlite

            ' Each resource query is formatted with schema importar and a table name and run on
            ' PostgreSQL. Its scalar text is then executed on SQLite, so all three tables exist
            ' before any data is written.
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_estructura, "importar", "perfiles")))
            cmdSqlite.ExecuteNonQuery()
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_estructura, "importar", "perfiles_columnas")))
            cmdSqlite.ExecuteNonQuery()
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_estructura, "importar", "perfiles_acciones")))
            cmdSqlite.ExecuteNonQuery()

            ' The data scripts are produced the same way, filtering perfiles by id and the two
            ' child tables by perfil against the list build_criterio builds from idPerfiles.
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_datos, "importar", "perfiles", "id", build_criterio("(", idPerfiles, ")"))))
            cmdSqlite.ExecuteNonQuery()
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_datos, "importar", "perfiles_acciones", "perfil", build_criterio("(", idPerfiles, ")"))))
            cmdSqlite.ExecuteNonQuery()
            cmdSqlite.CommandText = nz_string(Dal.Pg.Query.scalar(String.Format(My.Resources.exportar_sqlite_datos, "importar", "perfiles_columnas", "perfil", build_criterio("(", idPerfiles, ")"))))
            cmdSqlite.ExecuteNonQuery()

            trnSqlite.Commit()
        Catch ex As SQLiteException
            trnSqlite.Rollback()
            Throw ex
        Finally
            connectionSqlite.Close
        End Try
    End Sub
End Class
