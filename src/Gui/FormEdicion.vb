Namespace Gui
Public Class FormEdicion
    Implements IFormHijo

    Private WithEvents f_empresa As EmpresaActual
    Private f_busqueda As BusquedaProductos

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.q3
    End Sub

#Region "Propiedades"
    Public Property id As Integer Implements IFormHijo.id

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Because this is WithEvents, assigning CerrarButton moves the Click handler to the new
    ''' button. If it is never assigned, the save prompt never runs.
    ''' </summary>
    Private WithEvents _cerrar_button As System.Windows.Forms.Button
    <ComponentModel.EditorBrowsableAttribute(ComponentModel.EditorBrowsableState.Always)>
    Public Property CerrarButton As System.Windows.Forms.Button
        Get
            Return _cerrar_button
        End Get
        Set(value As System.Windows.Forms.Button)
            _cerrar_button = value
        End Set
    End Property
    ''' <summary>
    ''' The designer sets KeyPreview, so these keys reach the form even when a child control has
    ''' focus.
    ''' </summary>
    Protected Overridable Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' The open window is reused. A new one is built only when se_puede_abrir returns
            ' False, so pressing F3 again does not stack windows.
            If Not Utilidades.se_puede_abrir(f_busqueda) Then
                f_busqueda = New BusquedaProductos(True, True, False, 0)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()
        ElseIf e.KeyCode = Keys.F7 AndAlso Not Empresa.unica() Then
            If Not Utilidades.se_puede_abrir(f_empresa) Then
                f_empresa = New EmpresaActual()
            End If
            f_empresa.Show()
            f_empresa.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Se lanzara cuando se haya editado un modulo. Antes de ser cerrado
    ''' </summary>
    ''' <param name="obj">Puede ser el id de la categoria, algo que identifique el modulo, true si se ha actualizado de forma generica</param>
    ''' <remarks></remarks>
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
#End Region

    ''' <summary>
    ''' Su objetivo es encapsular la llamada al evento Actualizado de forma que notifica al menu principal para que actualice el modulo tambien
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnActualizado(Optional id As Object = Nothing)
        ' The base handling runs first, then listeners get the same id, which may be Nothing.
        MyBase.OnActualizado(id)
        RaiseEvent Actualizado(id)
    End Sub

    ''' <summary>
    ''' Se redefinira en los formularios que hereden de esta clase.Se encarga de guardar/editar los datos correspondientes al formulario.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub guardar()

    End Sub

    Protected Overridable Sub guardar(nuevo As Boolean)

    End Sub

    ''' <summary>
    ''' Cierra el formulario
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    Protected Sub CerrarButton_Click(sender As Object, e As EventArgs) Handles _cerrar_button.Click
        If Not modificado Then
            Me.Close()
        ElseIf DialogResult.No = MessageBox.Show("¿Desea guardar los cambios antes de cerrar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Me.Close()
        Else
            ' The base guardar() is empty, so "Yes" only saves if a derived form overrides it. If
            ' guardar() throws, the form stays open.
            guardar()
            Me.Close()
        End If
    End Sub


End Class
End Namespace
