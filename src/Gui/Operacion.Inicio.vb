' Sets up the operations window and fills its document list. The constructor creates a Hijos child
' set per document kind, reuses the session's sales set, defines the grid columns, takes the
' filter date from Servidor.fecha and adds one Maintenance menu item per reference type, each
' enabled by its task permission. On Load, cargar_lista queries the chosen date's operations for
' the connected user and binds them to dgvLista. It then fills the document and batch combo boxes
' with the distinct values found in the rows.
Imports DORSANIA.Dal.Pg
Namespace Gui
Partial Public Class Operacion
    Inherits Form
#Region "Variables de Hijos"
#End Region
#Region "Variables de Subformularios"
#End Region
    Private CCompra As String = "Compra"
    Private CGasto As String = "Gasto"
    Private CFacEspecial As String = "Factura Especial"

    Sub New()
        InitializeComponent()
        hijos_ajustes = New Hijos(Me)
        hijos_transacciones = New Hijos(Me)
        hijos_compras = New Hijos(Me)
        hijos_gastos = New Hijos(Me)
        hijos_notas_ventas = New Hijos(Me)
        hijos_notas_ventas_dte = New Hijos(Me)
        hijos_recibo_caja = New Hijos(Me)

        ' The sales set is the one held by Sesion rather than a new Hijos bound to this form, so
        ' it is shared with whatever else uses Sesion.hijosVentas.
        hijos_ventas = Sesion.hijosVentas

        hijos_polizas = New Hijos(Me)
        hijos_hojas = New Hijos(Me)
        hijos_salidas = New Hijos(Me)
        hijos_movimientos = New Hijos(Me)
        hijos_entregas = New Hijos(Me)
        hijos_retenciones = New Hijos(Me)
        hijos_retenciones_isr = New Hijos(Me)
        hijos_retenciones_isre = New Hijos(Me)
        hijos_retenciones_isr_no_residentes = New Hijos(Me)
        hijos_notas_compras = New Hijos(Me)
        hijos_cotizaciones = New Hijos(Me)
        hijos_compras_dolares = New Hijos(Me)
        hijos_recibos_consignacion = New Hijos(Me)
        hijos_devoluciones_consignacion = New Hijos(Me)
        hijos_conteos = New Hijos(Me)
        hijos_fespeciales = New Hijos(Me)
        hijos_ordenes_compra = New Hijos(Me)
        hijos_boletas_sueldos = New Hijos(Me)
        hijos_boletas_sueldos_anticipos = New Hijos(Me)
        hijos_prestamos = New Hijos(Me)
        hijos_recibos_prestamos = New Hijos(Me)
        hijos_boletas_ausencias = New Hijos(Me)
        hijos_boletas_igss = New Hijos(Me)

        hijos_importar = New Hijos(Me)
        hijos_referencias = New Hijos(Me)
        hijos_partidas = New Hijos(Me)

        Me.Size = New Size(1120, 660)
        Me.Icon = My.Resources.reportes

        ' Must run before cargar_lista, which looks up the cells "lote_operacion" and "tipo" by
        ' column name; with AutoGenerateColumns off, only the columns built here exist.
        crear_columnas()
        ' Set before Load, so the first cargar_lista lists the server's date.
        dtFiltro.Value = Servidor.fecha()
        ToolStripStatusLabel1.Text = ""

        ' The separator is added only when at least one reference type exists, so an empty list
        ' leaves no trailing divider.
        If TipoReferencia.hayAlguno Then
            MantenimientoToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
        End If

        ' Permissions are reloaded before the loop so each menu item's Enabled state reflects the
        ' current grants.
        Sesion.recargarPermisos()

        For Each title As String In TipoReferencia.listaMenuCodigos
            Dim mnu As New ToolStripMenuItem
            mnu.Text = title
            ' Every reference item shares one handler; the only per-item data set here is its
            ' Text, the title from listaMenuCodigos.
            AddHandler mnu.Click, AddressOf MenusReferencias_Click

            MantenimientoToolStripMenuItem.DropDownItems.Add(mnu)
            ' The task id is found from the title, so two entries with the same title would share
            ' one permission.
            mnu.Enabled = Sesion.permitidos.tareaPermitida(TipoReferencia.idTarea(title))
        Next

    End Sub
