' Shows the documents linked to one contact within a date range and lets the user filter, total,
' open, delete and print them. The constructor builds the grid columns and one child-window
' registry per document kind, then takes the date range from the session. Load fills the grid and
' the type combo, applies the filter, and only then sets inicializado, so the change events raised
' during setup do nothing. The grid's RowFilter lives on the DataView, which each reload replaces,
' so every reload is followed by filtrar. Edits made in child editors come back through the
' registries' Actualizar events and reload the list.
Imports DORSANIA.Dal

Namespace Gui
Public Class HistorialContacto
    Implements IFormHijo

    ''' <summary>
    ''' When the assigned parent form closes, padre_cerrado closes this form too; WithEvents
    ''' attaches that handler as soon as the field is set.
    ''' </summary>
    Public WithEvents padre As Form
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    ''' <summary>
    ''' Last type chosen in the combo, sent to the report as its "tipo" parameter. It is set by
    ''' cargar_cbbs and, after initialization, by the combo's change event.
    ''' </summary>
    Private tipo_seleccionado As String


#Region "Hijablidad"
    ''' <summary>
    ''' Each registry tracks open editors of one document kind by document id through referencia and
    ''' registrar, so opening the same document twice reuses its window. Every registry's Actualizar
    ''' event is handled by actualizar.
    ''' </summary>
    Private WithEvents hijos_compras As Hijos

    Private WithEvents hijos_gastos As Hijos

    Private WithEvents hijos_ventas As Hijos
    Private WithEvents hijos_salidas As Hijos

    Private WithEvents hijos_hojas As Hijos

    Private WithEvents hijos_entregas As Hijos

    Private WithEvents hijos_notas_ventas As Hijos

    Private WithEvents hijos_ventas_dolares As Hijos

    Private WithEvents hijos_consignacion As Hijos

    Private WithEvents hijos_devoluciones_consignacion As Hijos

    Private WithEvents hijos_boletas_sueldos As Hijos

    Private WithEvents hijos_boletas_sueldos_anticipos As Hijos

    Private WithEvents hijos_prestamos As Hijos
    Private WithEvents hijos_recibos_prestamos As Hijos
    Private WithEvents hijos_ausencias As Hijos
#End Region

    Private m_contacto As Contacto
    Private inicializado As Boolean

    Public Sub New(ByVal contacto As Contacto)
        InitializeComponent()
        crear_columnas(dgvLista)

        Me.hijos_compras = New Hijos(Me)
        Me.hijos_gastos = New Hijos(Me)
        ' Sales editors use the session's shared registry instead of a new one, so a sales editor
        ' opened from any form that uses Sesion.hijosVentas is found here as well.
        hijos_ventas = Sesion.hijosVentas
        Me.hijos_salidas = New Hijos(Me)
        Me.hijos_hojas = New Hijos(Me)
        Me.hijos_entregas = New Hijos(Me)
        Me.hijos_notas_ventas = New Hijos(Me)
        Me.hijos_ventas_dolares = New Hijos(Me)
        Me.hijos_consignacion = New Hijos(Me)
        Me.hijos_devoluciones_consignacion = New Hijos(Me)
        Me.hijos_boletas_sueldos = New Hijos(Me)
        Me.hijos_boletas_sueldos_anticipos = New Hijos(Me)
        Me.hijos_prestamos = New Hijos(Me)
        Me.hijos_recibos_prestamos = New Hijos(Me)
        Me.hijos_ausencias = New Hijos(Me)

        ' The dates are set while inicializado is still False, so their ValueChanged handlers
        ' neither reload nor write back to the session here.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del

        m_contacto = contacto
        Me.Text = "Historial: " & m_contacto.nombre_completo
        ' Exposes the contact's id through IFormHijo.id.
        id = contacto.id
        Me.Size = New Size(655, 535)
        Me.Icon = My.Resources.compras
    End Sub

    ''' <summary>
    ''' Order matters: filtrar casts the grid's DataSource to a DataView, so cargar_lista must run
    ''' first. The combo binding in cargar_cbbs raises SelectedIndexChanged, which is ignored until
    ''' inicializado is set at the end.
    ''' </summary>
    Private Sub HistorialContacto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargar_lista()
        cargar_cbbs()
        filtrar()
        dgvLista.ClearSelection()
        inicializado = True
    End Sub

    Public Property id As Integer Implements IFormHijo.id

    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    ''' <summary>
    ''' Eight columns are bound by DataPropertyName. The names "id", "tipo", "monto", "saldo" and
    ''' "anulado" are how other methods read cells, and id and anulado stay hidden.
    ''' </summary>
    Private Sub crear_columnas(ByVal lista As DataGridView)
        With lista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() _
                              {
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn,
                                  New DataGridViewTextBoxColumn
                              })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "tipo"
            .Columns(2).Name = "tipo"
            .Columns(2).HeaderText = "Documento"
            .Columns(2).Width = 180

            .Columns(3).DataPropertyName = "numero"
            .Columns(3).HeaderText = "Número"
            .Columns(3).Name = "numero"
            .Columns(3).Width = 80

            .Columns(4).DataPropertyName = "descripcion"
            .Columns(4).HeaderText = "Descripción"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(5).DataPropertyName = "monto"
            .Columns(5).HeaderText = "Monto"
            .Columns(5).Name = "monto"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With this format 1234.5 shows as "1,234.50", -1234.5 as "(1,234.50)" and zero as
            ' "0.00".
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(5).Width = 80

            .Columns(6).DataPropertyName = "saldo"
            .Columns(6).HeaderText = "Saldo"
            .Columns(6).Name = "saldo"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(6).Width = 80

            .Columns(7).DataPropertyName = "anulado"
            .Columns(7).Name = "anulado"
            .Columns(7).Visible = False
        End With
    End Sub

    Private Sub cargar_lista()
        ' The last argument tells the query whether the user may see salary slips. A new DataView
        ' starts with no RowFilter, so callers must run filtrar afterwards.
        Dim data_tabla As New DataView(Contacto.documentos_asociados(m_contacto.id, dtDel.Value, dtAl.Value, Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)))
        With dgvLista
            .DataSource = data_tabla
            .ClearSelection()
        End With
    End Sub

    Private Sub cargar_cbbs()
        Dim tabla As DataTable
        tabla = Contacto.documentos_asociables(m_contacto.id, dtDel.Value, dtAl.Value)
        With cbbTipo
            .DataSource = tabla
            .ValueMember = "nombre"
            .DisplayMember = "nombre"
            .SelectedValue = "< todos >"
        End With
        ' Keeps the report parameter in step with the combo after each reload.
        tipo_seleccionado = cbbTipo.SelectedValue
    End Sub

    ''' <summary>
    ''' Totals "monto" only when two or more rows are selected. The status strip is cleared first,
    ''' so a single selection or a zero total leaves it empty. Example: rows of 100.00 and -40.00
    ''' show "60.00", while 100.00 and -100.00 show nothing.
    ''' </summary>
    Private Sub sumar_seleccion(ByVal filas As DataGridViewSelectedRowCollection)
        StatusStrip1.Items.Clear()

        If filas.Count >= 2 Then
            Dim total As Decimal = 0
            For Each fila As DataGridViewRow In filas
                total += CDec(fila.Cells("monto").Value)
            Next
            If total <> 0 Then
                StatusStrip1.Items.Add("Suma Selección:")
                StatusStrip1.Items.Add(total.ToString("#,##0.00;(#,##0.00);0.00"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the type and the search text, joined by AND. Example: type
    ''' Compra and search A-1 give "tipo = 'Compra' AND (numero like '*A-1*' OR descripcion Like
    ''' '*A-1*')". Quotes in the type name are doubled so the literal stays closed.
    ''' </summary>
    Private Sub filtrar()
        Dim data_tabla = CType(dgvLista.DataSource, DataView)
        Dim filtro As String

        If CStr(cbbTipo.SelectedValue) = "< todos >" Then
            filtro = String.Empty
        Else
            filtro = "tipo = '" & Replace(CStr(cbbTipo.SelectedValue), "'", "''") & "'"
        End If

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            If Not String.IsNullOrEmpty(filtro) Then filtro &= " AND "
            Dim busqueda As String = escapar_like(txtBuscar.Text)
            filtro &= "(numero like '*" & busqueda & "*' OR descripcion Like '*" & busqueda & "*')"
        End If
        data_tabla.RowFilter = filtro
    End Sub

    ''' <summary>
    ''' Escapes text for a LIKE pattern in a DataColumn expression. Wildcards and brackets are
    ''' wrapped in brackets so they match literally, and single quotes are doubled. Example: 50%
    ''' becomes 50[%], and O'Neil becomes O''Neil.
    ''' </summary>
    Private Function escapar_like(ByVal texto As String) As String
        Dim resultado As New System.Text.StringBuilder()
        For Each caracter As Char In texto
            Select Case caracter
                Case "*"c, "%"c, "["c, "]"c
                    resultado.Append("[").Append(caracter).Append("]")
                Case "'"c
                    resultado.Append("''")
                Case Else
                    resultado.Append(caracter)
            End Select
        Next
        Return resultado.ToString()
    End Function

    ''' <summary>
    ''' One selected row gets a confirmation naming the document's singular label and number.
    ''' Several rows get a single confirmation, and each row is then deleted on its own, so an error
    ''' or a denied type only skips that row. The list is reloaded once at the end. Any answer other
    ''' than No goes ahead.
    ''' </summary>
    Private Sub eliminar(ByVal rows As DataGridViewSelectedRowCollection)
        If rows.Count = 1 Then
            Dim fila = dgvLista.SelectedRows(0)
            ' get_documento returns Nothing both for types it does not handle and for types the
            ' user lacks permission for, and both cases show the same message.
            Dim documento As IOperable = get_documento(fila.Cells("id").Value, fila.Cells("tipo").Value)
            If IsNothing(documento) Then
                MessageBox.Show("No tiene permitido eliminar documentos tipo " & CType(fila.Cells("tipo").Value, String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Dim pregunta = String.Format("Desea eliminar {0} {1}?", documento.singular, documento.numero)
            If MessageBox.Show(pregunta, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
                Try
                    documento.delete()
                    cargar_lista()
                    filtrar()
                Catch ex As Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Else
            If MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
                For Each fila As DataGridViewRow In rows
                    Try
                        Dim documento As IOperable = get_documento(fila.Cells("id").Value, fila.Cells("tipo").Value)
                        If IsNothing(documento) Then
                            MessageBox.Show("No tiene permitido eliminar documentos tipo " & CType(fila.Cells("tipo").Value, String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Continue For
                        End If
                        documento.delete()
                    Catch ex As Dal.Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Next
                cargar_lista()
                filtrar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the grid's "tipo" text to a document object that can be deleted. Several labels are
    ''' read from the tipo property of an instance built with Integer.MinValue, so they match the
    ''' text those classes produce. Labels without a case, such as the consignment documents, return
    ''' Nothing. Sales, sale deliveries and sale notes have no permission check here.
    ''' </summary>
    Private Function get_documento(id As Object, tipo As Object) As IOperable
        Select Case CStr(tipo)
            Case "Compra"
                If Not Permiso.permitido(Tarea.Tareas.Compras) Then Return Nothing
                Return New Compra(id)
            Case "Gasto"
                If Not Permiso.permitido(Tarea.Tareas.Gastos) Then Return Nothing
                Return New Compra(id)
            Case New Venta(Integer.MinValue).tipo
                Return New Venta(id)
            Case New HojaTrabajo(Integer.MinValue).tipo
                If Not Permiso.permitido(Tarea.Tareas.HojasTrabajo) Then Return Nothing
                Return New HojaTrabajo(id)
            Case New SalidaBodega(Integer.MinValue).tipo
                If Not Permiso.permitido(Tarea.Tareas.SalidasBodega) Then Return Nothing
                Return New SalidaBodega(id)
            Case "Entrega Venta"
                Return New EntregaVenta(id)
            Case New NotaVenta(Integer.MinValue).tipo
                Return New NotaVenta(id)
            Case New BoletaSueldo(Integer.MinValue).tipo
                If Not Permiso.permitido(Tarea.Tareas.BoletasSueldos) Then Return Nothing
                Return New BoletaSueldo(id)
            Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                If Not Permiso.permitido(Tarea.Tareas.BoletasSueldos) Then Return Nothing
                Return New BoletaSueldoAnticipo(id)
            ' Loans are listed with the suffix " (por pagar)" or " (por cobrar)". Both labels map
            ' to the same class.
            Case New PrestamoTerceros(Integer.MinValue).tipo & " (por pagar)", New PrestamoTerceros(Integer.MinValue).tipo & " (por cobrar)"
                If Not Permiso.permitido(Tarea.Tareas.PrestamosTerceros) Then Return Nothing
                Return New PrestamoTerceros(id)
            Case "Boleta de Vacaciones"
                If Not Permiso.permitido(Tarea.Tareas.BoletasVacaciones) Then Return Nothing
                Return New BoletaAusencia(id)
            ' Vacation slips and social-security slips need different permissions but use the same
            ' BoletaAusencia class.
            Case "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS"
                If Not Permiso.permitido(Tarea.Tareas.BoletasIGSS) Then Return Nothing
                Return New BoletaAusencia(id)
            Case "Recibo de Préstamo a Empleado"
                If Not Permiso.permitido(Tarea.Tareas.ReciboPrestamoTerceros) Then Return Nothing
                Return New ReciboPrestamoTerceros(id)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Uses the same label mapping to open an editor, and a label without a case does nothing.
    ''' Permission checks, where there are any, are inside the editar_ methods.
    ''' </summary>
    Private Sub editar_documento(ByVal tipo As String, ByVal id As Integer)
        Select Case tipo
            Case New Venta(Integer.MinValue).tipo
                editar_venta(id)
            Case "Compra"
                editar_compra(id)
            Case "Gasto"
                editar_gasto(id)
            Case New SalidaBodega(Integer.MinValue).tipo
                editar_salida(id)
            Case "Entrega Venta"
                editar_entrega(id)
            Case New HojaTrabajo(Integer.MinValue).tipo
                editar_hoja(id)
            Case New NotaVenta(Integer.MinValue).tipo
                editar_nota_venta(id)
            Case "Recibo de Consignación"
                editar_recibo_consignacion(id)
            Case "Devolución de Consignación"
                editar_devolucion_consignacion(id)
            Case New BoletaSueldo(Integer.MinValue).tipo
                editar_boleta_sueldo(id)
            Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                editar_boleta_sueldo_anticipo(id)
            Case New PrestamoTerceros(Integer.MinValue).tipo & " (por pagar)", New PrestamoTerceros(Integer.MinValue).tipo & " (por cobrar)"
                editar_prestamo(id)
            Case "Boleta de Vacaciones", "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS"
                editar_ausencia(id)
            Case "Recibo de Préstamo a Empleado"
                editar_recibo_prestamo(id)
        End Select
    End Sub

    Private Sub editar_venta(id As Integer)
        ' The sales registry may hold either an EditarVenta or an EditarVentaOperacion for an id.
        ' If an EditarVenta is registered but cannot be opened, an EditarVentaOperacion is created
        ' and registered in its place.
        If TypeOf hijos_ventas.referencia(id) Is EditarVenta Then
            Dim editar As EditarVenta = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(editar) Then
                Dim venta As New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(venta)
                venta.Show()
                venta.Focus()
                Exit Sub
            End If
            editar.Show()
            editar.Focus()
        Else
            ' When no EditarVenta is registered, this reuses the registered EditarVentaOperacion,
            ' or creates one if se_puede_abrir rejects the current reference.
            Dim editar As EditarVentaOperacion = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(editar) Then
                editar = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(editar)
            End If
            editar.Show()
            editar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The editar_ methods follow one pattern. Each reuses the registered editor when
    ''' se_puede_abrir accepts it, and otherwise creates and registers a new one. Show plus Focus
    ''' brings either one to the front.
    ''' </summary>
    Private Sub editar_compra(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Compras) Then
            MessageBox.Show("No tiene acceso a ver/modificar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim editar As EditarCompra = hijos_compras.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarCompra(id)
            hijos_compras.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_gasto(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Gastos) Then
            MessageBox.Show("No tiene acceso a ver/modificar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim editar As EditarGasto = hijos_gastos.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarGasto(id)
            hijos_gastos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_salida(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.SalidasBodega) Then
            MessageBox.Show("No tiene acceso a ver/modificar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim editar As EditarSalidaBodega = hijos_salidas.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarSalidaBodega(id)
            hijos_salidas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_entrega(id As Integer)
        Dim editar As EditarEntrega = hijos_entregas.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            ' Delivery editors take a second constructor argument, passed here as Nothing.
            editar = New EditarEntrega(id, Nothing)
            hijos_entregas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_hoja(id As Integer)
        Dim editar As EditarHojaTrabajo = hijos_hojas.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarHojaTrabajo(id)
            hijos_hojas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_nota_venta(id As Integer)
        Dim editar As EditarNotaVenta = hijos_notas_ventas.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarNotaVenta(id)
            hijos_notas_ventas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_recibo_consignacion(id As Integer)
        Dim editar As EditarReciboConsignacion = hijos_consignacion.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarReciboConsignacion(id)
            hijos_consignacion.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_devolucion_consignacion(id As Integer)
        Dim editar As EditarDevolucionConsignacion = hijos_devoluciones_consignacion.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarDevolucionConsignacion(id)
            hijos_devoluciones_consignacion.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_boleta_sueldo(id As Integer)
        Dim editar As EditarBoletaSueldo = hijos_boletas_sueldos.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarBoletaSueldo(id)
            hijos_boletas_sueldos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_boleta_sueldo_anticipo(id As Integer)
        Dim editar As EditarBoletaSueldoAnticipo = hijos_boletas_sueldos_anticipos.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarBoletaSueldoAnticipo(id)
            hijos_boletas_sueldos_anticipos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_prestamo(id As Integer)
        Dim editar As EditarPrestamoEmpleado = hijos_prestamos.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarPrestamoEmpleado(id)
            hijos_prestamos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_ausencia(id As Integer)
        ' The absence slip is loaded first because the editor's constructor needs its tipo. It is
        ' loaded even when an existing editor ends up being reused.
        Dim ausencia As New BoletaAusencia(id)
        Dim editar As EditarBoletaAusencia = hijos_ausencias.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarBoletaAusencia(ausencia.tipo, id)
            hijos_ausencias.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_recibo_prestamo(id As Integer)
        Dim editar As EditarReciboPrestamoEmpleado = hijos_recibos_prestamos.referencia(id)
        If Not Utilidades.se_puede_abrir(editar) Then
            editar = New EditarReciboPrestamoEmpleado(id)
            hijos_recibos_prestamos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

#Region "Eventos"
    ''' <summary>
    ''' Ignored until Load finishes. tipo_seleccionado is updated after the filter is applied.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then
            filtrar()
            tipo_seleccionado = cbbTipo.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' Entering the grid clears any previous selection total.
    ''' </summary>
    Private Sub dgvLista_Enter(sender As Object, e As EventArgs) Handles dgvLista.Enter
        StatusStrip1.Items.Clear()
    End Sub

    Private Sub dtDel_ValueChanged(sender As Object, e As EventArgs) Handles dtDel.ValueChanged
        If inicializado Then
            If dtDel.Value > dtAl.Value Then dtAl.Value = dtDel.Value
            Sesion.rango_del = dtDel.Value
            cargar_cbbs()
            cargar_lista()
            filtrar()
        End If
    End Sub
    ''' <summary>
    ''' Saves the new end date to the session and reloads in the same order as the start-date
    ''' handler.
    ''' </summary>
    Private Sub dtAl_ValueChanged(sender As Object, e As EventArgs) Handles dtAl.ValueChanged
        If inicializado Then
            Sesion.rango_al = dtAl.Value
            cargar_cbbs()
            cargar_lista()
            filtrar()
        End If
    End Sub

    ''' <summary>
    ''' A header click (RowIndex -1) is ignored. The document opened is the first selected row, and
    ''' nz_integer converts its id cell.
    ''' </summary>
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        If e.RowIndex <> -1 Then
            editar_documento(dgvLista.SelectedRows(0).Cells("tipo").Value, Utilidades.nz_integer(dgvLista.SelectedRows(0).Cells("id").Value))
        End If
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' The report receives the filtered view, so it prints only the rows the grid shows. An
        ' empty view stops printing with a warning. Prepare renders the report, and
        ' RenderCompleted then shows the preview.
        Dim data_tabla = CType(dgvLista.DataSource, DataView)
        If data_tabla.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ReportManager1.DataSources.Item("Datos") = data_tabla
        Historial.Prepare()
    End Sub

    ''' <summary>
    ''' Opens the preview owned by this form and routes its Export action to exportar_excel.
    ''' </summary>
    Private Sub Historial_RenderCompleted(sender As Object, e As EventArgs) Handles Historial.RenderCompleted
        Try
            Dim preview As New PreviewReport(Historial)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportar_excel
            preview.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the report header values: both dates as dd/MM/yyyy, the contact's full name and the
    ''' last selected type.
    ''' </summary>
    Private Sub Historial_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        e.Parameters.Item("del").Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters.Item("al").Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters.Item("contacto").Value = m_contacto.nombre_completo
        e.Parameters.Item("tipo").Value = tipo_seleccionado
    End Sub

    ''' <summary>
    ''' Voided documents (anulado True) are painted white on orange-red in every cell.
    ''' </summary>
    Private Sub dgvLista_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        If CType(Me.dgvLista.Rows(e.RowIndex).Cells("anulado").Value, Boolean) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Both the mouse-up and the selection-change handlers recompute the selection total.
    ''' </summary>
    Private Sub dgvLista_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLista.CellMouseUp
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub

    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub

    ''' <summary>
    ''' Refilters on every keystroke and then recomputes the total for the rows still selected.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub

    ''' <summary>
    ''' Escape clears the search box, and the resulting TextChanged removes the text condition from
    ''' the filter.
    ''' </summary>
    Private Sub HistorialContacto_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the first selected document, and SuppressKeyPress stops the grid from moving to
    ''' the next row. Delete passes the whole selection to eliminar. With nothing selected, both
    ''' keys are ignored.
    ''' </summary>
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            editar_documento(dgvLista.SelectedRows(0).Cells("tipo").Value, Utilidades.nz_integer(dgvLista.SelectedRows(0).Cells("id").Value))
        ElseIf e.KeyCode = Keys.Delete Then
            eliminar(dgvLista.SelectedRows)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Any child editor reporting a change reloads the list and reapplies the filter. The id
    ''' argument is not used, and the type combo is not reloaded.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles hijos_compras.Actualizar, hijos_gastos.Actualizar, hijos_ventas.Actualizar, hijos_salidas.Actualizar, hijos_hojas.Actualizar, hijos_entregas.Actualizar, hijos_notas_ventas.Actualizar, hijos_ventas_dolares.Actualizar, hijos_consignacion.Actualizar, hijos_devoluciones_consignacion.Actualizar, hijos_boletas_sueldos.Actualizar, hijos_boletas_sueldos_anticipos.Actualizar, hijos_prestamos.Actualizar, hijos_recibos_prestamos.Actualizar, hijos_ausencias.Actualizar
        cargar_lista()
        filtrar()
    End Sub

    ''' <summary>
    ''' Closes this history window whenever its parent form closes.
    ''' </summary>
    Private Sub padre_cerrado(sender As Object, e As FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub
    ''' <summary>
    ''' Setting Handled stops the viewer's own export. The report's "Datos" source is exported
    ''' through the session under the name "Historial" instead.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Historial")
    End Sub

End Class
End Namespace
