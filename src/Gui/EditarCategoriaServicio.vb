' Edits a CategoriaServicio record loaded by id. The constructor copies it into the controls and
' then sets inicializado, after which the control handlers write user edits back into m_categoria.
' Choosing a product in the search window or saving it in the product editor both go through
' actualiza, which reassigns servicio and marks the form modified. guardar inserts or updates
' depending on nuevo_registro.
Option Strict On

Imports DORSANIA.Gui.General
Imports DORSANIA.Dal
Namespace Gui
Public Class EditarCategoriaServicio
    Inherits FormEdicion

    Private m_categoria As CategoriaServicio
    Private WithEvents f_producto As EditarProducto
    Private WithEvents f_buscar As BusquedaProductosSimple

    Sub New(ByVal id As Integer)

        ' Llamada necesaria por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id = id
        m_categoria = New CategoriaServicio(id)

        lblProducto.Text = m_categoria.ref_producto.nombre

        txtOrden.Numero = m_categoria.orden

        ' Setting Checked raises CheckedChanged while inicializado is still false, so the handler
        ' ignores it and the next line copies the value explicitly.
        chbDesactivado.Checked = m_categoria.ref_producto.desactivado
        m_categoria.desactivado = chbDesactivado.Checked

        Me.Size = New Size(480, 260)

        inicializado = True

        Me.Text = m_categoria.titulo
        Me.Icon = My.Resources.clientes

    End Sub

    Protected Overrides Sub guardar()
        ' On a duplicate key the form stays open with a warning; OnActualizado and Close run only
        ' after a successful insert or update.
        Try
            If nuevo_registro Then
                m_categoria.insert()
            Else
                m_categoria.update()
            End If

            OnActualizado(m_categoria.id)
            Me.Close()
        Catch e As LlaveDuplicadaException
            MessageBox.Show("El contacto seleccionado ya es encargado de servicio.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtOrden_Validated(sender As Object, e As EventArgs) Handles txtOrden.Validated
        If inicializado Then
            m_categoria.orden = txtOrden.Numero
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' An open search window is reused; a new one over lista_productos is built only when
        ' se_puede_abrir returns false.
        If Not se_puede_abrir(f_buscar) Then
            f_buscar = New BusquedaProductosSimple(CategoriaServicio.lista_productos, False)
        End If

        f_buscar.Show()
        f_buscar.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' The product editor opens only when servicio is not Integer.MinValue; otherwise the click
        ' does nothing.
        If m_categoria.servicio <> Integer.MinValue Then
            If Not se_puede_abrir(f_producto) Then
                f_producto = New EditarProducto(m_categoria.servicio)
            End If

            f_producto.Show()
            f_producto.Focus()
        End If
    End Sub

    Private Sub chbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles chbDesactivado.CheckedChanged
        If inicializado Then
            m_categoria.desactivado = chbDesactivado.Checked
        End If
    End Sub

    Private Sub EditarCategoriaServicio_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_buscar)
        cerrar_si_se_puede(f_producto)
    End Sub

    Private Sub actualiza(id As Object) Handles f_producto.Actualizado, f_buscar.seleccionado
        ' The id arrives as Object from either event and is converted with CInt; the label is then
        ' reread from ref_producto for the new servicio.
        m_categoria.servicio = CInt(id)
        lblProducto.Text = m_categoria.ref_producto.nombre
        modificado = True
    End Sub
End Class
End Namespace
