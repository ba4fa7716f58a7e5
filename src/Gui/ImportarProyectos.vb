Namespace Gui
''' <summary>
''' Imports into one destination project the work sheets, warehouse exits and expenses of a .q3
''' file written by ExportarSqlite.proyectos. The catalogue rows the file carries (expense types,
''' headings, products, contacts, people in charge, service categories) are added where this
''' database lacks their id, so that the imported documents keep pointing at them. Everything goes
''' in one transaction.
''' </summary>
Public Class ImportarProyectos

    Private m_destino As Proyecto

    ''' <summary>
    ''' Catalogues first, then the documents, each parent before its lines.
    ''' </summary>
    Private Shared ReadOnly catalogos As String() = {"egresos", "rubros_proyectos", "productos", "contactos", "categorias_servicios", "encargados_servicios"}

    Public Sub New(ByVal destino As Proyecto)
        InitializeComponent()
        Me.Icon = My.Resources.q3
        actualizarDestino(destino)
    End Sub

    Public Sub actualizarDestino(ByVal destino As Proyecto)
        m_destino = destino
        lblDestino.Text = "Destino: " & destino.codigo_y_nombre
    End Sub

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim archivo As New OpenFileDialog
        archivo.Title = Application.ProductName
        archivo.Filter = "Archivos de proyectos (*.q3)|*.q3"
        archivo.RestoreDirectory = True
        If archivo.ShowDialog(Me) = DialogResult.OK Then
            leer(archivo.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Shows how many documents of each kind the file holds.
    ''' </summary>
    Public Sub leer(ByVal archivo As String)
        txtArchivo.Text = archivo
        lstContenido.Items.Clear()
        Using cn As New SQLiteConnection(String.Format("Data Source={0}", archivo))
            cn.Open()
            For Each t In {"hojas_trabajo", "salidas_bodega", "compras"}
                Dim cmd As New SQLiteCommand(String.Format("SELECT count(DISTINCT id) FROM {0}", t), cn)
                lstContenido.Items.Add(String.Format("{0}: {1}", t.Replace("_", " "), nz_integer(cmd.ExecuteScalar())))
            Next
        End Using
        btnImportar.Enabled = True
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If m_destino.cerrado Then
            MessageBox.Show("No se puede importar porque el proyecto está cerrado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim n As Integer = importar(txtArchivo.Text)
            MessageBox.Show(String.Format("{0} documentos importados al proyecto {1}.", n, m_destino.codigo_y_nombre), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btnImportar.Enabled = False
        Catch ex As System.Exception
            MessageBox.Show("No se pudo importar el archivo." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of documents (work sheets, warehouse exits, expenses) imported.
    ''' </summary>
    Private Function importar(ByVal archivo As String) As Integer
        Dim documentos As Integer = 0
        Using lite As New SQLiteConnection(String.Format("Data Source={0}", archivo))
            lite.Open()
            Using pg As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
                pg.Open()
                Using tr As NpgsqlTransaction = pg.BeginTransaction()
                    For Each t In catalogos
                        copiar(lite, pg, tr, t, Nothing, Nothing, True)
                    Next
                    Dim proyecto As New Dictionary(Of String, Object) From {{"proyecto", m_destino.id}}
                    documentos += copiar(lite, pg, tr, "hojas_trabajo", proyecto, Nothing, False).Count
                    Dim salidas = copiar(lite, pg, tr, "salidas_bodega", proyecto, Nothing, False)
                    copiar(lite, pg, tr, "lineas_salida_bodega", Nothing, New KeyValuePair(Of String, Dictionary(Of Object, Object))("salida_bodega", salidas), False)
                    Dim compras = copiar(lite, pg, tr, "compras", Nothing, Nothing, False)
                    copiar(lite, pg, tr, "lineas_gastos", proyecto, New KeyValuePair(Of String, Dictionary(Of Object, Object))("compra", compras), False)
                    documentos += salidas.Count + compras.Count
                    tr.Commit()
                End Using
            End Using
        End Using
        Return documentos
    End Function

    ''' <summary>
    ''' Copies the rows of one table of the file into the same table here, through the columns both
    ''' have. soloFaltantes keeps the file's id and skips the ids already here; otherwise the row
    ''' gets a new id. fijos overrides columns, and padre re-points a column to the new ids of the
    ''' parent rows. Returns the new id of each copied row by its id in the file.
    ''' </summary>
    Private Function copiar(lite As SQLiteConnection, pg As NpgsqlConnection, tr As NpgsqlTransaction, tabla As String,
                            fijos As Dictionary(Of String, Object), padre As KeyValuePair(Of String, Dictionary(Of Object, Object)),
                            soloFaltantes As Boolean) As Dictionary(Of Object, Object)
        Dim nuevos As New Dictionary(Of Object, Object)
        Dim tipos As New Dictionary(Of String, String)
        Dim cmdTipos As New NpgsqlCommand("SELECT column_name, udt_name FROM information_schema.columns WHERE table_schema = 'public' AND table_name = @t", pg, tr)
        cmdTipos.Parameters.AddWithValue("t", tabla)
        Using r = cmdTipos.ExecuteReader()
            While r.Read()
                tipos(r.GetString(0)) = r.GetString(1)
            End While
        End Using

        Dim filas As New List(Of Dictionary(Of String, Object))
        Using cmd As New SQLiteCommand(String.Format("SELECT * FROM {0}", tabla), lite)
            Using r As DbDataReader = cmd.ExecuteReader()
                While r.Read()
                    Dim fila As New Dictionary(Of String, Object)
                    For i As Integer = 0 To r.FieldCount - 1
                        If tipos.ContainsKey(r.GetName(i)) Then fila(r.GetName(i)) = r.GetValue(i)
                    Next
                    filas.Add(fila)
                End While
            End Using
        End Using

        For Each fila In filas
            Dim id As Object = fila("id")
            ' The export can repeat a row (a product found by two queries, a purchase with two
            ' expense lines): it is copied once.
            If nuevos.ContainsKey(id) Then Continue For
            If soloFaltantes Then
                Dim existe As New NpgsqlCommand(String.Format("SELECT count(*) FROM {0} WHERE id = @id", tabla), pg, tr)
                existe.Parameters.AddWithValue("id", Convert.ToInt32(id))
                If Convert.ToInt64(existe.ExecuteScalar()) > 0 Then
                    nuevos(id) = id
                    Continue For
                End If
            Else
                fila.Remove("id")
            End If
            If fijos IsNot Nothing Then
                For Each f In fijos
                    fila(f.Key) = f.Value
                Next
            End If
            If padre.Key IsNot Nothing Then
                ' A line whose parent was not copied is left out.
                If Not padre.Value.ContainsKey(fila(padre.Key)) Then Continue For
                fila(padre.Key) = padre.Value(fila(padre.Key))
            End If
            Dim columnas As New List(Of String)
            Dim valores As New List(Of String)
            Dim ins As New NpgsqlCommand("", pg, tr)
            For Each c In fila
                ins.Parameters.AddWithValue("p" & columnas.Count, If(IsDBNull(c.Value) OrElse c.Value Is Nothing, CObj(DBNull.Value), CObj(Convert.ToString(c.Value, Globalization.CultureInfo.InvariantCulture))))
                valores.Add(String.Format("CAST(@p{0} AS {1})", columnas.Count, tipos(c.Key)))
                columnas.Add(c.Key)
            Next
            ins.CommandText = String.Format("INSERT INTO {0} ({1}) VALUES ({2}) RETURNING id", tabla, String.Join(", ", columnas), String.Join(", ", valores))
            nuevos(id) = ins.ExecuteScalar()
        Next
        Return nuevos
    End Function

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
End Class
End Namespace
