' A form that imports the lines of a warehouse movement from an Excel sheet. Picking a file,
' toggling the titles checkbox or rereading all call leerArchivo, which builds the shared
' ImportarXls reader and fills both column combos. On import, btnImportar turns the combo
' selections into column indexes, validates them, saves the mapping and passes the lines from
' crearLineas to importarLineas. btnRepetir restores a saved mapping into the combos. m_importar
' stays Nothing until a file is read without error.
Namespace Gui
Public Class ImportarExcelLineasMovimientoBodega
    ''' <summary>
    ''' These keys are used both to declare the expected columns and to look up each row's values
    ''' and indexes, so they must stay in step.
    ''' </summary>
    Private Structure Columnas
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
    End Structure
    Private m_importar As ImportarXls
    Private m As MovimientoBodega
    Public Event Actualizado()
    Public Event Cerrado()
    ''' <summary>
    ''' The movement is kept so crearLineas can use its id and its origin warehouse.
    ''' </summary>
    Public Sub New(doc As MovimientoBodega)
        InitializeComponent()
        Me.Icon = My.Resources.clientes
        m = doc
    End Sub
    ''' <summary>
    ''' Both combos bind to the same column-name list from the reader, showing Key and storing
    ''' Value.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim combos As New List(Of ComboBox)
        combos.Add(Me.cbbOpcionCantidad)
        combos.Add(Me.cbbOpcionCodigo)
        For Each cmb In combos
            With cmb
                .DataSource = m_importar.nombresColumnas()
                .DisplayMember = "Key"
                .ValueMember = "Value"
            End With
        Next
    End Sub
    Private Sub leerArchivo()
        Dim listaColumnas As New List(Of ColumnaXls)
        ' Each column starts at index -1; btnImportar overwrites it from the combo selection.
        listaColumnas.Add(New ColumnaXls(Columnas.producto, True, -1))
        listaColumnas.Add(New ColumnaXls(Columnas.cantidad, True, -1))
        Try
            m_importar = New ImportarXls(txtArchivo.Text, chkTitulos.Checked, listaColumnas, "lineas-movimientos-bodega")
        Catch ex As ImportarXlsException
            ' Clearing the path makes the other handlers, which only check txtArchivo, skip this
            ' failed file.
            m_importar = Nothing
            txtArchivo.Text = ""
            Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
        Me.lblDetectado.Text = m_importar.detectado()
        cargar_opciones()
    End Sub
    ''' <summary>
    ''' Returns one line per data row and stops at the first bad row with an ImportarXlsException
    ''' naming its sheet row. Rows are checked in this order: the code exists, the product tracks
    ''' inventory, origin stock covers the quantity, and the quantity is above zero.
    ''' </summary>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim resultado As New List(Of IHijoImportableXls)
        Dim fila As Integer = 1
        ' With a title row, the first data row is sheet row 2.
        If m_importar.titulosPrimeraFila Then fila = 2
        Dim msgBase As String = "Error en la fila {0}" & vbNewLine &
            "el código {1} no existe en el catálogo."

        For Each row As DataRow In m_importar.filas
            Dim i As New LineaMovimientoBodega(Integer.MinValue)

            Dim codigo As String = nz_string(m_importar.valor(Columnas.producto, row))
            Dim prod As Integer = Producto.buscar_por_codigo(codigo)
            ' A result of either MinValue or 0 counts as not found.
            If prod = Integer.MinValue Or prod = 0 Then Throw New ImportarXlsException(String.Format(msgBase, fila.ToString, codigo))

            Dim productoActual As New Producto(prod)
            If Not productoActual.lleva_inventario Then Throw New ImportarXlsException(String.Format("Error en la fila {0}: El producto {1} está marcado como 'no llevar inventario' en el catálogo de productos.", fila.ToString, productoActual.codigo))

            Dim cantidad As Decimal = nz_decimal(m_importar.valor(Columnas.cantidad, row))
            ' Indexing the product by the origin warehouse gives its stock there. For example,
            ' stock 5 against quantity 8 fails this row.
            Dim existencia_en_bodega_origen As Decimal = productoActual(Me.m.bodega_origen)
            If existencia_en_bodega_origen < cantidad Then Throw New ImportarXlsException(String.Format("Error en la fila {0}: El producto {1} no tiene disponible suficiente en la bodega de origen, tiene {2} y se requieren {3}.", New Object() {fila.ToString, productoActual.codigo, existencia_en_bodega_origen, cantidad}))

            Try
                With i
                    .idRelacion = Me.m.id
                    .producto = prod
                    .cantidad = cantidad
                    ' A quantity such as -3 passes the stock comparison, so it is rejected here.
                    If .cantidad <= 0 Then Throw New ImportarXlsException(String.Format("Error en la fila {0}: La cantidad debe ser mayor a 0.", fila.ToString, .cantidad))
                End With

                resultado.Add(i)

                ' The row counter only advances after a row is accepted, and any failure throws
                ' first, so messages show the right row.
                fila += 1
            Catch ex As System.InvalidCastException
                Throw New ImportarXlsException(String.Format("Error en la fila {0}: Número inválido", fila.ToString))
            End Try
        Next

        Return resultado
    End Function
    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim archivo As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivo) Then
            Me.txtArchivo.Text = archivo

            leerArchivo()
        End If
    End Sub
    Private Function getIndex(nombreColumna As String) As Integer
        ' Combo positions are column index plus one. Column index 0 selects combo item 1, which
        ' matches the minus one in btnImportar.
        Return Me.m_importar.getColumna(nombreColumna).Index + 1
    End Function
    Private Sub btnRepetir_Click(sender As Object, e As EventArgs) Handles btnRepetir.Click
        If IsNothing(Me.m_importar) Then Return
        ' This uses the same LineasCompras key that btnImportar saves under, so it restores the
        ' last mapping that was imported.
        Me.m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
        If IsNothing(Me.m_importar.mapeoColumnas) Then
            Windows.Forms.MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Me.cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
        Me.cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
    End Sub
    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub
    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                Me.Cursor = Cursors.WaitCursor

                With Me.m_importar
                    ' Combo item 0 maps to Index -1.
                    .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                    .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                    .validar()

                    ' The mapping is saved before crearLineas runs, so it is kept even if a row
                    ' then fails.
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasCompras))
                    .importarLineas(crearLineas())
                End With

                Windows.Forms.MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Actualizado is raised only after a successful import.
                RaiseEvent Actualizado()

            Catch ex As ImportarXlsException
                Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

End Class
End Namespace
