' Imports sale detail lines from a spreadsheet into existing invoices. Choosing a file makes
' leerArchivo load it into an ImportarXls with five importable columns and fill the combo boxes
' with the file's column names. On import, each combo's position sets its column index, and the
' mapping is validated and saved for the session. crearLineas then turns every row into a
' LineaVenta, and the list goes to importarLineas. m_importar is the state all handlers share, and
' any ImportarXlsException ends the current step with a message box.
Option Explicit On
Option Strict On

Imports DORSANIA.Gui.ImportarExcelClientes

Namespace Gui
Public Class ImportarExcelDetalleVentas

    ''' <summary>
    ''' Nothing until a file reads successfully, and reset to Nothing when a read fails;
    ''' btnRepetir_Click checks for this before using it.
    ''' </summary>
    Private m_importar As ImportarXls

    ''' <summary>
    ''' Column keys shared by leerArchivo, crearLineas, getIndex and btnImportar_Click; a column
    ''' registered under one of these strings is later looked up by the same string.
    ''' </summary>
    Private Structure Columnas
        Public Shared serie As String = "serie"
        Public Shared numero As String = "numero"
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
        Public Shared precio As String = "precio"
    End Structure

    ''' <summary>
    ''' Every combo is bound to the result of nombresColumnas, showing Key and holding Value;
    ''' position 0 in each list stands for column index -1 in the index mapping used by getIndex and
    ''' btnImportar_Click.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim cbbs As New List(Of ComboBox)
        cbbs.Add(cbbOpcionSerie)
        cbbs.Add(cbbOpcionNumero)
        cbbs.Add(cbbOpcionCantidad)
        cbbs.Add(cbbOpcionCodigo)
        cbbs.Add(cbbOpcionPrecio)

        For Each cbb As ComboBox In cbbs
            cbb.DataSource = m_importar.nombresColumnas()
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub

    ''' <summary>
    ''' Builds the column list, then opens the file named in txtArchivo; the header flag is passed
    ''' as the inverse of chkTitulos, so the file must be reread whenever that box changes.
    ''' </summary>
    Private Sub leerArchivo()
        Dim columnasImportables As New List(Of ColumnaXls)
        columnasImportables.Add(New ColumnaXls(Columnas.serie))
        columnasImportables.Add(New ColumnaXls(Columnas.numero))
        columnasImportables.Add(New ColumnaXls(Columnas.producto))
        columnasImportables.Add(New ColumnaXls(Columnas.cantidad))
        columnasImportables.Add(New ColumnaXls(Columnas.precio))

        Try
            m_importar = New ImportarXls(txtArchivo.Text, Not chkTitulos.Checked, columnasImportables,
                                         "detalle-ventas")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            ' Clearing the path stops chkTitulos_CheckedChanged and btnReleer_Click from rereading
            ' a file that just failed.
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        lblDetectado.Text = m_importar.detectado()

        cargar_opciones()
    End Sub

    ''' <summary>
    ''' Rows are checked in order, and the first failing row throws, so either every row becomes a
    ''' line or none is returned and nothing reaches importarLineas.
    ''' </summary>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim lineas As New List(Of IHijoImportableXls)
        ' Spreadsheet row number used in messages: with titles in the first row the first data row
        ' is reported as row 2, otherwise as row 1.
        Dim fila_excel As Integer = 1
        Dim fila_objeto As Integer = 1

        If m_importar.titulosPrimeraFila Then
            fila_excel = 2
        End If

        Const mje_codigo As String = "Error en la fila {0}" & vbCrLf & "el código {1} no existe en el catálogo de " &
                                     "productos."
        Const mje_venta As String = "Error en la fila {0}" & vbCrLf & "la factura serie {1} número {2} no existe."
        For Each fila As DataRow In m_importar.filas
            Dim linea As New LineaVenta()
            With m_importar
                Dim codigo As String = Utilidades.nz_string(.valor(Columnas.producto, fila))
                ' A product code absent from the catalogue stops the import at this row.
                Dim prod As Producto = Producto.por_codigo(codigo)

                If IsNothing(prod) Then _
                    Throw New ImportarXlsException(String.Format(mje_codigo, fila_excel.ToString(), codigo))

                Dim idProducto As Integer = prod.id

                Dim serie As String = Utilidades.nz_string(.valor(Columnas.serie, fila))
                Dim numero As String = Utilidades.nz_string(.valor(Columnas.numero, fila))

                ' The invoice is found by series and number; every line imported from this row is
                ' attached to its id.
                Dim ventaFactura As Venta = Venta.por_numero(serie, numero)

                If IsNothing(ventaFactura) Then _
                    Throw New ImportarXlsException( _
                    String.Format(mje_venta, fila_excel.ToString(), serie, numero))

                Dim e_fel As Boolean = ventaFactura.es_electronica

                ' Only InvalidCastException is turned into an invalid-number message here; the
                ' ImportarXlsException validations below pass straight to the caller.
                Try
                    With linea
                        .idRelacion = ventaFactura.id

                        .producto = idProducto
                        .cantidad = Utilidades.nz_decimal(m_importar.valor(Columnas.cantidad, fila))

                        ' Rows whose invoice falls in a closed accounting month are rejected,
                        ' checked on fecha_contable rather than the emission date.
                        If Not MesAbierto.permitido(ventaFactura.fecha_contable) Then
                            Throw New ImportarXlsException(String.Format(
                                "Error en la fila {0}" & vbCrLf &
                                "El mes está cerrado para la fecha de venta {1}.", fila_excel.ToString(),
                                ventaFactura.fecha_contable.ToString("dd/MM/yyyy")))
                        End If

                        ' The invoice's electronic flag is passed so certificada can judge
                        ' certification for that kind of invoice.
                        If ventaFactura.certificada(e_fel) Then
                            Throw New ImportarXlsException(String.Format(
                                "Error en la fila {0}" & vbCrLf & "No se puede modificar una venta certificada.",
                                fila_excel.ToString(), .cantidad))
                        End If

                        ' Zero is rejected as well as negatives, unlike the price, which may be 0.
                        If .cantidad <= 0 Then _
                            Throw New ImportarXlsException(String.Format(
                                "Error en la fila {0}" & vbCrLf & "La cantidad debe ser mayor a 0.",
                                fila_excel.ToString(), .cantidad))

                        ' On a dollar invoice the price column is read as dollars and the local
                        ' amount is derived with the invoice rate; otherwise the reverse. Both
                        ' amounts are always set, rounded to decimalesPrecio decimals.
                        If ventaFactura.es_dolarizada Then
                            .monto_dolares = Utilidades.nz_decimal(m_importar.valor(Columnas.precio, fila))
                            If .monto_dolares < 0 Then _
                                Throw New ImportarXlsException(String.Format("Error en la fila {0}" & vbCrLf & "El " &
                                                                             "precio debe ser igual o mayor a 0.",
                                                                             fila_excel.ToString(), .monto))
                            .monto = Moneda.deDolares(.monto_dolares, ventaFactura.tasa_dolares, decimalesPrecio())
                        Else
                            .monto = Utilidades.nz_decimal(m_importar.valor(Columnas.precio, fila))

                            If .monto < 0 Then _
                                Throw New ImportarXlsException(String.Format(
                                    "Error en la fila {0}" & vbCrLf & "El precio debe ser igual o mayor a 0.",
                                    fila_excel.ToString(), .monto))

                            .monto_dolares = Moneda.aDolares(.monto, ventaFactura.tasa_dolares, decimalesPrecio())
                        End If

                        'validaciones que ameritan un mensaje de alerta pero no permiten grabar
                        If prod.lleva_inventario AndAlso Sesion.parametros.requerir_existencias_al_vender Then
                            ' Stock is checked only for inventory products when the parameters
                            ' require it, against availability at the invoice's emission date and
                            ' warehouse; each row is compared with that figure on its own.
                            Dim disponible As Decimal = Producto.disponibleBodega(.producto, ventaFactura.fecha_emision,
                                                                                  ventaFactura.bodega)
                            If .cantidad > disponible Then
                                Dim bodegaVenta As New Bodega(ventaFactura.bodega)
                                Throw New ImportarXlsException(String.Format(
                                    "Error en la fila {0}" & vbCrLf & "No hay existencias disponibles para el " &
                                    "producto {1} {2}. En la bodega {3} hay {4} y se requieren {5}.",
                                    New Object() {fila_excel.ToString(), prod.codigo, prod.nombre, bodegaVenta.nombre,
                                                  disponible, .cantidad}))
                            End If
                        End If

                        ' Imported lines never carry a discount.
                        .descuento = 0
                        .descuento_dolares = 0
                    End With
                    lineas.Add(linea)

                    ' Advanced only after a row passes, so the number in any message is the row
                    ' that failed.
                    fila_excel += 1
                    fila_objeto += 1
                Catch ex As InvalidCastException
                    Throw New ImportarXlsException(String.Format("Error en la fila {0}: Número inválido",
                                                                 fila_excel.ToString()))
                End Try
            End With
        Next

        Return lineas
    End Function

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim open As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")

        If Not String.IsNullOrEmpty(open) Then
            txtArchivo.Text = open
            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Adds 1 to turn a column index back into a combo position, the inverse of the minus 1 in
    ''' btnImportar_Click: column index 1 selects position 2.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function

    ''' <summary>
    ''' Loads the mapping last saved for sale details in this session and, if there is one,
    ''' positions each combo from the stored column indexes.
    ''' </summary>
    Private Sub btnRepetir_Click(sender As Object, e As EventArgs) Handles btnRepetir.Click
        If IsNothing(m_importar) Then Return
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.DetalleVentas))

        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return
        End If

        With m_importar
            cbbOpcionSerie.SelectedIndex = getIndex(Columnas.serie)
            cbbOpcionNumero.SelectedIndex = getIndex(Columnas.numero)
            cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
            cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
            cbbOpcionPrecio.SelectedIndex = getIndex(Columnas.precio)
        End With
    End Sub

    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then leerArchivo()
    End Sub

    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then leerArchivo()
    End Sub

    Public Event Actualizado()
    Public Event Cerrado()

    ''' <summary>
    ''' Order matters: column indexes come from the combos, validar runs, and the mapping is saved
    ''' before any row is checked. A mapping is therefore kept for btnRepetir_Click even when a
    ''' later row fails.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Return

        Try
            Me.Cursor = Cursors.WaitCursor
            With m_importar
                ' Position 0 maps to index -1; choosing the third entry (SelectedIndex 2) sets
                ' index 1.
                .getColumna(Columnas.serie).Index = cbbOpcionSerie.SelectedIndex - 1
                .getColumna(Columnas.numero).Index = cbbOpcionNumero.SelectedIndex - 1
                .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                .getColumna(Columnas.precio).Index = cbbOpcionPrecio.SelectedIndex - 1

                .validar()

                .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.DetalleVentas))

                Dim lineas As List(Of IHijoImportableXls) = crearLineas()
                .importarLineas(lineas)

                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

                ' Raised only after importarLineas returns without an ImportarXlsException.
                RaiseEvent Actualizado()
            End With
        Catch ex As ImportarXlsException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        Finally
            ' Runs on success, on the early Return in the Catch, and on any exception not caught
            ' here, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.clientes
    End Sub
    ''' <summary>
    ''' Decimals kept when a unit price is converted between quetzales and dollars: those of the
    ''' sales unit prices in the parameters.
    ''' </summary>
    Private Function decimalesPrecio() As Integer
        ' Reads the parameter on each call, so a change in the session parameters applies to the
        ' next row converted.
        Return Sesion.parametros.decimales_precio_unitario_ventas
    End Function
End Class
End Namespace
