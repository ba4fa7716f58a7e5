' A Windows form that creates or edits one bank account record held in m_cuenta. The constructor
' decides between new and existing from whether an id was passed. The Load handler fills the three
' combo boxes, then either seeds defaults or copies the stored values into the controls. Once the
' inicializado flag is set, each control's change handler writes its value back into m_cuenta.
' guardar checks that number and name are filled, inserts or updates, raises the update
' notification and closes.
Namespace Gui
Public Class EditarCuentaBancaria
    ''' <summary>
    ''' The single account instance that every handler reads from or writes to and that guardar
    ''' persists.
    ''' </summary>
    Dim m_cuenta As CuentaBancaria

    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        InitializeComponent()

        txtOrden.Minimo = 0
        ' Int32.MinValue marks that no id was given, so calling without an argument opens the form
        ' for a new record.
        nuevo_registro = (id = Int32.MinValue)
        Me.id = id
        m_cuenta = New CuentaBancaria(id)

        ' The company selector and its label are hidden when Empresa.unica is true.
        cbbEmpresa.Visible = Not Empresa.unica
        lblEmpresa.Visible = cbbEmpresa.Visible
        Size = New Size(490, 335)
    End Sub

    Private Sub EditarCuentaBancaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargar_cbbs()

        ' For a new record, inicializado is still false, so the change handlers ignore these
        ' control assignments; each default is therefore copied into m_cuenta explicitly.
        If nuevo_registro Then
            cbbBanco.SelectedIndex = 0
            m_cuenta.banco = cbbBanco.SelectedValue

            cbbMoneda.SelectedIndex = 0
            m_cuenta.moneda = cbbMoneda.SelectedValue

            m_cuenta.orden = CuentaBancaria.siguiente_orden()
            txtOrden.Numero = m_cuenta.orden

            m_cuenta.empresa = Sesion.empresa.id
            cbbEmpresa.SelectedValue = m_cuenta.empresa

            m_cuenta.fiscal = True
            chbFiscal.Checked = m_cuenta.fiscal
        Else
            txtNumero.Text = m_cuenta.numero
            txtNombre.Text = m_cuenta.nombre
            cbbBanco.SelectedValue = m_cuenta.banco
            cbbMoneda.SelectedValue = m_cuenta.moneda
            txtOrden.Numero = m_cuenta.orden
            cbbEmpresa.SelectedValue = m_cuenta.empresa
            chbFiscal.Checked = m_cuenta.fiscal
        End If
        ' The title is computed after the fields are loaded because titulo takes them from
        ' m_cuenta.
        Text = m_cuenta.titulo(nuevo_registro)
        ' This is set last so that the control events raised while filling the form above do not
        ' write back into m_cuenta.
        inicializado = True
    End Sub

    Private Sub cargar_cbbs()
        With cbbBanco
            .DataSource = Banco.lista_completa
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        With cbbMoneda
            .DataSource = Moneda.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        With cbbEmpresa
            .DataSource = Empresa.lista_combo
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Protected Overrides Sub guardar()
        ' Validation reads m_cuenta rather than the text boxes, so it depends on the TextChanged
        ' handlers having copied the text.
        If String.IsNullOrEmpty(m_cuenta.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m_cuenta.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If

        Try
            If nuevo_registro Then
                m_cuenta.insert()
            Else
                m_cuenta.update()
            End If
            OnActualizado(m_cuenta.id)
            Close()
        Catch e As Dal.Exception
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_cuenta.numero = txtNumero.Text
            Text = m_cuenta.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m_cuenta.nombre = txtNombre.Text
            Text = m_cuenta.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub cbbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBanco.SelectedIndexChanged
        If inicializado Then
            m_cuenta.banco = cbbBanco.SelectedValue
            Text = m_cuenta.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub cbbBanco_TextUpdate(sender As Object, e As EventArgs) Handles cbbBanco.TextUpdate
        ' When the typed bank text is emptied, the selection is set by value 0 instead of keeping
        ' the previous bank.
        If inicializado AndAlso String.IsNullOrEmpty(cbbBanco.Text) Then
            cbbBanco.SelectedValue = 0
        End If
    End Sub

    Private Sub cbbMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMoneda.SelectedIndexChanged
        ' Only number, name and bank changes refresh the window title; currency, order, company
        ' and fiscal changes do not.
        If inicializado Then m_cuenta.moneda = cbbMoneda.SelectedValue
    End Sub

    Private Sub txtOrden_Validated(sender As Object, e As EventArgs) Handles txtOrden.Validated
        ' The order reaches m_cuenta only when the field passes validation on losing focus, not on
        ' each keystroke.
        If inicializado Then m_cuenta.orden = txtOrden.Numero
    End Sub

    Private Sub cbbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEmpresa.SelectedIndexChanged
        If inicializado Then m_cuenta.empresa = cbbEmpresa.SelectedValue
    End Sub

    Private Sub chbFiscal_CheckedChanged(sender As Object, e As EventArgs) Handles chbFiscal.CheckedChanged
        If inicializado Then m_cuenta.fiscal = chbFiscal.Checked
    End Sub
End Class
End Namespace
