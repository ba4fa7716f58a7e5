Namespace Gui
Public Class ImportarExcelLineas
    ''' <summary>
    ''' Holds the parsed spreadsheet and the column mapping; it is Nothing until a file is read
    ''' successfully and is reset to Nothing when reading fails, so every handler that uses it runs
    ''' only after leerArchivo.
    ''' </summary>
    Private m_importar As ImportarXls
    Private m_compra As Compra
    ''' <summary>
    ''' These shared names are the keys given to each ColumnaXls in leerArchivo and later passed to
    ''' getColumna and valor, so a name must stay identical in both places for the lookup to find
    ''' its column.
    ''' </summary>
    Private Structure Columnas
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
        Public Shared monto As String = "monto"
        Public Shared bodega As String = "bodega"
    End Structure

    Public Sub New(compra As Compra)
        InitializeComponent()
        Me.Icon = My.Resources.clientes
        m_compra = compra
    End Sub

    ''' <summary>
    ''' Gives all four combos the same column list from the current file, so this must run again
    ''' after every read of the file.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim controles As New List(Of ComboBox)()
        controles.Add(Me.cbbOpcionCantidad)
        controles.Add(Me.cbbOpcionCodigo)
        controles.Add(Me.cbbOpcionSubtotal)
        controles.Add(Me.cbbOpcionBodega)
        For Each cb As ComboBox In controles
            cb.DataSource = m_importar.nombresColumnas()
            cb.DisplayMember = "Key"
            cb.ValueMember = "Value"
        Next
    End Sub

    Private Sub leerArchivo()
        Dim columnasimportar As New List(Of ColumnaXls)
        ' Each column starts with index -1; btnImportar or btnRepetir later sets the real index
        ' from the combo selection.
        columnasimportar.Add(New ColumnaXls(Columnas.producto, True, -1))
        columnasimportar.Add(New ColumnaXls(Columnas.cantidad, True, -1))
        columnasimportar.Add(New ColumnaXls(Columnas.monto, True, -1))
        columnasimportar.Add(New ColumnaXls(Columnas.bodega, False, -1))
        Try
            ' The path in the text box and the header checkbox are read at construction time, so
            ' changing either one means rebuilding the importer.
            m_importar = New ImportarXls(txtArchivo.Text, Not chkTitulos.Checked, columnasimportar, "-importar-excel-lineas-compras")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            ' Clearing the path stops chkTitulos and btnReleer from retrying the same file,
            ' because both of them read only a non-empty path.
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        lblDetectado.Text = m_importar.detectado()
        cargar_opciones()
    End Sub

    Public Event Actualizado()
    Public Event Cerrado()

    ''' <summary>
    ''' Rows are loaded into a session temp table and checked in SQL for unknown codes, consignment
    ''' products and quantities of zero or less. Only when all three checks pass does the stored
    ''' query run and the transaction commit. Any failed check rolls back, which also discards the
    ''' temp table, and throws ImportarXlsException for the caller to show.
    ''' </summary>
    Public Sub crearLineasCompras()
        Dim constr As String = Dal.Pg.ConnString.ConString
        Dim con As New Npgsql.NpgsqlConnection(constr)
        Dim trans As Npgsql.NpgsqlTransaction
        Dim cmd As Npgsql.NpgsqlCommand

        con.Open()
        Try
        trans = con.BeginTransaction
        cmd = con.CreateCommand
        cmd.Transaction = trans

        ' The temp table belongs only to this connection, and because it is created inside the
        ' transaction, a rollback removes it again.
        cmd.CommandText = "CREATE TEMP TABLE tlineas(codigo text, cantidad numeric, subtotal numeric, bodega text, fila integer)"

        cmd.ExecuteNonQuery()

        ' Reported row numbers follow the spreadsheet rows. When titulosPrimeraFila is set, the
        ' first data row is row 2.
        Dim fila As Integer = 1  ' ignorar titulos
        If m_importar.titulosPrimeraFila = True Then
            fila = 2
        End If

        For Each x As DataRow In m_importar.filas
            Try
                ' no es costo, el importador posteriormente lo calcula dependiendo de si los productos es de precios incluidos con iva o no.
                cmd.CommandText = "INSERT INTO tlineas(codigo,cantidad,subtotal,bodega,fila) VALUES(@codigo, @cantidad, @subtotal, @bodega, @fila)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("codigo", nz_string(m_importar.valor(Columnas.producto, x)))
                cmd.Parameters.AddWithValue("cantidad", nz_decimal(m_importar.valor(Columnas.cantidad, x)))
                cmd.Parameters.AddWithValue("subtotal", nz_decimal(m_importar.valor(Columnas.monto, x)))
                cmd.Parameters.AddWithValue("bodega", nz_string(m_importar.valor(Columnas.bodega, x)))
                cmd.Parameters.AddWithValue("fila", fila)
                cmd.ExecuteNonQuery()
                ' The counter moves forward only after a successful insert, so the error message
                ' below names the row that failed.
                fila = fila + 1
            Catch ex As InvalidCastException
                trans.Rollback()
                con.Close()
                Throw New ImportarXlsException(String.Format("Error en la fila {0}, cantidad y precios deben ser números válidos.", fila))
            End Try
        Next
        cmd.Parameters.Clear()
        ' quitar espacios en codigo
        cmd.CommandText = "UPDATE tlineas SET codigo=trim(codigo)"
        cmd.ExecuteNonQuery()

        ' verificar que todos los codigos existan en productos
        cmd.CommandText = "SELECT tlineas.fila, tlineas.codigo FROM tlineas LEFT JOIN productos ON tlineas.codigo=productos.codigo WHERE productos.id IS NULL ORDER BY fila"
        Dim r As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
        If r.HasRows Then ' si hay codigos que no existen
            Dim i As Integer = 0
            Dim primeros As String = ""
            Dim fallos As String
            While r.Read()
                Dim cod As String = nz_string(r.GetValue(1))
                If cod = "" Then
                    fallos = String.Format("Fila:{0} Código en blanco", r.GetInt32(0))
                Else
                    fallos = String.Format("Fila:{0} {1}", r.GetInt32(0), cod)
                End If
                ' All failing rows are counted but only the first five are listed. For example, 7
                ' missing codes give i = 7, five lines in primeros, and the "first five" wording.
                If i < 5 Then
                    primeros = primeros & fallos & vbCrLf
                End If
                i = i + 1
            End While
            r.Close()
            trans.Rollback()
            con.Close()
            Dim detalle As String = " Estos son los códigos:"
            If i >= 5 Then
                detalle = " Estos son los primeros cinco códigos que faltan:"
            End If
            Throw New ImportarXlsException(String.Format("No se encontraron {0} códigos. Hay que importarlos al catálogo de productos antes de importarlos al detalle de compra." & detalle & vbCrLf & primeros, i))
        End If
        r.Close()
        ' productos que son consignacion
        cmd.CommandText = "SELECT tlineas.fila, tlineas.codigo FROM tlineas JOIN productos ON tlineas.codigo=productos.codigo WHERE productos.es_consignacion ORDER BY fila"
        r = cmd.ExecuteReader
        If r.HasRows Then
            Dim i As Integer = 0
            Dim primeros = ""
            While r.Read()
                If i < 5 Then
                    primeros = primeros & String.Format("Fila:{0} {1}", r.GetInt32(0), r.GetString(1)) & vbCrLf
                End If
                i = i + 1
            End While
            r.Close()
            trans.Rollback()
            con.Close()
            Dim detalle As String = " Estos son los códigos:"
            If i >= 5 Then
                detalle = " Estos son los primeros cinco códigos que faltan:"
            End If
            Throw New ImportarXlsException(String.Format("Hay {0} códigos que son tipo consignación. No se pueden agregar a una compra, solo a un recibo de consignación. Elimine estos códigos del archivo antes de importar." & detalle & vbCrLf & primeros, i))
        End If
        r.Close()

        ' A row with a quantity of zero or less stops the import even when its code is valid.
        cmd.CommandText = "SELECT fila, codigo, cantidad FROM tlineas WHERE cantidad <= 0 ORDER BY fila"
        r = cmd.ExecuteReader

        If r.HasRows Then
            Dim i As Integer = 0
            Dim primeros = ""
            While r.Read()
                If i < 5 Then
                    primeros = primeros & String.Format("Fila:{0} {1} -> {2}", r.GetInt32(0), r.GetString(1), r.GetDecimal(2)) & vbCrLf
                End If
                i = i + 1
            End While
            r.Close()
            trans.Rollback()
            con.Close()
            Dim detalle As String = "Estas son las filas:"
            If i >= 5 Then
                detalle = " Estas son las primeras cinco filas:"
            End If
            Throw New ImportarXlsException(String.Format("Hay filas (en total {0}) que tienen cantidad igual o menor a cero, por favor elimínelas del excel o ingréselas con cantidades mayores a 0." & vbCrLf & detalle & vbCrLf & primeros, i))
        End If
        r.Close()

        ' insertar notas en importacion
        cmd.CommandText = String.Format(My.Resources.qry_importar_lineas_compras_excel,
                                        fix(m_compra.id, True, False),
                                        fix(m_compra.bodega, True, False))
        cmd.ExecuteNonQuery()
        ' Commit is reached only after all three checks found no rows.
        trans.Commit()   ' finalizar la transaccion
        con.Close()
        Finally
            ' This runs on every exit path, including exceptions not caught above, so the
            ' connection is released even after an earlier Close.
            con.Close()
        End Try
    End Sub


    Private Sub btnArchivo_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivo.Click
        Dim archivo As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivo) Then
            txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Combo positions are column indexes plus one, matching the minus one applied in btnImportar.
    ''' For example, stored index 2 selects combo entry 3, and combo entry 0 maps back to -1.
    ''' </summary>
    Private Function getIndex(ByVal nombreColumna As String) As Integer
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function

    Private Sub btnRepetir_Click(sender As System.Object, e As System.EventArgs) Handles btnRepetir.Click
        If Not IsNothing(m_importar) Then
            ' The mapping saved by the last successful btnImportar for this import type is loaded
            ' into the importer. mapeoColumnas stays Nothing when nothing was saved.
            m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
            If IsNothing(m_importar.mapeoColumnas) Then
                MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            With m_importar
                ' Setting SelectedIndex puts the saved column choices back on screen, and
                ' btnImportar then reads them back from the combos.
                cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
                cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
                cbbOpcionSubtotal.SelectedIndex = getIndex(Columnas.monto)
                cbbOpcionBodega.SelectedIndex = getIndex(Columnas.bodega)
            End With
        End If
    End Sub

    Private Sub chkTitulos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(sender As System.Object, e As System.EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnImportar_Click(sender As System.Object, e As System.EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                With m_importar
                    ' Each combo position minus one becomes the column index. Entry 0 therefore
                    ' gives -1, the same value leerArchivo starts with.
                    .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                    .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                    .getColumna(Columnas.monto).Index = cbbOpcionSubtotal.SelectedIndex - 1
                    .getColumna(Columnas.bodega).Index = cbbOpcionBodega.SelectedIndex - 1
                    ' Validation runs after all four indexes are set. A failure surfaces as
                    ' ImportarXlsException and is shown by the Catch below, before anything is
                    ' saved or written.
                    .validar()
                    ' guardar mapeo en la sesion
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
                    crearLineasCompras()
                End With
                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ' Raised only after the commit succeeded. Any ImportarXlsException skips it and
                ' leaves the purchase lines unchanged.
                RaiseEvent Actualizado()
                Exit Sub
            Catch ex As ImportarXlsException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Finally
                ' The wait cursor is restored on success, on a shown error and on any other
                ' exception.
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
End Class
End Namespace
