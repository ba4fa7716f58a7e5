' Creates or edits one ProveedorTarjeta record through two text boxes. The constructor either
' starts a blank record or loads one by id and fills the boxes. Handlers copy the name and
' commission back into m_proveedor as the user edits. guardar checks both fields, inserts or
' updates, raises Actualizado with the id, then clears the form for another entry.
Namespace Gui
Public Class EditarProveedor
    Inherits FormEdicion
#Region "miembros"
    Private m_proveedor As ProveedorTarjeta

#End Region
#Region "Eventos"
    Public Event Actualizado(id_categoria As String)
#End Region
#Region "constructores"
    ''' <summary>
    ''' An empty or omitted id starts a new record with commission 0; any other id loads that record
    ''' and copies its values into the boxes.
    ''' </summary>
    Sub New(Optional ByVal id As String = "")
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If String.IsNullOrEmpty(id) Then
            Me.m_proveedor = New ProveedorTarjeta("")
            Me.nuevo_registro = True
            Me.m_proveedor.comision = 0
        Else
            Me.m_proveedor = New ProveedorTarjeta(id)
            Me.nuevo_registro = False
            Me.txtNombre.Text = Me.m_proveedor.id
            Me.txtComision.Text = Me.m_proveedor.comision.ToString(Constantes.FPorcentaje(3))
        End If

        ' The handlers below do nothing while this is False, so filling the boxes above does not
        ' feed back into m_proveedor.
        Me.inicializado = True
        Me.Text = Me.m_proveedor(Me.nuevo_registro)
        Me.Icon = My.Resources.proveedores
    End Sub
#End Region
#Region "Funciones públicas"
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(Me.m_proveedor.id) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNombre.Focus()
            Return
        End If

        ' Zero means "not entered" here, because the constructor and each successful save reset
        ' commission to 0, so a commission of 0 is never saved.
        If Me.m_proveedor.comision = 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Comisión"), Application.ProductName,
                         MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtComision.Focus()
            Return
        End If

        Try
            If Me.nuevo_registro Then
                Me.m_proveedor.insert()
            Else
                Me.m_proveedor.update()
            End If
            ' nuevo_registro is not changed, so later saves from this form take the same insert or
            ' update path.
            RaiseEvent Actualizado(Me.m_proveedor.id)
            ' Clearing fires TextChanged, which empties m_proveedor.id, so the name check fails
            ' until a new name is typed.
            Me.txtNombre.Clear()
            Me.txtComision.Clear()
            Me.m_proveedor.comision = 0
            Me.reset(Me.txtNombre)
            Me.Text = Me.m_proveedor(Me.nuevo_registro)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region "privados"

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Me.inicializado Then
            Me.m_proveedor.id = Me.txtNombre.Text
            Me.Text = Me.m_proveedor(Me.nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Validated fires only after focus leaves the box, so typed digits reach m_proveedor at that
    ''' point, not per keystroke.
    ''' </summary>
    Private Sub txtComision_Validated(sender As Object, e As EventArgs) Handles txtComision.Validated
        If Me.inicializado Then
            Me.m_proveedor.comision = Me.txtComision.Valor
        End If
    End Sub
#End Region

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub
End Class
End Namespace
