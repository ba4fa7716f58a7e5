' Common base form that creates its Hijos helper, raises FormCerrado when it closes, and handles
' shortcut keys shared by derived forms. F3 and F7 reuse the existing search or company window
' when Utilidades.se_puede_abrir accepts it and otherwise create a new one. The form also closes
' when the MenuInicial assigned to papa closes.
Namespace Gui
Public Class Form
    Inherits DORSANIA.General.Controles.Form
    Implements IFormPadre

    Public WithEvents hijos As Hijos
    Public WithEvents papa As MenuInicial
    Protected WithEvents f_busqueda As BusquedaProductos
    Protected WithEvents f_empresa As EmpresaActual

    Public Event FormCerrado() Implements IFormPadre.FormCerrado

    Public Sub New()
        hijos = New Hijos(Me)
        Icon = My.Resources.q3
    End Sub

    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RaiseEvent FormCerrado()
    End Sub

    Protected Overridable Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            If Not Utilidades.se_puede_abrir(f_busqueda) Then
                f_busqueda = New BusquedaProductos(True, True, False, 0)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            ' The company window opens only when Empresa.unica is false.
            If Not Empresa.unica Then
                If Not Utilidades.se_puede_abrir(f_empresa) Then
                    f_empresa = New EmpresaActual
                End If
                f_empresa.Show()
                f_empresa.Focus()
            End If
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            Close()
        End If
    End Sub

    Private Sub papa_cerrado(sender As Object, e As FormClosedEventArgs) Handles papa.FormClosed
        Close()
    End Sub

End Class
End Namespace