#Region "Eventos de Formularios"
    Private Sub Operacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargarSellosFiltro()
        cargar_lista()
        dgvLista.ClearSelection()
        dar_permisos()
        actualizar_titulo()
        actualizarSellos(SellosDeDocumentosToolStripMenuItem.Checked)
        ' Set only after loading, permissions, title and stamps have all been applied.
        inicializado = True
    End Sub
    ''' <summary>
    ''' Crea las columnas del dgvLista
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            ' The eleven columns are configured by index below; Serie, Número, Emisión, Nombre and
            ' the usuario column get no Name, so they can only be reached by position.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                                       New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Tipo"
            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).Name = "tipo"
            .Columns(1).Width = 160

            .Columns(2).HeaderText = "Serie"
            .Columns(2).DataPropertyName = "serie"
            .Columns(2).Width = 100

            .Columns(3).HeaderText = "Número"
            .Columns(3).DataPropertyName = "numero"
            .Columns(3).Width = 120

            .Columns(4).HeaderText = "Emisión"
            .Columns(4).DataPropertyName = "fecha"
            .Columns(4).Width = 80
            .Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(5).HeaderText = "Nombre"
            .Columns(5).DataPropertyName = "nombre"
            ' Nombre alone fills the remaining width; the other visible columns have fixed widths.
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 40

            .Columns(6).HeaderText = "Monto"
            .Columns(6).DataPropertyName = "monto"
            .Columns(6).Name = "monto"
            .Columns(6).Width = 80
            ' Positive, negative and zero sections: 1234.5 shows as 1,234.50, -1234.5 as
            ' (1,234.50) and 0 as 0.00.
            .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(7).DataPropertyName = "usuario"
            .Columns(7).Visible = False

            .Columns(8).DataPropertyName = "anulado"
            .Columns(8).Name = "anulado"
            .Columns(8).Visible = False

            .Columns(9).DataPropertyName = "tipo_doc"
            .Columns(9).Name = "tipo_doc"
            .Columns(9).Visible = False

            .Columns(10).DataPropertyName = "lote_operacion"
            .Columns(10).Name = "lote_operacion"
            .Columns(10).Visible = False

        End With
    End Sub
    ''' <summary>
    ''' Carga toda la lista a partir de la fecha dtFiltro
    ''' </summary>
    Private Sub cargar_lista()
        With dgvLista
            'Se obtienen las operaciones
            binding_source = New BindingSource
            ' Each call builds a new BindingSource over a DataView of the fresh query result,
            ' filtered by dtFiltro's date and the connection user.
            Me.binding_source.DataSource = New DataView(Query.tabla(operacion_datos(dtFiltro.Value, Dal.Pg.ConnString.usuario), "tabla"))
            .DataSource = Me.binding_source
            .ClearSelection()

            cbbDocumento.Items.Clear()
            cbbDocumento.Items.Add("< todos >")

            cbbLote.Items.Clear()
            cbbLote.Items.Add("< todos >")

            Dim l As New List(Of String)
            Dim tipos As New List(Of String)
            For Each r As DataGridViewRow In dgvLista.Rows
                ' A DBNull value's ToString gives an empty string, which then appears as an
                ' option.
                Dim lote As String = r.Cells("lote_operacion").Value.ToString
                If Not l.Contains(lote) Then
                    l.Add(lote)
                End If

                Dim tipo As String = r.Cells("tipo").Value.ToString
                If Not tipos.Contains(tipo) Then
                    tipos.Add(tipo)
                End If
            Next
            ' Sorting is by text, so batches "9" and "10" are listed as "10", "9".
            l.Sort()
            cbbLote.Items.AddRange(l.ToArray())
            cbbLote.SelectedItem = "< todos >"

            tipos.Sort()
            cbbDocumento.Items.AddRange(tipos.ToArray())
            cbbDocumento.SelectedItem = "< todos >"
        End With
    End Sub
#End Region

End Class
End Namespace
