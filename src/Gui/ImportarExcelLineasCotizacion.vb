' Imports quote lines from an Excel sheet into the Cotizacion given to the constructor. Choosing a
' file calls leerArchivo, which builds an ImportarXls reader and fills the seven combo boxes with
' the sheet's column names. The user then maps the columns, or btnRepetir restores the last saved
' mapping. btnImportar copies the combo choices into the reader, validates them, saves the mapping
' and turns every row into a LineaCotizacion through crearLineas. It inserts the lines in one
' Npgsql transaction, recomputes the quote total and raises Actualizado. m_importar is the shared
' state, and it stays Nothing until a file has been read successfully.
Namespace Gui
Public Class ImportarExcelLineasCotizacion
    ''' <summary>
    ''' Reader for the current file. It is Nothing before the first successful read and after a
    ''' failed one, and btnRepetir checks for that.
    ''' </summary>
    Private m_importar As ImportarXls

    Public Event Actualizado()
    Public Event Cerrado()

    ''' <summary>
    ''' Quote that receives the lines. It supplies id, tasa and es_dolarizada to crearLineas, and
    ''' actualizarMonto after the import.
    ''' </summary>
    Private m As Cotizacion
    Public Sub New(recibo As Cotizacion)

        Me.InitializeComponent()
        Me.Icon = My.Resources.clientes
        Me.m = recibo
    End Sub

    ''' <summary>
    ''' Binds each of the seven combos to the reader's nombresColumnas, showing Key and holding
    ''' Value. btnImportar stores SelectedIndex - 1 as the column index and getIndex adds 1 back, so
    ''' list position 0 maps to index -1 and position n+1 to column n.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim controles As New List(Of ComboBox)

        controles.Add(Me.cbbOpcionGrupo)
        controles.Add(Me.cbbOpcionCantidad)
        controles.Add(Me.cbbOpcionAbierto)
        controles.Add(Me.cbbOpcionCodigo)
        controles.Add(Me.cbbOpcionPrecio)
        controles.Add(Me.cbbOpcionDescuento)
        controles.Add(Me.cbbOpcionObservaciones)

        For Each control As ComboBox In controles
            control.DataSource = Me.m_importar.nombresColumnas()
            control.DisplayMember = "Key"
            control.ValueMember = "Value"
        Next
    End Sub

    ''' <summary>
    ''' Defines the seven columns, all unmapped at -1, and only cantidad passes True as the second
    ''' argument. The reader gets the negation of chkTitulos. On ImportarXlsException the path is
    ''' cleared, so the handlers that test txtArchivo no longer reread it.
    ''' </summary>
    Private Sub leerArchivo()
        Dim columnas As New List(Of ColumnaXls)
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.grupo, False, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.cantidad, True, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.abierto, False, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.producto, False, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.precio, False, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.descuento, False, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasCotizacion.Columnas.observaciones, False, -1))
        Try
            m_importar = New ImportarXls(Me.txtArchivo.Text, Not chkTitulos.Checked, columnas, "lineas-cotizacion")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            Me.txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        Me.lblDetectado.Text = Me.m_importar.detectado()
        Me.cargar_opciones()
    End Sub

    ''' <summary>
    ''' Keys that name each column consistently in the ColumnaXls definitions, in valor lookups and
    ''' in getColumna index assignment.
    ''' </summary>
    Private Structure Columnas
        Public Shared grupo As String = "grupo"
        Public Shared producto As String = "producto"
        Public Shared abierto As String = "abierto"
        Public Shared cantidad As String = "cantidad"
        Public Shared precio As String = "precio"
        Public Shared descuento As String = "descuento"
        Public Shared observaciones As String = "observaciones"
    End Structure

    ''' <summary>
    ''' Builds one line per data row and throws ImportarXlsException at the first bad row, so no
    ''' partial list is returned. numFila is the sheet row used in messages. It starts at 1, or 2
    ''' when titles occupy the first row, so with titles the third data row is reported as row 4.
    ''' </summary>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim lista As New List(Of IHijoImportableXls)
        Dim numFila As Integer = 1
        Dim orden As Integer = 1

        If Me.m_importar.titulosPrimeraFila Then
            numFila = 2
        End If

        Dim errCodigoNoExiste As String = "Error en la fila {0}" + vbCrLf + _
            "el código {1} no existe en el catálogo."

        Dim errCodigoVacio As String = "Error en la fila {0}" + vbCrLf + _
            "no se especificó código ni descripción para código abierto."

        For Each fila As DataRow In m_importar.filas
            Dim li As New LineaCotizacion(Integer.MinValue)
            With Me.m_importar
                Dim precio As Decimal = 0
                Dim preciodolar As Decimal = 0

                ' An empty product code makes an open line whose description comes from the
                ' abierto column. If that is empty too, the row is rejected. Otherwise the code
                ' must resolve to an id other than Integer.MinValue or 0.
                Dim codigo As String = Utilidades.nz_string(.valor(Columnas.producto, fila))
                If codigo = "" Then
                    li.descripcion = Utilidades.nz_string(.valor(Columnas.abierto, fila))
                    If li.descripcion = "" Then
                        Throw New ImportarXlsException(String.Format(errCodigoVacio, _
                            numFila.ToString, codigo))
                    End If
                Else
                    Dim id As Integer = Producto.buscar_por_codigo(codigo)
                    If id = Integer.MinValue Or id = 0 Then
                        Throw New ImportarXlsException(String.Format(errCodigoNoExiste, _
                            numFila.ToString, codigo))
                    End If
                    li.producto = id

                    ' Catalog prices are only looked up for coded lines. Open lines keep precio
                    ' and preciodolar at 0, so their price fallback below yields 0.
                    precio = Producto.precio_actual(id, 0)
                    preciodolar = Moneda.aDolares(precio, Me.m.tasa, 2)
                End If
                Try
                    With li
                        .idRelacion = Me.m.id

                        .grupo = Utilidades.nz_string(Me.m_importar.valor(Columnas.grupo, fila))

                        .observaciones = Utilidades.nz_string(Me.m_importar.valor(Columnas.observaciones, fila))

                        ' Zero, negative or empty quantities are rejected, for example 0 or -2.
                        .cantidad = Utilidades.nz_decimal(Me.m_importar.valor(Columnas.cantidad, fila))
                        If (.cantidad <= 0) Then
                            Throw New ImportarXlsException(String.Format("Error en la fila {0}: La cantidad debe ser mayor a 0.", numFila.ToString, .cantidad))
                        End If

                        ' In a local-currency quote the precio column is the local amount. A 0 or
                        ' empty cell falls back to the catalog price rounded to 2 decimals with
                        ' banker's rounding, so 10.125 becomes 10.12. The dollar amount is then
                        ' derived from tasa at 5 decimals. In a dollarized quote the sheet values
                        ' are dollars and the local amounts are derived instead.
                        If Not Me.m.es_dolarizada Then
                            .monto = Utilidades.nz_decimal(Me.m_importar.valor(Columnas.precio, fila))
                            If (.monto = 0) Then
                                .monto = Decimal.Round(precio, 2, MidpointRounding.ToEven)
                            End If
                            .monto_dolares = Moneda.aDolares(.monto, Me.m.tasa, 5)

                            .descuento = Utilidades.nz_decimal(Me.m_importar.valor(Columnas.descuento, fila))
                            .descuento_dolares = Moneda.aDolares(.descuento, Me.m.tasa, 5)
                        Else
                            .monto_dolares = Utilidades.nz_decimal(Me.m_importar.valor(Columnas.precio, fila))
                            If (.monto_dolares = 0) Then
                                .monto_dolares = Decimal.Round(preciodolar, 2, MidpointRounding.ToEven)
                            End If

                            .monto = Moneda.deDolares(.monto_dolares, Me.m.tasa, 5)

                            .descuento_dolares = Utilidades.nz_decimal(Me.m_importar.valor(Columnas.descuento, fila))
                            .descuento = Moneda.deDolares(.descuento_dolares, Me.m.tasa, 5)
                        End If
                    End With

                    lista.Add(li)
                    numFila += 1
                    orden += 1
                Catch ex As InvalidCastException
                    Throw New ImportarXlsException(String.Format("Error en la fila {0}: Número inválido", numFila.ToString()))
                End Try

            End With
        Next

        Return lista
    End Function

    Private Sub btnArchivo_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivo.Click
        Dim archivo As String = DORSANIA.General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivo) Then
            Me.txtArchivo.Text = archivo
            Me.leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Inverse of the -1 applied in btnImportar: a stored column index of 0 selects combo position
    ''' 1.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return Me.m_importar.getColumna(nombreColumna).Index + 1
    End Function

    ''' <summary>
    ''' Needs a file read first. It loads the last mapping saved for LineasCotizacion into the
    ''' reader, and if mapeoColumnas is still Nothing nothing was saved. Otherwise each combo is
    ''' positioned from the restored indices.
    ''' </summary>
    Private Sub btnRepetir_Click(sender As Object, e As System.EventArgs) Handles btnRepetir.Click
        If IsNothing(Me.m_importar) Then
            Exit Sub
        End If

        Me.m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCotizacion))

        If (IsNothing(Me.m_importar.mapeoColumnas)) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        With Me.m_importar
            Me.cbbOpcionGrupo.SelectedIndex = getIndex(Columnas.grupo)
            Me.cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
            Me.cbbOpcionAbierto.SelectedIndex = getIndex(Columnas.abierto)
            Me.cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
            Me.cbbOpcionPrecio.SelectedIndex = getIndex(Columnas.precio)
            Me.cbbOpcionDescuento.SelectedIndex = getIndex(Columnas.descuento)
            Me.cbbOpcionObservaciones.SelectedIndex = getIndex(Columnas.observaciones)
        End With
    End Sub

    ''' <summary>
    ''' The title flag is a constructor argument of ImportarXls, so toggling it rereads the file and
    ''' rebinds the combos, which discards the current selections.
    ''' </summary>
    Private Sub chkTitulos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(Me.txtArchivo.Text) Then
            Me.leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(sender As System.Object, e As System.EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(Me.txtArchivo.Text) Then
            Me.leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: indices are copied into the reader, then validated, and the mapping is
    ''' saved only after validar returns. Lines are built and inserted after that.
    ''' </summary>
    Private Sub btnImportar_Click(sender As System.Object, e As System.EventArgs) Handles btnImportar.Click
        If String.IsNullOrEmpty(Me.txtArchivo.Text) Then
            Exit Sub
        End If
        Dim cn As New Npgsql.NpgsqlConnection(DORSANIA.Dal.Pg.ConnString.ConString)
        cn.Open()
        Dim tn As Npgsql.NpgsqlTransaction = cn.BeginTransaction
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim i As ImportarXls = Me.m_importar
            i.getColumna(Columnas.grupo).Index = Me.cbbOpcionGrupo.SelectedIndex - 1
            i.getColumna(Columnas.cantidad).Index = Me.cbbOpcionCantidad.SelectedIndex - 1
            i.getColumna(Columnas.abierto).Index = Me.cbbOpcionAbierto.SelectedIndex - 1
            i.getColumna(Columnas.producto).Index = Me.cbbOpcionCodigo.SelectedIndex - 1
            i.getColumna(Columnas.precio).Index = Me.cbbOpcionPrecio.SelectedIndex - 1
            i.getColumna(Columnas.descuento).Index = Me.cbbOpcionDescuento.SelectedIndex - 1
            i.getColumna(Columnas.observaciones).Index = Me.cbbOpcionObservaciones.SelectedIndex - 1

            i.validar()

            i.guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCotizacion))

            Dim ii As Integer = 0

            ' Both the inserts and this setting share the transaction. application_name is
            ' 'sin_triggers' while the lines are inserted and is switched back to 'normal' before
            ' commit.
            Dim cmdNoTrigger As New Npgsql.NpgsqlCommand("set application_name='sin_triggers'", cn, tn)
            cmdNoTrigger.ExecuteNonQuery()

            Dim cmd As New Npgsql.NpgsqlCommand("", cn, tn)
            Dim lista As List(Of IHijoImportableXls) = Me.crearLineas

            ' orden is reassigned from list position, 1 to n, and each line is written with its
            ' own insertSQL text.
            For Each item As LineaCotizacion In lista
                item.orden = ii + 1
                cmd.CommandText = item.insertSQL
                cmd.ExecuteNonQuery()
                ii += 1
            Next

            cmdNoTrigger.CommandText = "set application_name='normal'"
            cmdNoTrigger.ExecuteNonQuery()

            tn.Commit()

            ' After commit, the first line goes once more through its own insert and delete,
            ' outside the transaction, before the quote total is recomputed.
            Dim li As LineaCotizacion = CType(lista(0), LineaCotizacion)
            li.insert()
            li.delete()

            Me.m.actualizarMonto()

            MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            RaiseEvent Actualizado()
        Catch ex As ImportarXlsException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            cn.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
End Namespace
