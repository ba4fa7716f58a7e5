' Edits one link between a category and an accounting account, either creating it or loading an
' existing one by id. The constructor fills both combos, then seeds the record from them (new) or
' the combos from the record (existing). Only then does it set inicializado, so the selection
' handlers start copying combo changes into m_asociacion. guardar validates those copied values,
' inserts or updates the record and reports the result through OnActualizado.
Imports Q3.Cfg, DORSANIA.Dal, DORSANIA.General.Controles, DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarAsociacionCategoria

    Private m_asociacion As AsociacionCategoria

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        InitializeComponent()

        ' Integer.MinValue is the default argument, so calling without an id means a new record.
        Me.nuevo_registro = (id = Integer.MinValue)
        Me.id = id

        ' The combos must be filled before the record is synced with them, since both branches
        ' below read or set their selected values.
        cargar_cbbs()

        If Me.nuevo_registro = True Then
            m_asociacion = New AsociacionCategoria(Integer.MinValue)
            ' The selection handlers are still muted here, so the first item of each combo has to
            ' be copied in by hand; an empty list leaves Nothing or 0, which guardar rejects.
            m_asociacion.categoria = CStr(Me.cbbAsociar.SelectedValue)
            m_asociacion.cuenta_contable = CType(Me.cbbCuenta.SelectedValue, Integer)
        Else
            m_asociacion = New AsociacionCategoria(id)
            ' These assignments raise SelectedIndexChanged, but inicializado is still False, so
            ' the loaded values are not overwritten.
            Me.cbbAsociar.SelectedValue = m_asociacion.categoria
            Me.cbbCuenta.SelectedValue = m_asociacion.cuenta_contable
        End If
        Me.Text = m_asociacion(Me.nuevo_registro)

        Me.Icon = My.Resources.catalogo

        Me.inicializado = True
    End Sub

    Private Sub cargar_cbbs()
        'cbb Categoria
        Me.cbbAsociar.DataSource = Categoria.listaTodas
        ' Category ids are both shown and stored as text, which is why the handler and guardar
        ' treat categoria as a String.
        Me.cbbAsociar.DisplayMember = "id"
        Me.cbbAsociar.ValueMember = "id"

        'cbb Cuenta
        Me.cbbCuenta.DataSource = CuentaContable.lista
        Me.cbbCuenta.DisplayMember = "nombre_completo"
        Me.cbbCuenta.ValueMember = "id"
    End Sub

    Protected Overloads Overrides Sub guardar()
        If String.IsNullOrEmpty(m_asociacion.categoria) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Categoría"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbAsociar.Focus()
            Exit Sub
        End If

        If m_asociacion.cuenta_contable <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cuenta Contable"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbCuenta.Focus()
            Exit Sub
        End If

        Try
            If Me.nuevo_registro = True Then
                m_asociacion.insert()
                ' Keeps the form's id in step with the key the insert produced.
                id = m_asociacion.id
            Else
                m_asociacion.update()
            End If

            Me.Text = m_asociacion(Me.nuevo_registro)
            Me.OnActualizado(m_asociacion.id)

            reset(Me.cbbAsociar)

        Catch ex As LlaveDuplicadaException
            ' The duplicate-key case is caught before the general data-layer error, so a category
            ' that is already linked gets its own message.
            MessageBox.Show(String.Format("La categoría {0} ya fue asociada.", m_asociacion.categoria), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cbbAsociar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbAsociar.SelectedIndexChanged
        ' Skips the events raised while the constructor fills and positions the combos.
        If Me.inicializado Then
            m_asociacion.categoria = CStr(cbbAsociar.SelectedValue)
        End If
    End Sub

    Private Sub cbbCuenta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCuenta.SelectedIndexChanged
        If Me.inicializado Then
            ' CInt of an empty selection gives 0, which the account check in guardar catches.
            m_asociacion.cuenta_contable = CInt(cbbCuenta.SelectedValue)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub


End Class
End Namespace
