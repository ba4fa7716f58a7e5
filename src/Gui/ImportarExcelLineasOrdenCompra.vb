' Dialog that imports purchase-order lines from a spreadsheet into the order given to the
' constructor. Picking a file, toggling the header option or re-reading rebuilds the ImportarXls
' reader and refills the three column selectors. Importing copies the selections back into the
' reader's column indices, validates them, saves the mapping to the session, turns the rows into
' LineaOrdenCompra objects and passes the list to the reader. Once a file is loaded, the repeat
' button restores the mapping saved by an earlier import. Each ImportarXlsException caught here is
' shown as a warning instead of being raised further.
Imports DORSANIA.General.Controles

Namespace Gui
Public Class ImportarExcelLineasOrdenCompra
    ''' <summary>
    ''' Nothing until a file is read successfully, and reset to Nothing when reading fails.
    ''' </summary>
    Private m_importar As ImportarXls
    Private m_orden As OrdenCompra
    Public Event Actualizado()
    Public Event Cerrado()

    Public Sub New(ByVal orden As OrdenCompra)
        InitializeComponent()
        Me.Icon = My.Resources.clientes
        m_orden = orden
    End Sub

    ''' <summary>
    ''' All three selectors share the reader's column-name list, so a list position is what getIndex
    ''' and btnImportar_Click translate to and from a column index.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim list As New List(Of ComboBox)
        list.Add(cbbOpcionCantidad)
        list.Add(cbbOpcionCodigo)
        list.Add(cbbOpcionSubtotal)
        For Each cbb In list
            cbb.DataSource = m_importar.nombresColumnas
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub

    ''' <summary>
    ''' Keys for the three columns in the reader; the same strings are used to build, map and read
    ''' the columns.
    ''' </summary>
    Private Structure Columnas
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
        Public Shared monto As String = "monto"
    End Structure

    ''' <summary>
    ''' Each column starts with index -1, so no column is mapped until the user picks one or a saved
    ''' mapping is restored.
    ''' </summary>
    Private Sub leerArchivo()
        Dim listaColumnas As New List(Of ColumnaXls)
        With listaColumnas
            .Add(New ColumnaXls(Columnas.producto, True, -1))
            .Add(New ColumnaXls(Columnas.cantidad, True, -1))
            .Add(New ColumnaXls(Columnas.monto, True, -1))
        End With

        Try
            m_importar = New ImportarXls(
                    txtArchivo.Text, chkTitulos.Checked, listaColumnas,
                    "lineas-ordenes-compra")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            ' Clearing the path makes the re-read, header and import handlers return early instead
            ' of using a reader that failed to load.
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName,
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End Try

        lblDetectado.Text = m_importar.detectado
        cargar_opciones()
    End Sub

    ''' <summary>
    ''' Throws ImportarXlsException at the first bad row, so the list is returned only when every
    ''' row has become a line.
    ''' </summary>
    Public Function crearLineasOrdenesCompras() As List(Of IHijoImportableXls)
        Dim lineas As New List(Of IHijoImportableXls)
        ' Spreadsheet row number used in messages: with a header row, the first data row is row 2.
        Dim fila As Integer = 1 'Para mostrar errores
        If m_importar.titulosPrimeraFila Then
            fila = 2
        End If

        Dim errorCodigo As String = "Error en la fila {0}" & vbCrLf &
            "el código {1} no existe en el catálogo."
        For Each row As DataRow In m_importar.filas
            Dim li As New LineaOrdenCompra(Integer.MinValue)
            With m_importar
                Dim codigo As String = nz_string(.valor(Columnas.producto, row))
                Dim idProducto As Integer = Producto.buscar_por_codigo(codigo)
                ' Both Integer.MinValue and 0 are treated as a code that is not in the catalog.
                If idProducto = Integer.MinValue Or idProducto = 0 Then
                    Throw New ImportarXlsException(String.Format(errorCodigo, fila.ToString, codigo))
                End If
                Dim prod As New Producto(idProducto)
                If Not prod.lleva_inventario Then
                    Throw New ImportarXlsException(
                        String.Format("Error en la fila {0}: El producto {1} está marcado como 'no llevar inventario' en el catálogo de productos.",
                                      fila.ToString, prod.codigo))
                End If

                Try
                    With li
                        .idRelacion = m_orden.id
                        ' For a dollar order, the sheet amount is in dollars and the local amount
                        ' is derived with the order's rate. Otherwise the sheet amount is local
                        ' and the dollar amount is derived. Both results are rounded to 2
                        ' decimals.
                        If m_orden.es_dolarizada Then
                            .monto_dolares = nz_decimal(m_importar.valor(Columnas.monto, row))
                            .monto = Moneda.deDolares(.monto_dolares, m_orden.tasa, 2)
                        Else
                            .monto = nz_decimal(m_importar.valor(Columnas.monto, row))
                            .monto_dolares = Moneda.aDolares(.monto, m_orden.tasa, 2)
                        End If

                        .producto = idProducto
                        .cantidad = nz_decimal(m_importar.valor(Columnas.cantidad, row))
                        If .cantidad <= 0 Then
                            Throw New ImportarXlsException(
                                String.Format("Error en la fila {0}: La cantidad debe ser mayor a 0.",
                                              fila.ToString, .cantidad))
                        End If

                    End With
                    lineas.Add(li)
                    ' Advanced only after a row succeeds, which is enough because any failure ends
                    ' the loop.
                    fila += 1
                Catch ex As InvalidCastException
                    Throw New ImportarXlsException(
                        String.Format("Error en la fila {0}: Número inválido", fila.ToString))
                End Try
            End With
        Next

        Return lineas
    End Function

    Private Sub btnArchivo_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) _
                                         Handles btnArchivo.Click
        Dim archivo As String = Dialogos.openxls("Seleccione el archivo para importar...")

        If Not String.IsNullOrEmpty(archivo) Then
            txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub

    Private Function getIndex(ByVal nombreColumna As String) As Integer
        ' Inverse of SelectedIndex - 1 in btnImportar_Click: a column at index 2 selects list
        ' entry 3, and entry 0 stands for index -1.
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function

    Private Sub btnRepetir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepetir.Click
        If m_importar Is Nothing Then Return
        ' Maps the saved columns onto the reader that is already loaded, so nothing happens before
        ' a file has been read.
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        With m_importar
            cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
            cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
            cbbOpcionSubtotal.SelectedIndex = getIndex(Columnas.monto)
        End With

    End Sub

    ''' <summary>
    ''' The header setting is a constructor argument of the reader, so a change needs the file to be
    ''' read again, which also refills the selectors.
    ''' </summary>
    Private Sub chkTitulos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If String.IsNullOrEmpty(txtArchivo.Text) Then Return
        leerArchivo()
    End Sub

    Private Sub btnReleer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReleer.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Return
        leerArchivo()
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Return

        Try
            Me.Cursor = Cursors.WaitCursor

            With m_importar
                .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                .getColumna(Columnas.monto).Index = cbbOpcionSubtotal.SelectedIndex - 1
                .validar()
                ' The mapping is saved before the rows are converted, so it is kept even when a
                ' row then fails.
                .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
                ' crearLineasOrdenesCompras is evaluated before importarLineas is called, so a bad
                ' row means importarLineas never runs.
                .importarLineas(crearLineasOrdenesCompras)
            End With

            MessageBox.Show("Importado con éxito", Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

            RaiseEvent Actualizado()
        Catch ex As ImportarXlsException
            MessageBox.Show(ex.Message, Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        Finally
            ' Runs whether the import succeeds or throws.
            Me.Cursor = Cursors.Default
        End Try


    End Sub

End Class
End Namespace
