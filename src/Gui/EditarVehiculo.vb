' Edits one vehicle record in a dialog. The constructor fills the brand and type lists, then
' either builds a new vehicle from the controls' default values or loads an existing one by id.
' Once inicializado is set, the event handlers copy each edit into the shared m_vehiculo object.
' guardar then writes that object with an insert or an update, depending on whether the record is
' new.
Imports DORSANIA.General.Controles
Imports DORSANIA.Dal.EntidadDatos

Namespace Gui
Public Class EditarVehiculo
    Private m_vehiculo As Vehiculo
    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Size = New Size(440, 310)
        Me.id = id
        ' Integer.MinValue is the default id and marks a new record; any other value is loaded
        ' from the data layer.
        nuevo_registro = id = Integer.MinValue
        ' The combos must be filled before inicializar, because it reads their SelectedValue for
        ' the vehicle's defaults.
        llenar_combos()

        ' New vehicles get the current year and 5 doors as defaults; the minimums are set before
        ' those values are assigned.
        textModelo.Minimo = 1920
        textModelo.Numero = DateTime.Today.Year
        textPuertas.Minimo = 1
        textPuertas.Numero = 5

        ' Agregar cualquier inicialización después de la llamada a InitializeComponent().
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        Text = m_vehiculo(nuevo_registro)

        Icon = My.Resources.inventario

        ' This is set last so that change events raised while filling or loading the controls do
        ' not write into m_vehiculo.
        inicializado = True

    End Sub

    Private Sub inicializar()
        m_vehiculo = New Vehiculo
        m_vehiculo.linea = comboMarca.SelectedValue
        m_vehiculo.tipo = comboTipo.SelectedValue
        m_vehiculo.puertas = textPuertas.Numero
        m_vehiculo.modelo = textModelo.Numero


    End Sub

    Private Sub cargar_datos()
        m_vehiculo = New Vehiculo(id)
        ' An existing record opens with Save disabled.
        btnGuardar.Enabled = False
        With m_vehiculo
            textPlacas.Text = .placa
            comboMarca.SelectedValue = .linea
            comboTipo.SelectedValue = .tipo
            txtColor.Text = .color
            textPuertas.Numero = .puertas
            textModelo.Numero = .modelo
        End With

    End Sub

    Private Sub llenar_combos()
        Dim dv As DataView
        dv = New DataView(LineaVehiculo.lista)
        ' Both lists are sorted by name, while the bound value is the row id.
        dv.Sort = "nombre"
        With comboMarca
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = dv
        End With

        Dim dv2 As DataView
        dv2 = New DataView(TipoVehiculo.lista)
        dv2.Sort = "nombre"
        With comboTipo
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = dv2
        End With


    End Sub

    Protected Overrides Sub guardar()
        ' The plate number is the only required field; an empty one aborts the save and focuses
        ' the plate box.
        If String.IsNullOrEmpty(m_vehiculo.placa) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Placas"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            textPlacas.Focus()
            Return
        End If

        Try
            If nuevo_registro Then
                m_vehiculo.insert()
                ' After the first insert, the generated id is kept and the flag is cleared, so
                ' later saves from this dialog run an update instead.
                id = m_vehiculo.id
                nuevo_registro = False
            Else
                m_vehiculo.update()
            End If
            OnActualizado(m_vehiculo.id)
            Text = m_vehiculo(nuevo_registro)
            reset(textPlacas)
        Catch e As Dal.LlaveDuplicadaException
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textPlacas.Focus()
            textPlacas.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' Text edits reach the vehicle on every keystroke, and the title is refreshed each time.
    ''' </summary>
    Private Sub textPlacas_TextChanged(sender As Object, e As EventArgs) Handles textPlacas.TextChanged
        If inicializado Then
            m_vehiculo.placa = textPlacas.Text
            Text = m_vehiculo(nuevo_registro)
        End If
    End Sub

    Private Sub txtColor_TextChanged(sender As Object, e As EventArgs) Handles txtColor.TextChanged
        If inicializado Then
            m_vehiculo.color = txtColor.Text
            Text = m_vehiculo(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' The numeric fields are copied only after their control passes validation.
    ''' </summary>
    Private Sub textModelo_Validated(sender As Object, e As EventArgs) Handles textModelo.Validated
        If inicializado Then
            m_vehiculo.modelo = textModelo.Numero
        End If
    End Sub

    Private Sub textPuertas_Validated(sender As Object, e As EventArgs) Handles textPuertas.Validated
        If inicializado Then
            m_vehiculo.puertas = textPuertas.Numero
        End If
    End Sub

    Private Sub comboTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboTipo.SelectedIndexChanged
        If inicializado Then
            m_vehiculo.tipo = comboTipo.SelectedValue
        End If
    End Sub

    Private Sub comboMarca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboMarca.SelectedIndexChanged
        If inicializado Then
            m_vehiculo.linea = comboMarca.SelectedValue
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
