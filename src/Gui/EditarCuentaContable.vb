' Form for creating or editing one ledger account. The constructors decide whether the record is
' new, set the parent and fill the combo boxes. Load either seeds a new account with defaults or
' copies the stored account into the controls, and only then sets inicializado. The change
' handlers copy control values back into m_cuenta only after inicializado is True, so filling the
' controls from code doesn't overwrite the account. guardar checks the code and name, then inserts
' or updates, raises OnActualizado and closes.
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarCuentaContable
    Inherits FormEdicion


    ''' <summary>
    ''' Account being edited: the handlers write control values into it and guardar persists it.
    ''' </summary>
    Private m_cuenta As CuentaContable

    Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        nuevo_registro = True
        ' Integer.MinValue means there is no stored id. Padre 0 means no parent, so Load skips
        ' copying parent settings.
        id = Integer.MinValue
        m_cuenta = New CuentaContable(id)
        m_cuenta.padre = 0

        cargar_cbbs()
        Me.Size = New Size(500, 260)
        Me.Icon = My.Resources.catalogo
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub New(padre As Integer, Optional id As Integer = Integer.MinValue)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' For example, New(5) prepares a new child of account 5, while New(5, 12) loads account 12
        ' for editing.
        nuevo_registro = (id = Integer.MinValue)
        Me.id = id
        m_cuenta = New CuentaContable(id)
        m_cuenta.padre = padre

        cargar_cbbs()
        Me.Size = New Size(500, 260)
        Me.Icon = My.Resources.catalogo
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub cargar_cbbs()
        With cbbSaldo
            .DataSource = CuentaContable.lista_saldos()
            .ValueMember = "saldo"
            .DisplayMember = "saldo"
            ' These defaults are what Load converts with traducir_saldo and traducir_tipo for a
            ' new account without a parent.
            .SelectedValue = "Deudor"
        End With
        With cbbTipo
            .DataSource = CuentaContable.lista_tipos()
            .ValueMember = "tipo"
            .DisplayMember = "tipo"
            .SelectedValue = "Balance"
        End With
    End Sub

    Private Sub actualizar_es_activo()
        ' Activo can only be changed while the account's tipo maps to balance True.
        Me.chkActivo.Enabled = m_cuenta.balance
    End Sub

    Protected Overrides Sub guardar()

        ' The check reads m_cuenta rather than the text boxes because the TextChanged handlers
        ' keep it in sync.
        If String.IsNullOrEmpty(m_cuenta.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCodigo.Focus()
            Return
        End If

        If String.IsNullOrEmpty(m_cuenta.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Return
        End If
        Try
            If (nuevo_registro) Then
                m_cuenta.insert(Nothing)
            Else
                m_cuenta.update()
            End If
            ' Listeners receive the saved account before the form closes.
            Me.OnActualizado(m_cuenta)
            reset(btnCerrar)
            Me.Close()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Código o Nombre de la cuenta ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub EditarCuentaContable_Load(sender As Object, e As EventArgs) Handles Me.Load
        If (nuevo_registro) Then
            ' The proposed code comes from the parent. This runs before inicializado is set, so
            ' the text-change handler doesn't fire a second assignment.
            m_cuenta.codigo = CuentaContable.siguiente(m_cuenta.padre)
            Me.txtCodigo.Text = m_cuenta.codigo
            m_cuenta.saldo = CuentaContable.traducir_saldo(CStr(cbbSaldo.SelectedValue))
            m_cuenta.balance = CuentaContable.traducir_tipo(CStr(cbbTipo.SelectedValue))
            ' A child account inherits its parent's saldo, tipo and activo, which replace the
            ' combo defaults.
            If (m_cuenta.padre > 0) Then
                Dim c As CuentaContable = New CuentaContable(m_cuenta.padre)
                m_cuenta.saldo = c.saldo
                cbbSaldo.SelectedValue = c.nombre_saldo
                m_cuenta.balance = c.balance
                cbbTipo.SelectedValue = c.tipo
                chkActivo.Checked = New CuentaContable(m_cuenta.padre).activo
                m_cuenta.activo = chkActivo.Checked
            End If
            m_cuenta.recibe_movimiento = chbRecibeMovimiento.Checked
        Else
            Me.txtCodigo.Text = m_cuenta.codigo
            Me.txtNombre.Text = m_cuenta.nombre
            cbbSaldo.SelectedValue = m_cuenta.nombre_saldo
            cbbTipo.SelectedValue = m_cuenta.tipo
            chkActivo.Checked = m_cuenta.activo
            chbRecibeMovimiento.Checked = m_cuenta.recibe_movimiento
            ' Recibe movimiento can't be changed once the account already has movements.
            chbRecibeMovimiento.Enabled = Not m_cuenta.tiene_movimiento
        End If
        ' The caption comes from the account's default indexer given nuevo_registro. The code,
        ' name and saldo handlers refresh it.
        Text = m_cuenta(nuevo_registro)
        ' Set last so that events raised while the controls were being filled were ignored.
        inicializado = True
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If (inicializado) Then
            m_cuenta.codigo = txtCodigo.Text
            Text = m_cuenta(nuevo_registro)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If (inicializado) Then
            m_cuenta.nombre = txtNombre.Text
            Text = m_cuenta(nuevo_registro)
        End If
    End Sub

    Private Sub cbbSaldo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSaldo.SelectedIndexChanged
        If (inicializado) Then
            m_cuenta.saldo = CuentaContable.traducir_saldo(CStr(cbbSaldo.SelectedValue))
            Text = m_cuenta(nuevo_registro)
        End If
    End Sub

    Private Sub chbRecibeMovimiento_CheckedChanged(sender As Object, e As EventArgs) Handles chbRecibeMovimiento.CheckedChanged
        If (inicializado) Then
            m_cuenta.recibe_movimiento = chbRecibeMovimiento.Checked
        End If
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If (inicializado) Then
            ' A tipo change doesn't refresh the caption, but it does re-evaluate whether chkActivo
            ' is enabled.
            m_cuenta.balance = CuentaContable.traducir_tipo(CStr(cbbTipo.SelectedValue))
            actualizar_es_activo()
        End If
    End Sub

    Private Sub chkActivo_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivo.CheckedChanged
        If (inicializado) Then
            m_cuenta.activo = chkActivo.Checked
        End If
    End Sub
End Class
End Namespace
