' Edits one cash-out record (SalidaCaja) in a form that either creates a new record or loads an
' existing one by id. The load handler or inicializar fills the controls, then sets inicializado.
' From then on, the change and validation handlers copy control values into m_salida. guardar
' checks those m_salida values, inserts or updates the record, and then reports the id through
' Actualizado and OnActualizado.
Imports DORSANIA.Dal
Namespace Gui
Public Class EditarSalidaCaja
    Dim m_salida As SalidaCaja
    ''' <summary>
    ''' When _id is left at Database.null_int the form treats the record as new, and a date of
    ''' Nothing is replaced by the server's date.
    ''' </summary>
    Sub New(ByVal fecha As Date, Optional ByVal _id As Integer = Database.null_int)
        InitializeComponent()
        id = _id
        txtMonto.Formato = FMoneda
        If fecha = Nothing Then fecha = Pg.Servidor.fecha
        txtEmision.fecha = fecha
        nuevo_registro = (id = Database.null_int)
    End Sub

    Private Sub EditarSalidaCaja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If nuevo_registro Then
            inicializar()
        Else
            m_salida = New SalidaCaja(id)
            nuevo_registro = False
            ' The controls are filled before inicializado is set, so their change handlers skip
            ' writing back during the fill.
            With m_salida
                txtNumero.Text = .numero
                txtEmision.fecha = .fecha
                txtMonto.numero = .monto
                txtDescripcion.Text = .descripcion
            End With
        End If
        Me.Icon = My.Resources.caja
        Me.Text = m_salida.editor(nuevo_registro)
        inicializado = True
    End Sub

    ''' <summary>
    ''' This also runs after each successful insert. At that point inicializado is already True, so
    ''' clearing txtNumero and txtDescripcion also clears numero and descripcion on the new
    ''' m_salida.
    ''' </summary>
    Private Sub inicializar()
        m_salida = New SalidaCaja(Dal.Database.null_int)
        With m_salida
            .usuario = Pg.ConnString.usuario
            .fecha = txtEmision.Fecha
            .monto = 0
            txtMonto.numero = .monto
        End With
        txtNumero.Clear()
        txtDescripcion.Clear()
        nuevo_registro = True
        Me.Text = "< nueva salida de caja >"
    End Sub

    ''' <summary>
    ''' The checks read m_salida rather than the controls. Fecha and monto reach m_salida only when
    ''' their control raises Validated. The first failing check stops the save and puts focus on its
    ''' control.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_salida.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Numero"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If

        If String.IsNullOrEmpty(m_salida.descripcion) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Descripción"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDescripcion.Focus()
            Exit Sub
        End If

        If m_salida.fecha = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Exit Sub
        End If

        ' Only an amount of exactly zero is rejected here.
        If m_salida.monto = 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Exit Sub
        End If

        Try
            If nuevo_registro Then
                m_salida.insert()
            Else
                m_salida.update()
            End If
            RaiseEvent Actualizado(m_salida.id)
            OnActualizado(m_salida.id)
            ' A new record leaves the form open for the next entry. An edited record closes it.
            If nuevo_registro Then
                inicializar()
                reset(txtNumero)
                txtNumero.SelectAll()
                Me.Text = m_salida.editor(nuevo_registro)
            Else
                Me.Close()
            End If
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNumero_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_salida.numero = txtNumero.Text
            Me.Text = m_salida.editor(nuevo_registro)
        End If
    End Sub

    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_salida.fecha = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m_salida.monto = txtMonto.numero
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_salida.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Public Event Actualizado(ByVal id As Integer)
End Class
End Namespace
