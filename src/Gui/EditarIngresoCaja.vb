' Edits a single cash-income record, either a new one or an existing one picked by id. The
' constructor decides which mode to use, and Load fills the controls from a freshly built or
' loaded IngresoCaja held in m_ingreso. Control handlers copy each edit back into that object once
' inicializado is set. guardar validates it, inserts or updates it, and raises Actualizado. After
' a save it either clears the form for another entry or closes.
Namespace Gui
Public Class EditarIngresoCaja
    Dim m_ingreso As IngresoCaja
    Public Event Actualizado(id As Integer)
    ''' <summary>
    ''' An id of Int32.MinValue means a new record, and a fecha equal to the default Date value is
    ''' replaced by the server's date.
    ''' </summary>
    Sub New(fecha As Date, Optional _id As Integer = Int32.MinValue)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.id = _id
        txtMonto.Formato = Constantes.FMoneda
        If fecha = Nothing Then
            fecha = Dal.Pg.Servidor.fecha
        End If
        txtEmision.fecha = fecha
        Me.nuevo_registro = Me.id = Int32.MinValue
    End Sub

    Private Sub EditarIngresoCaja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.nuevo_registro Then
            Me.inicializar()
        Else
            ' Builds the record from its id and copies its stored values into the controls before
            ' inicializado is set.
            m_ingreso = New IngresoCaja(Me.id)
            Me.nuevo_registro = False
            With m_ingreso
                txtNumero.Text = .numero
                txtEmision.fecha = .fecha
                txtMonto.numero = .monto
                txtDescripcion.Text = .descripcion
            End With
        End If
        Me.Text = m_ingreso.nombre_objeto(Me.nuevo_registro)
        ' The handlers below write into m_ingreso only after this point, so control changes made
        ' while m_ingreso is still Nothing or being loaded are not copied.
        Me.inicializado = True
        Me.Icon = My.Resources.caja
    End Sub

    Private Sub inicializar()
        ' A new record uses the Int32.MinValue id with zero amount and takes its user from the
        ' connection settings.
        m_ingreso = New IngresoCaja(Int32.MinValue)
        With m_ingreso
            .fecha = txtEmision.Fecha
            .monto = 0.0
            .usuario = Dal.Pg.ConnString.usuario
            txtMonto.numero = .monto
        End With
        txtNumero.Clear()
        txtDescripcion.Clear()
        nuevo_registro = True
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first empty field shows a message, focuses its control and
    ''' exits without saving.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_ingreso.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Numero"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m_ingreso.descripcion) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Descripción"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDescripcion.Focus()
            Exit Sub
        End If
        If m_ingreso.fecha = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Exit Sub
        End If
        ' Only an amount of exactly zero is rejected here.
        If m_ingreso.monto = 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Exit Sub
        End If
        Try
            If nuevo_registro Then
                m_ingreso.insert()
            Else
                m_ingreso.update()
            End If
            RaiseEvent Actualizado(m_ingreso.id)
            Me.OnActualizado(m_ingreso.id)
            ' In new-record mode the form is reinitialized for the next entry, while edits close
            ' the form.
            If nuevo_registro Then
                inicializar()
                Me.reset(txtNumero)
                txtNumero.SelectAll()
            Else
                Close()
            End If
            Me.Text = m_ingreso.nombre_objeto(Me.nuevo_registro)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Number and description are copied on every keystroke so the title follows the number, while
    ''' date and amount are copied only on Validated.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_ingreso.numero = txtNumero.Text
            Me.Text = m_ingreso.nombre_objeto(Me.nuevo_registro)
        End If
    End Sub

    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_ingreso.fecha = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m_ingreso.monto = txtMonto.numero
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_ingreso.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
