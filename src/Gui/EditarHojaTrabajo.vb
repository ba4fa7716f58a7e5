' Edits one HojaTrabajo record in a Windows Forms window. On load it fills the lookup combos, then
' builds a new m or reads an existing one. Once inicializado is set, the control handlers copy
' user changes into m, and guardar validates m and inserts or updates it. The billing type in
' cbbTipo decides which association m keeps: client, project or sale. For projects, toggled units
' are queued in two sets and written only after the sheet is saved. Images are JPEG files named
' table\id-n.jpg in the configured documents folder, and their list keys are the numbers n.
Imports System.IO
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms

Imports DORSANIA.General.Controles.Edicion
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarHojaTrabajo
    Inherits FormEdicion

    ''' <summary>
    ''' The record being edited. It is built in inicializar or cargar_datos, filled by the handlers
    ''' below, and persisted by guardar.
    ''' </summary>
    Private m As HojaTrabajo

    ''' <summary>
    ''' Child windows are declared WithEvents so their selection and update events reach the
    ''' handlers at the end of the class; FormClosed closes all of them.
    ''' </summary>
    Private WithEvents f_clientes As Contactos
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_proyectos As BusquedaProyectos
    Private WithEvents f_proyecto As EditarProyecto
    Private WithEvents f_cotizaciones As BusquedaCotizaciones
    Private WithEvents f_cotizacion As EditarCotizacion
    Private WithEvents f_ventas As BusquedaVentas

    ''' <summary>
    ''' Unit ids to mark or unmark as served on the next save of the sheet.
    ''' </summary>
    Private agregarUnidades As HashSet(Of Integer)
    ''' <summary>
    ''' A unit id sits in at most one of the two sets, because lstvCodigos_ItemChecked removes it
    ''' from the other set whenever it adds it to one.
    ''' </summary>
    Private quitarUnidades As HashSet(Of Integer)

    ''' <summary>
    ''' The default Integer.MinValue means "no id", which makes the form create a new sheet instead
    ''' of loading one.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Size = New Size(995, 625)

        ' The number format is derived from the decimals count, so the count must be set first;
        ' the format is built here for two decimals.
        txtHoras.decimales = 2
        txtHoras.Formato = Constantes.FDecimales(txtHoras.decimales)
        txtCosto.Formato = Constantes.FMoneda
        txtPrecio.Formato = Constantes.FMoneda

        agregarUnidades = New HashSet(Of Integer)
        quitarUnidades = New HashSet(Of Integer)

        ' nuevo_registro later chooses between active-only and full combo lists, between
        ' inicializar and cargar_datos, and between insert and update.
        nuevo_registro = (id = Integer.MinValue)
        Me.id = id
    End Sub

