' Sets up the contact editing form. The constructor first binds every lookup combo box. It then
' either seeds a blank Contacto with default values or loads an existing one into the controls. It
' hides the employment tabs when the current user lacks the employee permission, and last switches
' the person-only fields on or off depending on whether the record looks like a company.
' m_contacto is the single object the controls read from and write to, and nuevo_registro records
' which path was taken.
Imports Q3.Especializacion
Imports DORSANIA.General.Controles

Imports DORSANIA.Dal.Pg
Imports Q3.Extensiones.Strings
Imports DORSANIA.My.Resources
Imports Q3.Extensiones.Objetos
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Partial Public Class EditarContacto
	Inherits FormEdicion

	''' <summary>
	''' An id_cliente of Integer.MinValue means a new record. A non-empty _nombre overwrites the
	''' name for both new and existing contacts, after any load.
	''' </summary>
	Sub New(Optional ByVal id_cliente As Integer = Integer.MinValue, Optional ByVal _nombre As String = "")
		

		' This call is required by the designer.
		Me.InitializeComponent()
		Size = New Size(675, 625)

		Me.id = id_cliente
		' The combos are bound before loading so that the SelectedValue assignments in
		' cargar_datos have rows to match.
		cargar_cbbs()
		' For example, New EditarContacto() with no arguments gives nuevo_registro = True.
		nuevo_registro = id_cliente = Integer.MinValue
		If nuevo_registro Then
			m_contacto = New Contacto(Integer.MinValue)
			' A new contact takes whatever sex the combo shows at this point, and neutral
			' placeholders for price list, segment, municipality and seller.
			m_contacto.sexo = CStr(cbbSexo.SelectedItem)
			m_contacto.lista_precios = ListaPrecios.NoAsignada
			m_contacto.segmento = "< no asignado >"
			m_contacto.municipio = 0
			m_contacto.vendedor = Vendedor.Ninguno
		Else
			m_contacto = New Contacto(id_cliente)
			Me.cargar_datos()
			' The photo and contracts buttons are enabled only when an existing id is loaded.
			btnAsignarFoto.Enabled = True
			btnContratos.Enabled = True
		End If

		' Without the Empleados permission, both employment tabs are removed by key. With it, work
		' data is loaded only for existing records.
		If Not Permiso.permitido(Usuario.id_por_usuario(ConnString.usuario), Tarea.Tareas.Empleados) Then
			tabCliente.TabPages.RemoveByKey("pgLaborales")
			tabCliente.TabPages.RemoveByKey("pgIGSS")
		Else
			If Not nuevo_registro Then
				cargarDatosTrabajo()
			End If
		End If

		If Not String.IsNullOrEmpty(_nombre) Then
			m_contacto.nombres = _nombre
			txtNombres.Text = m_contacto.nombres
		End If

		' The window title comes from Contacto's default property indexed by nuevo_registro.
		Me.Text = m_contacto(nuevo_registro)

		es_empresa()

		Me.Icon = clientes
		' Set only after every control has been filled, marking the end of setup.
		inicializado = True

	End Sub

	Private WithEvents f_contratos As ContratosTrabajo
	Private WithEvents f_imagen As SeleccionarImagen
	Private WithEvents f_fecha As SeleccionarFecha

	Private Sub cargar_datos()
		With m_contacto
			txtEmpresa.Text = .empresa
			txtNombres.Text = .nombres
			txtApellidos.Text = .apellidos
			txtNacimiento.Text = Utilidades.fix(.nacimiento, False, False)
			cbbTitulo.SelectedValue = .titulo
			cbbSexo.Text = .sexo
			cbbLista.SelectedValue = .lista_precios
			txtUltima.fecha = .ultima_actualizacion
			cbbVendedor.SelectedValue = .vendedor

			txtDpi.Text = .dpi
			cbbMunicipioDpi.SelectedValue = .municipio_dpi
			txtEstadoCivil.Text = .estado_civil
			txtNacionalidad.Text = .nacionalidad
			cbbBanco.SelectedValue = .banco
			txtCuenta.Text = .cuenta_bancaria
			chkAhorro.Checked = .cuenta_es_ahorro

			cbbNivelAcademico.SelectedValue = .nivel_academico
			txtTituloObtenido.Text = .titulo_obtenido
			cbbIdioma.SelectedValue = .idioma
			cbbPueblo.SelectedValue = .pueblo_pertenencia
			txtCodigoEmpleado.Text = .codigo
			cbbCodigoOcupacion.SelectedValue = .codigo_ocupacion

			Dim archivo As String = ""
			' Any exception while locating the image file is swallowed, so archivo stays empty, no
			' picture is shown and the form still opens.
			Try
				archivo = Sesion.archivoImagen(m_contacto)
			Catch ex As Exception

			End Try

			If Not String.IsNullOrEmpty(archivo) Then
				picFoto.ImageLocation = archivo
			End If

			txtIgss.Text = .codigo_igss
			txtIgssPrimerNombre.Text = .igss_primer_nombre
			txtIgssSegundoNombre.Text = .igss_segundo_nombre
			txtIgssPrimerApellido.Text = .igss_primer_apellido
			txtIgssSegundoApellido.Text = .igss_segundo_apellido
			txtIgssApellidoCasada.Text = .igss_apellido_casada
			txtIgssCodigoOcupacion.Text = .igss_codigo_actividad
			chkTemporal.Checked = .igss_trabajador_temporal
			chkParcial.Checked = .igss_tiempo_contrato_parcial

			txtDireccion.Text = .direccion
			txtZona.Text = .zona
			txtDireccion2.Text = .direccion2
			cbbMunicipio.SelectedValue = .municipio
			txtTelefono.Text = .telefono
			txtCelular.Text = .celular
			txtFax.Text = .fax
			txtEmail.Text = .email
			txtEmailAlterno.Text = .email_alterno

			txtNit.Text = .nit
			txtNombreFac.Text = .nombre_factura

			txtDireccionFac.Text = .direccion_factura

			txtTelefonoFactura.Text = .telefono_factura

			txtNombreContactoCobros.Text = .nombre_contacto_cobros
			txtTelContactoCobros.Text = .telefono_contacto_cobros
			txtEmailContactoCobros.Text = .email_contacto_cobros
			txtDireccionCobros.Text = .direccion_cobro
			txtZonaCobros.Text = .zona_cobro
			txtDireccion2Cobros.Text = .direccion2_cobro
			cbbMunicipioCobros.SelectedValue = .municipio_cobro
			txtObservacionesCobros.Text = .observaciones_cobro

			txtDirEnvio.Text = .direccion_envio
			txtZonaEnvio.Text = .zona_envio
			txtDir2Envio.Text = .direccion2_envio
			cbbMunicipioEnvio.SelectedValue = .municipio_envio
			txtObservaciones.Text = .observaciones_envios

			txtNotas.Text = .notas
		End With
	End Sub

	''' <summary>
	''' Each combo gets its own DataView. Binding several combos to the same view would make them
	''' share one currency position, so picking a municipality in one would move the others.
	''' </summary>
	Private Sub cargar_cbbs()
		Dim dw As DataView

		dw = New DataView(ListaPrecios.lista_combobox())
		With cbbLista
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Vendedor.lista())
		dw.Sort = "nombre"
		With cbbVendedor
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Titulo.lista())
		dw.Sort = "id ASC"
		With cbbTitulo
			.DataSource = dw
			.DisplayMember = "id"
			.ValueMember = "id"
		End With

		With cbbBanco
			.DataSource = Banco.lista_completa()
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Municipio.lista())
		dw.Sort = "nombre ASC"
		With cbbMunicipioDpi
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Municipio.lista())
		dw.Sort = "nombre ASC"

		With cbbMunicipio
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Municipio.lista())
		dw.Sort = "nombre ASC"
		With cbbMunicipioEnvio
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		dw = New DataView(Municipio.lista())
		dw.Sort = "nombre ASC"
		With cbbMunicipioCobros
			.DataSource = dw
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		With cbbPueblo
			' The codes are cast to integer for ordering, so "2" sorts before "10". Pueblo and
			' nivel académico preselect their first row, while idioma and ocupación start with no
			' selection (-1).
			.DataSource = Query.tabla("SELECT codigo, descripcion FROM clases WHERE clase='mintrab.pueblo_pertenencia' ORDER BY codigo::integer", "tabla")
			.DisplayMember = "descripcion"
			.ValueMember = "codigo"
			.SelectedIndex = 0
		End With

		With cbbNivelAcademico
			.DataSource = Query.tabla("SELECT codigo, descripcion FROM clases WHERE clase='mintrab.nivel_academico' ORDER BY codigo::integer", "tabla")
			.DisplayMember = "descripcion"
			.ValueMember = "codigo"
			.SelectedIndex = 0
		End With

		With cbbIdioma
			.DataSource = Query.tabla("SELECT codigo, descripcion FROM clases WHERE clase='mintrab.comunidad_linguistica' ORDER BY codigo::integer", "tabla")
			.DisplayMember = "descripcion"
			.ValueMember = "codigo"
			.SelectedIndex = -1
		End With

		With cbbCodigoOcupacion
			' The display text joins code and description, for example "1234 description", while
			' the value stays the bare code.
			.DataSource = Query.tabla("SELECT codigo, codigo || ' ' || descripcion AS descripcion FROM clases WHERE clase='mintrab.codigo_ocupacion' ORDER BY codigo::integer", "tabla")
			.DisplayMember = "descripcion"
			.ValueMember = "codigo"
			.SelectedIndex = -1
		End With
	End Sub

	''' <summary>
	''' A record counts as a company when nombres is empty and empresa is not. In that case sex and
	''' birth date are cleared, disabled and greyed; otherwise both are re-enabled with the normal
	''' window background.
	''' </summary>
	Private Sub es_empresa()
		If String.IsNullOrEmpty(m_contacto.nombres) And Not String.IsNullOrEmpty(m_contacto.empresa) Then
			cbbSexo.Text = String.Empty
			txtNacimiento.Text = String.Empty
			cbbSexo.Enabled = False
			txtNacimiento.Enabled = False
			cbbSexo.BackColor = SystemColors.Control
			txtNacimiento.BackColor = SystemColors.Control
		Else
			cbbSexo.Enabled = True
			txtNacimiento.Enabled = True
			cbbSexo.BackColor = SystemColors.Window
			txtNacimiento.BackColor = SystemColors.Window
		End If
	End Sub
End Class
End Namespace
