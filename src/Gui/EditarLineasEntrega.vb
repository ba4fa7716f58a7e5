' Shows the lines of one sales delivery in a grid and lets the user add, edit and delete them,
' choosing only among the products the sale still has pending, and prints product labels for the
' selected lines. After each insert, update or delete, the grid is reloaded from the database, the
' affected row is reselected, and the quantity box is refilled with what remains available for the
' chosen product. The modo_agregar flag decides whether the save button inserts a new line or
' updates the selected one. Opening a row switches it to editing, and leaving the row, saving or
' deleting switches it back to adding. The owner is told of changes through Actualizado and of
' closing through Cerrado.
Imports Npgsql
Imports PerpetuumSoft.Reporting.Components
Imports System.IO
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.View
Imports PerpetuumSoft.Reporting.Data
Imports DORSANIA.General
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarLineasEntrega


	Public Event Cerrado()
	Public Event Actualizado()

	Public Sub New(entrega As EntregaVenta)

		' Llamada necesaria para el diseñador.
		InitializeComponent()

		Me.Size = New Size(795, 565)

		Me.Text = entrega.titulo_detalle

		Me._entrega = entrega

		Me.crear_columnas()
		Me.cargar_cbbs()
		Me.cargar_lineas()

		Me.txtCantidad.numero = 1
		Me.txtCantidad.Formato = "###,###,##0;-###,###,##0"
		Me.txtCantidad.Minimo = 0

		Dim parametro As New ParametroGeneral
		' Only the combo matching the configured standard field keeps its tab stop, so tabbing
		' through the top panel reaches one product selector, not both.
		If parametro.campo_estandar_agregar_productos = "código" Then
			Me.cbbNombre.TabStop = False
		Else
			Me.cbbCodigo.TabStop = False
		End If


		Me.Icon = My.Resources.inventario


		Me.modo_agregar = True

		' Inicializado is set only after the combos are bound, because binding fires
		' SelectedIndexChanged and calcular_disponibles must ignore those calls. The next line
		' then fills the quantity once for the first product.
		Me.Inicializado = True

		Me.calcular_disponibles()

	End Sub

	Private _entrega As EntregaVenta
	''' <summary>
	''' While this is False, RowLeave does not reset the form to add mode. editar_linea clears it
	''' while it moves focus out of the grid, so opening a row does not immediately cancel the edit.
	''' </summary>
	Private registrar_rowleave As Boolean

	''' <summary>
	''' A new slot is created on each print by cargar_template. It is Nothing when the template file
	''' is missing, which ver_reporte checks before preparing.
	''' </summary>
	Private WithEvents ImpresionEtiquetas As FileReportSlot

#Region "Propiedades de la clase"

	Private Inicializado As Boolean
	Private _modo_agregar As Boolean

	''' <summary>
	''' The setter also switches the editing label and the save button caption, so assigning this
	''' property is the only way the form changes mode.
	''' </summary>
	Private Property modo_agregar As Boolean
		Get
			Return _modo_agregar
		End Get
		Set(value As Boolean)
			_modo_agregar = value

			If value Then
				Me.lblEditando.Visible = False
				Me.btnGuardar.Text = "Agregar"
			Else
				Me.lblEditando.Visible = True
				Me.btnGuardar.Text = "Guardar"
			End If

		End Set
	End Property

#End Region