#Region "Eventos"
    ''' <summary>
    ''' The order matters: combos and billing types must be filled before m is built, because both
    ''' inicializar and cargar_datos read selected combo values. inicializado is set last, so
    ''' handlers fired while controls are filled do not write into m.
    ''' </summary>
    Private Sub EditarHojaTrabajo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' New sheets are offered only active managers and services. Existing sheets get the full
        ' lists so that an inactive value stored earlier can still be shown. If either list is
        ' empty, the form closes at once.
        If Not cargar_cbbs(nuevo_registro) Then
            Close()
            Exit Sub
        End If
        cargar_tipos_cobros()

        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        ' A missing image folder only produces a warning; the sheet still opens, with an empty
        ' image list.
        If Not My.Computer.FileSystem.DirectoryExists(Sesion.parametros.carpeta_imagenes_documentos) Then
            MessageBox.Show(String.Format("No se encontró el directorio de imágenes configurado Parámetros Generales: {0}" & vbCrLf &
                                          "Por favor revise que exista, y si es un disco de red, que esté conectado.",
                                          Sesion.parametros.carpeta_imagenes_documentos),
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        Else
            cargarImagenes()
        End If

        Text = m.titulo(nuevo_registro)
        Me.Icon = My.Resources.clientes
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Builds a blank sheet from the current combo selections and the server date, and shows the
    ''' next sheet number. It runs while inicializado is False, so setting the controls here does
    ''' not trigger the change handlers.
    ''' </summary>
    Private Sub inicializar()
        m = New HojaTrabajo(Integer.MinValue)
        ' m has just been created, so cambiar_tipo only sets up the layout and the association
        ' fields for the first billing type in the list.
        cambiar_tipo()

        With m
            .numero = HojaTrabajo.siguiente
            txtNumero.Text = m.numero
            .cerrada = False

            .servicio = cbbTipoServicio.SelectedValue
            ' Cost and price come from the product linked to the selected service category.
            Dim p As New Producto(New CategoriaServicio(.servicio).servicio)

            .costo_servicio = p.costo_actual
            .precio_servicio = p.precio
            ' Integer.MinValue marks a product with no price, which the sheet stores as 0.
            If .precio_servicio = Integer.MinValue Then .precio_servicio = 0

            txtCosto.set_numero(.costo_servicio)
            txtPrecio.set_numero(.precio_servicio)

            .cliente = Integer.MinValue
            .proyecto = Integer.MinValue
            .venta = Integer.MinValue
            .cobrada = False
            .encargado = cbbEncargado.SelectedValue

            .fecha_emision = Servidor.fecha
            txtFecha.set_fecha(.fecha_emision)

            .usuario = Pg.ConnString.usuario
            .fecha_operacion = Servidor.fecha

            txtHoras.set_numero(0)
            .horas = txtHoras.Numero

            .usuario = Pg.ConnString.usuario
            .fecha_operacion = Servidor.fecha
        End With
    End Sub

    ''' <summary>
    ''' Reads the saved sheet and pushes its values into the controls. Because inicializado is still
    ''' False, none of the change handlers run, so side effects such as cambiar_tipo must be called
    ''' explicitly.
    ''' </summary>
    Private Sub cargar_datos()
        m = New HojaTrabajo(id)
        With m
            txtNumero.Text = .numero
            txtFecha.set_fecha(.fecha_emision)
            txtFechaFin.set_fecha(.fecha_fin)
            ' The pattern adds group separators and puts a minus sign on negatives; 1234 days show
            ' as "1,234" and -3 as "-3", the separator depending on the current culture.
            labelDias.Text = m.dias.ToString("###,###,##0;-###,###,##0")

            cbbTipoServicio.SelectedValue = .servicio
            chkCotizar.Checked = .cotizar

            chkCerrada.Checked = .cerrada

            ' Only a positive quote id counts as linked; otherwise the quote label and buttons
            ' keep their disabled designer state.
            If .cotizacion > 0 Then
                lblCotizacion.Text = .ref_cotizacion.numero_con_fecha
                btnEditarCotizacion.Enabled = True
                btnQuitarCotizacion.Enabled = True
            End If

            txtDescripcion.Text = .descripcion
            txtNotas.Text = .notas
            txtHoras.set_numero(.horas)

            cbbEncargado.SelectedValue = .encargado

            txtCosto.set_numero(.costo_servicio)
            txtPrecio.set_numero(.precio_servicio)

            cbbTipo.SelectedValue = CInt(.tipo_cobro)
            ' Called by hand because the cbbTipo handler is skipped during loading. It also
            ' refreshes the association label and, for projects, the unit list.
            cambiar_tipo()

            ' Restored after cambiar_tipo, which sets the item to NINGUNO or to the default
            ' project item; restoring it earlier would lose the saved value.
            cbbRubro.SelectedValue = .rubro_proyecto
            ' Printing is enabled only for sheets that already exist in the database.
            btnImprimir.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Returns False after warning the user when there are no managers or no services, which makes
    ''' the form close. The item list is loaded without the active filter.
    ''' </summary>
    Private Function cargar_cbbs(ByVal solo_activos As Boolean) As Boolean
        Dim encargados As DataTable
        Dim servicios As DataTable

        If solo_activos Then
            encargados = EncargadoServicio.lista_activos
            servicios = CategoriaServicio.lista_activos
        Else
            encargados = EncargadoServicio.lista
            servicios = CategoriaServicio.lista
        End If

        If encargados.Rows.Count = 0 Then
            MessageBox.Show("Antes de crear hojas de trabajo debe asignar o activar encargados de servicio " & vbCrLf &
                            "en Operación -> Mantenimientos -> Encargados de Servicio",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return False
        End If

        If servicios.Rows.Count = 0 Then
            MessageBox.Show("Antes de crear hojas de trabajo debe asignar o activar productos sin inventario.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return False
        End If

        With cbbEncargado
            .DataSource = encargados
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbTipoServicio
            .DataSource = servicios
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbRubro
            .DataSource = RubroProyecto.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        Return True
    End Function

    ''' <summary>
    ''' Selects the first billing type, if there is one, so that cbbTipo.SelectedValue is set before
    ''' cambiar_tipo runs.
    ''' </summary>
    Private Sub cargar_tipos_cobros()
        With cbbTipo
            .DataSource = HojaTrabajo.lista_tipos_cobros
            .ValueMember = "id"
            .DisplayMember = "nombre"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the unit list for m's project. There is one group per reference code and one item
    ''' per unit. Each item's Name holds the unit id, which lstvCodigos_ItemChecked reads back. With
    ''' no project, the list is left as it was.
    ''' </summary>
    Private Sub llenar_unidades_proyecto()

        Dim proyecto = m.ref_proyecto
        If Not IsNothing(proyecto) Then

            lstvCodigos.Clear()

            Dim unidades = proyecto.nombresUnidadesAsociadas
            ' The group box caption lists the project's associated unit names, separated by
            ' commas.
            grCodigosReferencia.Text = String.Join(", ", unidades)

            For Each c As CodigoReferencia In proyecto.codigosAsociados
                Dim itemGroup As New ListViewGroup(c.id.ToString, c.descripcion)
                itemGroup.Name = c.id.ToString

                lstvCodigos.Groups.Add(itemGroup)

                For Each unidadRow As DataRow In c.lista_unidades_todas.Rows
                    Dim lvi As New ListViewItem()
                    lvi.Name = unidadRow("id").ToString
                    lvi.Text = unidadRow("descripcion").ToString
                    ' A box starts checked when the unit is already recorded as served by this
                    ' sheet.
                    lvi.Checked = m.unidadesServidas().Contains(CInt(lvi.Name))
                    lvi.Group = itemGroup

                    lstvCodigos.Items.Add(lvi)
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Applies the billing type in cbbTipo to m and the layout. Each case keeps only the id field
    ''' that matches the type and sets the others to Integer.MinValue. It also sets cobrada, fixes
    ''' the item combo and shows the unit list only for projects.
    ''' </summary>
    Private Sub cambiar_tipo()
        btnEditar.Enabled = True

        ' Open project or contact editors belong to the previous association, so they are closed
        ' before it changes.
        cerrar_si_se_puede(f_proyecto)
        cerrar_si_se_puede(f_cliente)

        Select Case CInt(cbbTipo.SelectedValue)
            Case HojaTrabajo.TipoCobro.Contrato
                labelAsociacion.Text = "Cliente:"
                m.proyecto = Integer.MinValue
                m.venta = Integer.MinValue
                If Not IsNothing(m.ref_cliente) Then
                    lblAsociacion.Text = m.ref_cliente.nombre_completo
                Else
                    lblAsociacion.Text = ""
                End If
                m.cobrada = False

                ' Assigning the item combo here fires its handler when inicializado is True, which
                ' also updates m.rubro_proyecto and marks the form modified.
                cbbRubro.SelectedValue = RubroProyecto.NINGUNO
                cbbRubro.Enabled = False

                grCodigosReferencia.Visible = False
                ' With the unit list hidden, the image group takes both layout rows; for projects
                ' it shrinks back to one.
                tlpBase.SetRowSpan(grImagenes, 2)
                lstvCodigos.Clear()

            Case HojaTrabajo.TipoCobro.Cliente
                labelAsociacion.Text = "Cliente:"
                m.proyecto = Integer.MinValue
                m.venta = Integer.MinValue
                If Not IsNothing(m.ref_cliente) Then
                    lblAsociacion.Text = m.ref_cliente.nombre_completo
                Else
                    lblAsociacion.Text = ""
                End If
                ' Cliente is the only type that marks the sheet as charged; every other case sets
                ' cobrada to False.
                m.cobrada = True

                cbbRubro.SelectedValue = RubroProyecto.NINGUNO
                cbbRubro.Enabled = False

                grCodigosReferencia.Visible = False
                tlpBase.SetRowSpan(grImagenes, 2)
                lstvCodigos.Clear()

            Case HojaTrabajo.TipoCobro.Proyecto
                labelAsociacion.Text = "Proyecto:"
                m.cliente = Integer.MinValue
                m.venta = Integer.MinValue
                If Not IsNothing(m.ref_proyecto) Then
                    lblAsociacion.Text = m.ref_proyecto.nombre_completo
                Else
                    lblAsociacion.Text = ""
                End If
                m.cobrada = False

                ' Project sheets start with the item configured in the session parameters, and the
                ' user may change it.
                cbbRubro.SelectedValue = Sesion.parametros.rubro_hojas
                cbbRubro.Enabled = True

                lstvCodigos.Clear()
                llenar_unidades_proyecto()
                grCodigosReferencia.Visible = True
                tlpBase.SetRowSpan(grImagenes, 1)


            Case HojaTrabajo.TipoCobro.Venta
                labelAsociacion.Text = "Venta:"
                m.cliente = Integer.MinValue
                m.proyecto = Integer.MinValue
                If Not IsNothing(m.ref_venta) Then
                    lblAsociacion.Text = m.ref_venta.numero_y_fecha
                Else
                    lblAsociacion.Text = ""
                End If
                m.cobrada = False

                cbbRubro.SelectedValue = RubroProyecto.NINGUNO
                cbbRubro.Enabled = False

                grCodigosReferencia.Visible = False
                tlpBase.SetRowSpan(grImagenes, 2)
                lstvCodigos.Clear()

        End Select
    End Sub

#End Region

#Region "Validar"
    ''' <summary>
    ''' Checks m in a fixed order, and the first failure warns, focuses the field to fix and returns
    ''' False. For example, an empty number is reported before a missing date, even when both are
    ''' missing.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"),
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        End If

        If m.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"),
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False
        End If

        ' The end date is optional and is compared only when it is set; an end date equal to the
        ' issue date is accepted.
        If m.fecha_fin <> Nothing And
            m.fecha_fin < m.fecha_emision Then
            MessageBox.Show("La fecha de finalización debe ser posterior a la fecha de emisión.",
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            txtFechaFin.Focus()
            Return False
        End If

        Dim tiposCobro = m.tipo_cobro
        If tiposCobro = HojaTrabajo.TipoCobro.Todos Then tiposCobro = cbbTipo.SelectedValue

        Select Case tiposCobro
            Case HojaTrabajo.TipoCobro.Proyecto
                ' Unset ids hold Integer.MinValue, so any negative value counts as "no
                ' association".
                If m.proyecto < 0 Then
                    MessageBox.Show(String.Format(My.Resources.CampoVacio, "Proyecto"),
                                            Application.ProductName,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                    btnBuscar.Focus()
                    Return False
                End If
            Case HojaTrabajo.TipoCobro.Contrato, HojaTrabajo.TipoCobro.Cliente
                If m.cliente < 0 Then
                    MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cliente"),
                                            Application.ProductName,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                    btnBuscar.Focus()
                    Return False
                End If
            Case HojaTrabajo.TipoCobro.Venta
                If m.venta < 0 Then
                    MessageBox.Show(String.Format(My.Resources.CampoVacio, "Venta"),
                                            Application.ProductName,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                    btnBuscar.Focus()
                    Return False
                End If
        End Select

        Return True
    End Function
#End Region

#Region "Guardar"

    ''' <summary>
    ''' Saves only when comprobar_datos passes. On success it writes the queued unit changes,
    ''' notifies listeners through OnActualizado and enables printing. Known failures (closed month,
    ''' closed project, duplicate number) show a message and leave the form open for corrections.
    ''' </summary>
    Protected Overrides Sub guardar()
        If comprobar_datos() Then
            Try
                If nuevo_registro Then
                    m.insert()
                    ' After the first insert the form switches to update mode, so a later save
                    ' does not insert a second row.
                    id = m.id
                    nuevo_registro = False
                Else
                    m.update()
                End If
                ' Unit changes are written after the sheet is inserted or updated.
                If quitarUnidades.Count > 0 Then m.quitarUnidades(quitarUnidades)
                If agregarUnidades.Count > 0 Then m.agregarUnidades(agregarUnidades)
                ' The queues are emptied only after a successful write, so a failed save keeps the
                ' user's pending unit changes for the next attempt.
                agregarUnidades = New HashSet(Of Integer)
                quitarUnidades = New HashSet(Of Integer)
                Text = m.titulo(nuevo_registro)

                OnActualizado(m.id)

                btnImprimir.Enabled = True

                reset(btnCerrar)
            Catch e As MesCerradoException
                MessageBox.Show(e.Message, Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            Catch e As ProyectoCerradoException
                MessageBox.Show(e.Message, Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            Catch e As LlaveDuplicadaException
                ' A duplicate key means the sheet number is taken; the number is selected so the
                ' user can type over it.
                MessageBox.Show("El número ya existe, por favor ingrese uno nuevo",
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                txtNumero.Focus()
                txtNumero.SelectAll()
            Catch e As Exception
                MessageBox.Show(e.Message,
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            End Try
        End If

    End Sub

#End Region

#Region "Imágenes"
    ''' <summary>
    ''' Returns the paths of the files in the configured image folder that match the pattern, in the
    ''' order the directory returns them.
    ''' </summary>
    Function listarImagenes(ByVal patron As String, Optional ByVal originales As Boolean = False) As List(Of String)
        Dim archivos As New List(Of String)
        Dim dir As String = Sesion.parametros.carpeta_imagenes_documentos
        Dim files() As String = Directory.GetFiles(dir, patron)

        For Each imagen As String In files
            archivos.Add(imagen)
        Next

        Return archivos
    End Function

    ''' <summary>
    ''' Renames the given images to id-1.jpg … id-n.jpg, keeping their order, so no gaps are left
    ''' after a deletion.
    ''' </summary>
    Private Sub renumerar(ByVal archivos() As String)
        ' Sorting by image number first keeps the images in their existing order when they are
        ' given the numbers 1 to n.
        Array.Sort(archivos, Function(x As String, y As String) numeroImagen(x).CompareTo(numeroImagen(y)))
        Dim r = archivos.GetLength(0)

        ' A single file is renamed directly, and only if it is not already numbered 1. For
        ' example, 7-3.jpg becomes 7-1.jpg.
        If r = 1 Then
            Dim unico As String = String.Format("{0}-1.jpg", m.id)
            If Path.GetFileName(archivos(0)) <> unico Then
                My.Computer.FileSystem.RenameFile(archivos(0), Path.GetFileName(unico))
            End If
            Return
        End If

        ' Renaming straight to id-i.jpg could clash with a file that still has its old name. Every
        ' file is therefore first given a temporary name with "_", and those names are then
        ' changed to "-". For example, 5-1, 5-3 and 5-4 become 5_1, 5_2 and 5_3, then 5-1, 5-2 and
        ' 5-3.
        Dim renombrados As New List(Of String)
        Dim nuevo As String

        For i = r To 1 Step -1
            nuevo = String.Format("{0}_{1}.jpg", m.id, i)

            My.Computer.FileSystem.RenameFile(archivos(i - 1), Path.GetFileName(nuevo))
            renombrados.Add(Path.Combine(Path.GetDirectoryName(archivos(i - 1)), nuevo))
        Next

        For Each f In renombrados
            My.Computer.FileSystem.RenameFile(f, Path.GetFileName(f).Replace("_", "-"))
        Next
    End Sub

    ''' <summary>
    ''' Reads the number after the last hyphen in the file name. "12-7.jpg" gives 7, and text that
    ''' is not a number gives 0, because TryParse leaves the result at zero.
    ''' </summary>
    Private Function numeroImagen(ByVal archivo As String) As Integer
        Dim nombre As String = Path.GetFileNameWithoutExtension(archivo)
        Dim numero As Integer
        Integer.TryParse(nombre.Substring(nombre.LastIndexOf("-") + 1), numero)
        Return numero
    End Function

    ''' <summary>
    ''' Loads each matching file into ImageList1, keyed by the number after the last hyphen in its
    ''' name. That key is the n in id-n.jpg, which the view and delete buttons use to rebuild the
    ''' file name.
    ''' </summary>
    Private Sub cargar(ByVal patron As String)
        Dim archivos() As String = Directory.GetFiles(Sesion.parametros.carpeta_imagenes_documentos, patron)
        Dim nombre As String
        Dim numero As Integer

        For Each imagen As String In archivos
            nombre = Path.GetFileNameWithoutExtension(imagen)
            numero = CInt(nombre.Substring(nombre.LastIndexOf("-") + 1, nombre.Length - nombre.LastIndexOf("-") - 1))

            Dim i As New Bitmap(Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, imagen))
            ImageList1.Images.Add(CStr(numero), i)
            i.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Clears and reloads the image list from disk, then adds one list item per image. Each item's
    ''' text and ImageKey are both the image number.
    ''' </summary>
    Sub cargarImagenes()
        ImageList1.Images.Clear()
        lstImagenes.Items.Clear()
        cargar(String.Format("{0}\{1}-*.jpg", m.tabla, m.id))

        For Each key As String In ImageList1.Images.Keys
            lstImagenes.Items.Add(New ListViewItem(key, key))
        Next
    End Sub
#End Region

#Region "Eventos de los controles"
    Private Sub EditarHojaTrabajo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_clientes)
        cerrar_si_se_puede(f_cliente)
        cerrar_si_se_puede(f_proyectos)
        cerrar_si_se_puede(f_proyecto)
        cerrar_si_se_puede(f_ventas)

        cerrar_si_se_puede(f_cotizacion)
        cerrar_si_se_puede(f_cotizaciones)
    End Sub

    ''' <summary>
    ''' Keeps the window title in step with the number as it is typed.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Text = m.titulo(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Changing the service reloads cost and price from its product, which replaces any amounts the
    ''' user typed before.
    ''' </summary>
    Private Sub cbbTipoServicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipoServicio.SelectedIndexChanged
        If inicializado Then
            m.servicio = cbbTipoServicio.SelectedValue
            Dim p As Producto = New CategoriaServicio(m.servicio).ref_producto()

            m.costo_servicio = p.costo_actual
            txtCosto.set_numero(m.costo_servicio)

            m.precio_servicio = p.precio
            If m.precio_servicio = Integer.MinValue Then m.precio_servicio = 0
            txtPrecio.set_numero(m.precio_servicio)
        End If
    End Sub

    ''' <summary>
    ''' The day count is recomputed from m, so it reflects the two dates only after each date field
    ''' has been validated.
    ''' </summary>
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m.fecha_emision = txtFecha.Fecha
            labelDias.Text = m.dias.ToString("###,###,##0;-###,###,##0")
        End If
    End Sub

    Private Sub txtFechaFin_Validated(sender As Object, e As EventArgs) Handles txtFechaFin.Validated
        If inicializado Then
            m.fecha_fin = txtFechaFin.Fecha
            labelDias.Text = m.dias.ToString("###,###,##0;-###,###,##0")
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.descripcion = txtDescripcion.Text
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If inicializado Then m.notas = txtNotas.Text
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Opens the editor for the project or the client, depending on the billing type. For Venta the
    ''' client id is Integer.MinValue, so nothing opens. An existing editor window is reused when
    ''' se_puede_abrir reports it usable; otherwise a new one is created.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If CInt(cbbTipo.SelectedValue) = HojaTrabajo.TipoCobro.Proyecto Then
            If m.proyecto <> Integer.MinValue Then
                If Not se_puede_abrir(f_proyecto) Then
                    f_proyecto = New EditarProyecto(m.proyecto)
                End If
                f_proyecto.Show()
                f_proyecto.Focus()
            End If
        Else
            If m.cliente <> Integer.MinValue Then
                If Not se_puede_abrir(f_cliente) Then
                    f_cliente = New EditarContacto(m.cliente, "")
                End If
                f_cliente.Show()
                f_cliente.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the search window for the current billing type. The chosen record comes back through
    ''' cliente_seleccionado, proyecto_seleccionado or venta_seleccionada.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Select Case CInt(cbbTipo.SelectedValue)
            Case HojaTrabajo.TipoCobro.Proyecto
                If Not se_puede_abrir(f_proyectos) Then
                    f_proyectos = New BusquedaProyectos(Integer.MinValue)
                End If
                f_proyectos.Show()
                f_proyectos.Focus()

            Case HojaTrabajo.TipoCobro.Contrato, HojaTrabajo.TipoCobro.Cliente
                If Not se_puede_abrir(f_clientes) Then
                    f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
                End If
                f_clientes.Show()
                f_clientes.Focus()

            Case HojaTrabajo.TipoCobro.Venta
                If Not se_puede_abrir(f_ventas) Then
                    f_ventas = New BusquedaVentas()
                End If
                f_ventas.Show()
                f_ventas.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The quote search receives the sheet itself, and the chosen quote comes back through
    ''' cotizacion_seleccionada.
    ''' </summary>
    Private Sub btnBuscarCotizacion_Click(sender As Object, e As EventArgs) Handles btnBuscarCotizacion.Click
        Dim id As Integer
        If m.tipo_cobro = HojaTrabajo.TipoCobro.Proyecto Then
            id = m.ref_proyecto.cliente
        Else
            id = m.cliente
        End If

        If Not se_puede_abrir(f_cotizaciones) Then
            f_cotizaciones = New BusquedaCotizaciones(m)
        End If
        f_cotizaciones.Show()
        f_cotizaciones.Focus()
    End Sub

    Private Sub btnEditarCotizacion_Click(sender As Object, e As EventArgs) Handles btnEditarCotizacion.Click
        If Not se_puede_abrir(f_cotizacion) Then
            f_cotizacion = New EditarCotizacion(m.cotizacion)
        End If
        f_cotizacion.Show()
        f_cotizacion.Focus()
    End Sub

    ''' <summary>
    ''' Unlinks the quote and closes its editor. modificado is set by hand because no bound control
    ''' changed.
    ''' </summary>
    Private Sub btnQuitarCotizacion_Click(sender As Object, e As EventArgs) Handles btnQuitarCotizacion.Click
        m.cotizacion = Integer.MinValue
        lblCotizacion.Text = ""
        btnEditarCotizacion.Enabled = False
        btnQuitarCotizacion.Enabled = False
        cerrar_si_se_puede(f_cotizacion)

        modificado = True
    End Sub

    ''' <summary>
    ''' Hours, cost and price are copied into m on Validated, that is, when focus leaves the field,
    ''' not on each keystroke.
    ''' </summary>
    Private Sub txtHoras_Validated(sender As Object, e As EventArgs) Handles txtHoras.Validated
        If inicializado Then m.horas = txtHoras.Numero
    End Sub

    ''' <summary>
    ''' Skipped while loading; cargar_datos and inicializar call cambiar_tipo themselves.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then cambiar_tipo()
    End Sub

    Private Sub cbbEncargado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEncargado.SelectedIndexChanged
        If inicializado Then m.encargado = cbbEncargado.SelectedValue
    End Sub

    Private Sub txtCosto_Validated(sender As Object, e As EventArgs) Handles txtCosto.Validated
        If inicializado Then m.costo_servicio = txtCosto.Numero
    End Sub

    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        If inicializado Then m.precio_servicio = txtPrecio.Numero
    End Sub

    Private Sub cbbRubro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubro.SelectedIndexChanged
        If inicializado Then
            m.rubro_proyecto = nz_integer(cbbRubro.SelectedValue)
            Me.modificado = True
        End If
    End Sub

    Private Sub chkCotizar_CheckedChanged(sender As Object, e As EventArgs) Handles chkCotizar.CheckedChanged
        If inicializado Then m.cotizar = chkCotizar.Checked
    End Sub

    Private Sub chkCerrada_CheckedChanged(sender As Object, e As EventArgs) Handles chkCerrada.CheckedChanged
        If inicializado Then
            m.cerrada = chkCerrada.Checked
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub

    ''' <summary>
    ''' Adding requires three things: the user may change the sheet if it is closed, an image folder
    ''' is configured, and the sheet has been saved, because the file name uses m.id.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAgregarImagen.Click
        If m.estaCerrada And Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.AbrirHojasTrabajo) Then
            MessageBox.Show("No tiene permiso de modificar hojas de trabajo cerradas.",
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Exit Sub
        End If

        If String.IsNullOrEmpty(Sesion.parametros.carpeta_imagenes_documentos) Then
            MessageBox.Show("Para agregar imágenes debe configurar una carpeta de imágenes en Hojas de Servicio->Configuración->Imágenes.",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If nuevo_registro Then
            MessageBox.Show("Debe guardar la hoja de trabajo antes de agregar imágenes.",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim archivo As New OpenFileDialog
        archivo.Title = Application.ProductName
        archivo.InitialDirectory = Application.ExecutablePath
        archivo.RestoreDirectory = True

        If archivo.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim a As String = archivo.FileName

            ' Looks for the first free number. If id-1.jpg and id-2.jpg exist, n ends at 3 and the
            ' file is copied as table\id-3.jpg.
            Dim n As Integer = 1
            If File.Exists(a) Then
                Dim i As String = String.Format("{0}\{1}-1.jpg", m.tabla, m.id)
                While File.Exists(Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, i))
                    n += 1
                    i = String.Format("{0}\{1}-{2}.jpg", m.tabla, m.id, n)
                End While

                My.Computer.FileSystem.CopyFile(a, Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, i), True)
            End If

            If Not String.IsNullOrEmpty(a) Then
                ' The caption and key are the same n used in the file name, so view and delete can
                ' rebuild the path from the key.
                Dim caption As String = n
                Using img As Image = Image.FromFile(a)
                    ' The list keeps a copy: under Mono it reads the image only when it is first drawn,
                    ' after img is disposed.
                    ImageList1.Images.Add(caption, New Bitmap(img))
                End Using
                lstImagenes.Items.Add(New ListViewItem(caption, caption))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens each checked image with the program the system associates with .jpg files, and warns
    ''' for any file that no longer exists.
    ''' </summary>
    Private Sub btnVerImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerImagen.Click
        If lstImagenes.CheckedItems.Count = 0 Then Exit Sub

        Dim im As IConImagen = m
        Dim archivo As String

        For Each item As ListViewItem In lstImagenes.CheckedItems
            Me.Cursor = Cursors.WaitCursor
            archivo = String.Format("{0}\{1}-{2}.jpg", im.tabla, im.id, item.ImageKey)
            archivo = Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, archivo)

            If File.Exists(archivo) Then
                Process.Start(archivo)
            Else
                MessageBox.Show(String.Format("No se pudo abrir la imagen {0}", archivo),
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
            Me.Cursor = Cursors.Default
        Next
    End Sub

    ''' <summary>
    ''' Deletes the checked images after the permission check and a confirmation whose wording
    ''' depends on whether the list holds one image or more.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEliminarImagen.Click
        If lstImagenes.CheckedItems.Count = 0 Then Exit Sub

        If m.estaCerrada And Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.AbrirHojasTrabajo) Then
            MessageBox.Show("No tiene permiso de modificar hojas de trabajo cerradas.",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim total As Integer = ImageList1.Images.Count
        If total > 1 Then
            If DialogResult.No = MessageBox.Show("¿Desea eliminar las imágenes seleccionadas?",
                                                 My.Application.Info.Title,
                                                 MessageBoxButtons.YesNo,
                                                 MessageBoxIcon.Question) Then
                Exit Sub
            End If
        Else
            If DialogResult.No = MessageBox.Show("¿Desea eliminar todas las imágenes asociadas a este equipo?" & vbCrLf &
                                                 "(Puede ver varias a la vez seleccionando con CTRL + click o CTRL + B)",
                                                 My.Application.Info.Title,
                                                 MessageBoxButtons.YesNo,
                                                 MessageBoxIcon.Question) Then
                Exit Sub
            End If
        End If

        Dim im As IConImagen = m
        Dim f As String

        ' Each entry is removed from the list before its file is deleted. A failure is shown and
        ' the loop continues with the next checked item.
        For Each item As ListViewItem In lstImagenes.CheckedItems
            f = String.Format("{0}\{1}-{2}.jpg", im.tabla, im.id, item.ImageKey)
            Try
                ImageList1.Images.RemoveByKey(item.ImageKey)
                item.Remove()
                My.Computer.FileSystem.DeleteFile(Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, f))
            Catch ex As Exception
                MessageBox.Show(ex.Message,
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            End Try
        Next

        ' Renumbering closes the gaps left on disk, and reloading afterwards makes the list keys
        ' match the new file names.
        f = String.Format("{0}\{1}-*", im.tabla, im.id)
        renumerar(listarImagenes(f).ToArray)
        renumerar(listarImagenes(f, True).ToArray)

        cargarImagenes()
    End Sub

#End Region

    Private Sub EditarHojaTrabajo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+P prints only when printing is enabled, that is, once the sheet exists in the
        ' database.
        If e.KeyCode = Keys.P And e.Control Then
            If btnImprimir.Enabled Then
                imprimir()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Records a unit toggle for the next save, and the latest toggle for a unit wins. Checking
    ''' unit 12 adds it to agregarUnidades; unchecking it afterwards moves it to quitarUnidades
    ''' only.
    ''' </summary>
    Private Sub lstvCodigos_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lstvCodigos.ItemChecked
        If inicializado Then
            modificado = True
            Dim unidadId As Integer = CInt(e.Item.Name)

            If e.Item.Checked Then
                agregarUnidades.Add(unidadId)
                If quitarUnidades.Contains(unidadId) Then quitarUnidades.Remove(unidadId)
            Else
                quitarUnidades.Add(unidadId)
                If agregarUnidades.Contains(unidadId) Then agregarUnidades.Remove(unidadId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imprime la hoja de trabajo
    ''' </summary>
    Private WithEvents ImpresionHoja As New InlineReportSlot
    ''' <summary>
    ''' Prepares the "hojas_trabajo" report layout for m. It also provides an "Imagenes" data
    ''' source, a one-column table with one row per image path of this sheet. Rendering finishes in
    ''' ImpresionHoja_RenderCompleted. Any error is shown and the cursor is restored.
    ''' </summary>
    Private Sub imprimir()
        Me.Cursor = Cursors.WaitCursor
        Try
            Formato.preparar(ReportManager1, ImpresionHoja, m.impresion, "hojas_trabajo")

            Dim patron As String = String.Format("{0}\{1}-*", m.tabla, m.id)
            Dim imagenes As New DataTable
            imagenes.Columns.Add("imagen")

            Dim dir As String = Sesion.parametros.carpeta_imagenes_documentos
            Dim files() As String = Directory.GetFiles(dir, patron)

            For Each imagen As String In files
                imagenes.Rows.Add(Path.Combine(dir, imagen))
            Next

            ReportManager1.DataSources("Imagenes") = imagenes

            ImpresionHoja.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImpresionCompra_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs)

    End Sub

    ''' <summary>
    ''' Shows the rendered report in a preview window owned by this form. The window's Export action
    ''' is sent to exportar_excel.
    ''' </summary>
    Private Sub ImpresionHoja_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionHoja.RenderCompleted
        Dim f As New PreviewReport(ImpresionHoja)
        f.Icon = My.Resources.reportes
        AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        f.Show(Me)
    End Sub

    ''' <summary>
    ''' Marking the action handled stops the viewer's built-in export; the report's "Datos" source
    ''' is exported through the session helper instead.
    ''' </summary>
    Private Sub exportar_excel(ByVal sender As Object, ByVal e As ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "HojaTrabajo")
    End Sub

    ''' <summary>
    ''' Raised both by the client search list and by the client editor, so the label is re-read from
    ''' a fresh Contacto in either case.
    ''' </summary>
    Public Sub cliente_seleccionado(ByVal id As Object) Handles f_clientes.Actualizado, f_cliente.Actualizado
        m.cliente = CInt(id)
        lblAsociacion.Text = New Contacto(CInt(id)).nombre_completo
        modificado = True
    End Sub

    ''' <summary>
    ''' A new project brings new units, so the unit list is rebuilt from it.
    ''' </summary>
    Public Sub proyecto_seleccionado(ByVal proyecto As Proyecto) Handles f_proyectos.seleccionado
        m.proyecto = proyecto.id
        lblAsociacion.Text = proyecto.nombre_completo
        llenar_unidades_proyecto()
        modificado = True
    End Sub

    Public Sub venta_seleccionada(ByVal id As Object) Handles f_ventas.seleccionado
        m.venta = CInt(id)
        lblAsociacion.Text = m.ref_venta.numero_y_fecha
        modificado = True
    End Sub

    ''' <summary>
    ''' Only the first id of the selection is linked to the sheet.
    ''' </summary>
    Public Sub cotizacion_seleccionada(ByVal ids As List(Of Integer)) Handles f_cotizaciones.seleccionado
        m.cotizacion = ids(0)
        lblCotizacion.Text = m.ref_cotizacion.numero_con_fecha
        btnEditarCotizacion.Enabled = True
        btnQuitarCotizacion.Enabled = True

        modificado = True
    End Sub

    ''' <summary>
    ''' The linked quote was edited, not replaced, so only its label is refreshed and the sheet is
    ''' not marked as modified.
    ''' </summary>
    Public Sub cotizacion_actualizada(ByVal id As Object) Handles f_cotizacion.Actualizado
        lblCotizacion.Text = m.ref_cotizacion.numero_con_fecha
        btnEditarCotizacion.Enabled = True
        btnQuitarCotizacion.Enabled = True
    End Sub
End Class
End Namespace
