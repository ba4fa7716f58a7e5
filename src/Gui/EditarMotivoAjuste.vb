Namespace Gui
Public Class EditarMotivoAjuste
    Inherits DORSANIA.Gui.FormEdicion

#Region "Campos"
    Private m_motivo As MotivoAjuste

    ''' <summary>
    ''' Shared single form instance, created on the first call to instance and reused by later
    ''' calls.
    ''' </summary>
    Private Shared _instance As EditarMotivoAjuste

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Raised after a successful save with the id of the inserted or updated record.
    ''' </summary>
    Public Shadows Event Actualizado(id As Integer)
#End Region

#Region "Constructores"
    ''' <summary>
    ''' The id only takes effect when the instance is first created, and later calls return the
    ''' existing form whatever id they pass.
    ''' </summary>
    Public Shared Function instance(Optional id As Integer = Integer.MinValue) As EditarMotivoAjuste
        If IsNothing(_instance) Then
            _instance = New EditarMotivoAjuste(id)
        End If

        Return _instance
    End Function

    Private Sub New(Optional id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Integer.MinValue marks a new record, and any other value loads an existing one.
        If id = Integer.MinValue Then
            Me.nuevo_registro = True

            m_motivo = New MotivoAjuste(Integer.MinValue)

            ' The change handler ignores events until inicializado is set, so the default saldo is
            ' copied into the new motivo here.
            cbbSaldo.SelectedIndex = 0
            m_motivo.saldo = saldo_nombre(cbbSaldo.SelectedItem)
        Else
            Me.nuevo_registro = False

            m_motivo = New MotivoAjuste(id)

            ' Maps the stored sign back to a combo item; for example, saldo -5 selects "Negativo"
            ' and 0 selects "Positivo".
            cbbSaldo.SelectedItem = nombre_saldo(m_motivo.saldo)

            txtNombre.Text = m_motivo.nombre
        End If

        ' Agregue los inicializadores después de la llamada a InitializeComponent().
        Me.Text = m_motivo(Me.nuevo_registro)
        Me.Icon = My.Resources.inventario

        ' Marcar el formulario como inicializado
        inicializado = True
    End Sub
#End Region

#Region "Propiedades"

#End Region

#Region "Métodos de procesamiento"
    Private Function nombre_saldo(saldo As Integer) As String
        Dim nombre As String

        If saldo < 0 Then
            nombre = "Negativo"
        Else
            nombre = "Positivo"
        End If

        Return nombre
    End Function

    ''' <summary>
    ''' Any text other than "Negativo" maps to 1, so only that exact item gives -1.
    ''' </summary>
    Private Function saldo_nombre(nombre As String) As Integer
        Dim saldo As Integer

        If nombre = "Negativo" Then
            saldo = -1
        Else
            saldo = 1
        End If

        Return saldo
    End Function
#End Region

#Region "Métodos genéricos"
    ''' <summary>
    ''' An empty name blocks the save and returns focus to the name box.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_motivo.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
        Else
            Try
                If Me.nuevo_registro Then
                    m_motivo.insert()

                    ' The id is kept before m_motivo is replaced, so the event reports the
                    ' inserted record.
                    Dim id_insertado As Integer = m_motivo.id

                    txtNombre.Clear()

                    Me.reset(txtNombre)

                    m_motivo = New MotivoAjuste(Integer.MinValue)

                    ' The next new record keeps the saldo currently shown in the combo, so the
                    ' form stays open for repeated entry.
                    m_motivo.saldo = saldo_nombre(cbbSaldo.SelectedItem)

                    RaiseEvent Actualizado(id_insertado)
                Else
                    m_motivo.update()

                    RaiseEvent Actualizado(m_motivo.id)

                    Me.Close()
                End If

                Me.Text = m_motivo(Me.nuevo_registro)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub
#End Region

#Region "Manejo de eventos"
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        ' Skips changes made while the constructor fills the controls.
        If inicializado Then
            m_motivo.nombre = txtNombre.Text

            Me.Text = m_motivo(Me.nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub cbbSaldo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSaldo.SelectedIndexChanged
        If inicializado Then
            m_motivo.saldo = saldo_nombre(cbbSaldo.SelectedItem)
        End If
    End Sub

#End Region

End Class
End Namespace