#Region "Métodos auxiliares"

	''' <summary>
	''' Cells are read elsewhere both by index (0 = id, 1 = cantidad, in ver_reporte and the line
	''' editor) and by name, so the column order and names must stay as they are.
	''' </summary>
	Private Sub crear_columnas()

		With Me.dgvLineas

			.AutoGenerateColumns = False

			.Columns.AddRange(
					 New DataGridViewTextBoxColumn(),
					 New DataGridViewTextBoxColumn(),
					 New DataGridViewTextBoxColumn(),
					 New DataGridViewTextBoxColumn(),
					 New DataGridViewTextBoxColumn(),
					 New DataGridViewTextBoxColumn()
					)

			.Columns(0).DataPropertyName = "id"
			.Columns(0).Visible = False
			.Columns(0).Name = "id"

			.Columns(1).DataPropertyName = "cantidad"
			.Columns(1).Name = "cantidad"
			.Columns(1).HeaderText = "Cantidad"
			.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.Columns(1).Width = 60

			.Columns(2).DataPropertyName = "codigo"
			.Columns(2).Name = "codigo"
			.Columns(2).HeaderText = "Código"
			.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
			.Columns(2).FillWeight = 30

			.Columns(3).DataPropertyName = "nombre"
			.Columns(3).Name = "nombre"
			.Columns(3).HeaderText = "Nombre"
			.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
			.Columns(3).FillWeight = 70

			.Columns(4).DataPropertyName = "entrega"
			.Columns(4).Visible = False

			.Columns(5).DataPropertyName = "id_producto"
			.Columns(5).Name = "id_producto"
			.Columns(5).Visible = False

		End With

	End Sub

	''' <summary>
	''' Both combos share one DataView, so they share one binding position: picking a code moves the
	''' name combo to the same product, and the reverse also holds. SelectedValue is the product id.
	''' </summary>
	Private Sub cargar_cbbs()

		Dim dv As New DataView(Producto.lista_entrega(_entrega.venta))

		With Me.cbbCodigo
			.DataSource = dv
			.DisplayMember = "codigo"
			.ValueMember = "id"
		End With

		With Me.cbbNombre
			.DataSource = dv
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

	End Sub

	''' <summary>
	''' Replacing the data source drops the current selection, which is why callers reselect a row
	''' with seleccionar_linea afterwards.
	''' </summary>
	Private Sub cargar_lineas()
		Me.dgvLineas.DataSource = LineaEntregaVenta.lineas_entrega(Me._entrega.id)
	End Sub

	''' <summary>
	''' Puts the selected row into the inputs by setting the combos' Text, which selects the
	''' matching product. It then moves focus forward from btnGuardar in tab order, wrapping, with
	''' RowLeave handling turned off so edit mode survives leaving the grid.
	''' </summary>
	Private Sub editar_linea()

		If Me.dgvLineas.SelectedRows.Count Then
			Me.modo_agregar = False

			Dim row As DataGridViewRow = Me.dgvLineas.SelectedRows(0)

			Me.cbbCodigo.Text = CStr(row.Cells("codigo").Value)
			Me.cbbNombre.Text = CStr(row.Cells("nombre").Value)
			Me.txtCantidad.numero = CDec(row.Cells("cantidad").Value)

			Me.registrar_rowleave = False

			Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)

			Me.registrar_rowleave = True

			row = Nothing

			RaiseEvent Actualizado()
		End If

	End Sub

	''' <summary>
	''' Overwrites whatever quantity was typed with the amount the product still has available to
	''' schedule for this sale. Nothing happens before construction finishes or when no product is
	''' selected.
	''' </summary>
	Private Sub calcular_disponibles()

		If Me.Inicializado AndAlso
			 Me.cbbCodigo.SelectedIndex <> -1 Then

			Dim producto As New Producto(CInt(Me.cbbCodigo.SelectedValue))

			Dim disponibles As Decimal = producto.disponibles_programar_entrega(_entrega.venta)
			Me.txtCantidad.numero = disponibles
		End If

	End Sub

	''' <summary>
	''' An empty selection gets two different messages: an empty product list means nothing is left
	''' pending. A zero quantity is rejected here, and negatives are already blocked by Minimo = 0.
	''' </summary>
	Private Function validar_linea() As Boolean

		If IsNothing(Me.cbbCodigo.SelectedValue) Then

			Dim texto As String = ""

			If Me.cbbCodigo.Items.Count = 0 Then
				texto = "Ya no quedan productos pendientes de entrega."
			Else
				texto = "Por favor seleccione un producto."
			End If

			MessageBox.Show(
				  texto,
				  Application.ProductName,
				  MessageBoxButtons.OK, MessageBoxIcon.Exclamation
				 )
			Return False
		End If

		If Me.txtCantidad.Numero = 0 Then
			MessageBox.Show(
				 String.Format(
					  "La cantidad no puede ser 0."
					 ),
				 Application.ProductName,
				 MessageBoxButtons.OK, MessageBoxIcon.Exclamation
				 )
			Me.txtCantidad.Focus()
			Me.txtCantidad.SelectAll()
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' disponibles comes from the caller. For example, with 5 available, typing 7 shows "máximo de
	''' 5" and inserts nothing, while typing 3 inserts the line. After inserting, the grid is
	''' reloaded, the new line is selected by linea.id, and focus returns to the quantity for the
	''' next entry.
	''' </summary>
	Private Function agregar_linea(
			  ByRef producto As Producto, disponibles As Decimal) As Boolean

		If disponibles = 0 Then
			MessageBox.Show(
				String.Format(
					 "No quedan más del producto por entregar.", disponibles
					),
				Application.ProductName,
				MessageBoxButtons.OK, MessageBoxIcon.Exclamation
				)
			Return False
		End If

		If Me.txtCantidad.Numero > disponibles Then
			MessageBox.Show(
				 String.Format(
					  "La cantidad puede ser máximo de {0}.", disponibles
					 ),
				 Application.ProductName,
				 MessageBoxButtons.OK, MessageBoxIcon.Exclamation
				 )
			Me.txtCantidad.Focus()
			Me.txtCantidad.SelectAll()
			Return False
		End If

		Dim linea As New LineaEntregaVenta

		linea.entrega = Me._entrega.id
		linea.cantidad = Me.txtCantidad.Numero
		linea.producto = producto.id
		linea.insert()

		Me.cargar_lineas()
		Me.seleccionar_linea(linea.id)

		linea = Nothing

		Me.txtCantidad.Focus()
		Me.txtCantidad.SelectAll()

		Return True

	End Function

	''' <summary>
	''' The line being edited is loaded by the id in grid column 0. Its current quantity is added to
	''' the limit only when the product is unchanged. For example, with 2 available and a line of 3,
	''' the limit becomes 5; if the product was changed, only the new product's 2 count.
	''' </summary>
	Private Function editar_linea(
			  ByRef producto As Producto, disponibles As Decimal) As Boolean

		Dim linea As New LineaEntregaVenta(
			 CInt(Me.dgvLineas.SelectedRows(0).Cells(0).Value)
			)

		If linea.producto = producto.id Then
			disponibles += linea.cantidad
		End If

		If Me.txtCantidad.Numero > disponibles Then
			MessageBox.Show(
				 String.Format(
					  "La cantidad puede ser máximo de {0}.", disponibles
					 ),
				 Application.ProductName,
				 MessageBoxButtons.OK, MessageBoxIcon.Exclamation
				 )
			Me.txtCantidad.Focus()
			Me.txtCantidad.SelectAll()
			Return False
		End If

		With linea
			.cantidad = Me.txtCantidad.Numero
			.producto = producto.id
			.update()

			Me.cargar_lineas()
			Me.seleccionar_linea(.id)

		End With

		Me.modo_agregar = True
		Me.dgvLineas.Focus()
		Return True

	End Function

	''' <summary>
	''' After confirmation, each selected line is deleted on its own. A failure shows its message
	''' and the loop continues with the remaining rows. Afterwards the grid, the available quantity
	''' and the add mode are all refreshed.
	''' </summary>
	Private Sub eliminar_lineas()

		If DialogResult.No = MessageBox.Show(
				String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
				Application.ProductName,
				MessageBoxButtons.YesNo, MessageBoxIcon.Question
				) Then

			Return

		End If

		Dim linea As LineaEntregaVenta

		For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows

			linea = New LineaEntregaVenta(CInt(row.Cells("id").Value))

			Try
				linea.delete()
			Catch ex As Exception
				MessageBox.Show(ex.Message, Application.ProductName,
				MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End Try

		Next

		Me.cargar_lineas()
		Me.calcular_disponibles()

		Me.modo_agregar = True

		RaiseEvent Actualizado()

	End Sub

	''' <summary>
	''' Setting CurrentCell to the code cell makes the row current and scrolls it into view. If no
	''' row has the id, nothing is selected.
	''' </summary>
	Private Sub seleccionar_linea(id As Integer)

		For Each row As DataGridViewRow In Me.dgvLineas.Rows
			If CInt(row.Cells("id").Value) = id Then
				row.Selected = True
				Me.dgvLineas.CurrentCell = row.Cells("codigo")
				Return
			End If
		Next

	End Sub

#End Region

#Region "Controles"

	''' <summary>
	''' Availability is asked from the product afresh on every save rather than reusing the value
	''' shown in the quantity box.
	''' </summary>
	Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

		If Not Me.validar_linea() Then Return

		Dim producto As New Producto(CInt(Me.cbbCodigo.SelectedValue))
		Dim disponibles As Decimal = producto.disponibles_programar_entrega(Me._entrega.venta)

		If Me.modo_agregar Then
			'se asegura de que la cantidad máxima sea la cantidad disponible, 
			'para que no esté guardando líneas innecesarias
			If Not Me.agregar_linea(producto, disponibles) Then Return

		Else

			If Not Me.editar_linea(producto, disponibles) Then Return

		End If

		Me.calcular_disponibles()
		RaiseEvent Actualizado()

	End Sub

	Private Sub EditarLineasEntrega_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		RaiseEvent Cerrado()
	End Sub

	Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown

		If Me.dgvLineas.SelectedRows.Count = 0 Then Return

		Select Case e.KeyCode

			Case Keys.Enter
				' Suppressing the key keeps the grid from also moving to the next row on Enter.
				e.SuppressKeyPress = True
				Me.editar_linea()

			Case Keys.Delete
				e.SuppressKeyPress = True
				Me.eliminar_lineas()

		End Select

	End Sub

	Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
		Me.editar_linea()
	End Sub

	''' <summary>
	''' Moving to another grid row cancels a pending edit, unless editar_linea has turned this
	''' handling off.
	''' </summary>
	Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
		If Me.registrar_rowleave Then
			Me.modo_agregar = True
		End If
	End Sub

	Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
		Me.calcular_disponibles()
	End Sub

	Private Sub cbbNombre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNombre.SelectedIndexChanged
		Me.calcular_disponibles()
	End Sub

	Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
		Me.Close()
	End Sub

	''' <summary>
	''' An emptied quantity box is put back to 1 instead of being left blank.
	''' </summary>
	Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
		If Me.txtCantidad.TextLength = 0 Then
			Me.txtCantidad.numero = 1
		End If
	End Sub

	Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
		Me.ver_reporte()
	End Sub

#End Region

#Region "Impresion de la EntregaVenta"

	''' <summary>
	''' Builds one label row per unit. A selected line whose grid quantity is 3 yields three
	''' identical rows, and lines that are not selected yield none. The quantity is taken from grid
	''' column 1, not from the stored line. The phone stays empty when the sale has no client, and
	''' the delivery date is stored as dd/MM/yyyy text.
	''' </summary>
	Private Sub ver_reporte()

		Me.cargar_template()

		Dim venta As New Venta(EntregaVenta.venta_origen(Me._entrega.id))

		Dim tipo As New TipoEntrega(Me._entrega.tipo)

		Dim reader As NpgsqlDataReader =
			 LineaEntregaVenta.reader_lineas_entrega(Me._entrega.id)

		Dim tabla As New DataTable
		With tabla
			.Columns.Add("categoria", GetType(String))
			.Columns.Add("codigo", GetType(String))
			.Columns.Add("nombre", GetType(String))
			.Columns.Add("precio", GetType(Decimal))
			.Columns.Add("tipo_entrega", GetType(String))
			.Columns.Add("telefono", GetType(String))
			.Columns.Add("fecha_entrega", GetType(String))
		End With

		Dim linea As LineaEntregaVenta

		Dim id_producto As Integer

		Dim total_lineas As Integer

		Do While reader.Read

			linea = New LineaEntregaVenta(reader.GetInt32(0))

			id_producto = linea.producto

			' Only lines that are selected in the grid produce labels. Column 0 is
			' id and column 1 is cantidad.
			For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows

				If CInt(row.Cells(0).Value) = linea.id Then

					total_lineas = CInt(row.Cells(1).Value)

					For index = 1 To total_lineas

						Dim r As DataRow = tabla.NewRow()

						Dim producto As New Producto(linea.producto)

						r(0) = producto.categoria

						r(1) = producto.codigo

						r(2) = producto.nombre

						r(3) = producto.precio

						r(4) = tipo.nombre

						If Not IsNothing(venta.ref_cliente) Then
							r(5) = venta.ref_cliente.telefono
						End If
						r(6) = Me._entrega.fecha_entrega.ToString("dd/MM/yyyy")

						tabla.Rows.Add(r)

					Next
				End If
			Next
		Loop

		reader.Close()

		' The name "Datos" is the data source the template reads. exportar_excel takes the table
		' back under the same key.
		Me.ReportManager1.DataSources("Datos") = tabla

		If Not IsNothing(Me.ImpresionEtiquetas) Then
			Me.Cursor = Cursors.WaitCursor
			Try
				' Prepare renders the report, and the preview is opened from RenderCompleted
				' rather than here.
				Me.ImpresionEtiquetas.Prepare()
			Catch ex As Exception
				MessageBox.Show(ex.Message)
				Me.Cursor = Cursors.Default
			End Try
			Me.Cursor = Cursors.Default
		End If

	End Sub

#End Region

#Region "Definición de Reportes"

	''' <summary>
	''' Supplies the report's "nombre" parameter: the client's full name when the sale has a client,
	''' otherwise the sale's own name.
	''' </summary>
	Private Sub ImpresionSalida_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles ImpresionEtiquetas.GetReportParameter
		Dim venta As New Venta(EntregaVenta.venta_origen(Me._entrega.id))

		If Not IsNothing(venta.ref_cliente) Then
			e.Parameters("nombre").Value = venta.ref_cliente.nombre_completo
		Else
			e.Parameters("nombre").Value = venta.nombre
		End If

	End Sub

	''' <summary>
	''' Opens the preview owned by this form and hooks its Export action so that export goes through
	''' exportar_excel.
	''' </summary>
	Private Sub ImpresionEtiquetas_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEtiquetas.RenderCompleted

		Dim pre As New PreviewReport(ImpresionEtiquetas)
		pre.Icon = My.Resources.reportes
		AddHandler pre.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel

		pre.Show(Me)

	End Sub

	''' <summary>
	''' Clears any slot left from a previous print and loads the template from the "formatos" folder
	''' under the application's startup path.
	''' </summary>
	Private Sub cargar_template()

		Me.ReportManager1.Reports.Clear()

		Dim file_report As String = "impresion_etiquetas.rst"

		Me.ImpresionEtiquetas = New FileReportSlot
		Me.ImpresionEtiquetas.FilePath = Path.Combine(Application.StartupPath, "formatos", file_report)

		If Not New FileInfo(Me.ImpresionEtiquetas.FilePath).Exists Then
			MessageBox.Show(
					 String.Format(
						  "No se puede mostrar el reporte porque no se encontró el archivo '{0}'.",
						  Me.ImpresionEtiquetas.FilePath
						 ),
					 Application.ProductName,
					 MessageBoxButtons.OK, MessageBoxIcon.Hand
					 )
			Me.ImpresionEtiquetas = Nothing
			Return
		End If

		Me.ReportManager1.Reports.Add(Me.ImpresionEtiquetas)

	End Sub

	''' <summary>
	''' Marking the action handled stops the viewer's own export. The label table is then passed to
	''' Sesion.exportar_reporte in its place.
	''' </summary>
	Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
		e.Handled = True
		Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "")
	End Sub

#End Region

End Class
End Namespace
