' Creates or edits one adjustment record held in m_ajuste, with its number, date, reason,
' description and bodega. The constructor binds the two combo lists and then either builds a new
' record or loads an existing one by id. Once inicializado is set, each control's change event
' copies its value into m_ajuste, so guardar validates the record itself rather than the controls.
' Lines are edited in a single child EditarLineasAjuste window, whose events clear the reference
' or refresh the total. Printing fills a report slot whose events supply header values and open a
' preview with a replaced Export action.
Imports DORSANIA.General
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Gui
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarAjuste
    Inherits FormEdicion

    ''' <summary>
    ''' The one record every handler writes into and that saving, the lines window and the report
    ''' all read.
    ''' </summary>
    Private m_ajuste As Ajuste
    ''' <summary>
    ''' Holds at most one lines window; lineas_closed sets it back to Nothing so the next click
    ''' creates a fresh one.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasAjuste
    Private WithEvents ImpresionAjuste As New InlineReportSlot()

    ''' <summary>
    ''' The default Integer.MinValue means a new record; any other value loads that record, for
    ''' example New EditarAjuste(5) loads id 5.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' The combos must be bound before SelectedIndex and SelectedValue are assigned below, or
        ' there would be no list to select from.
        cargar_cbbs()

        Me.id = id
        nuevo_registro = id = Integer.MinValue

        Size = New Size(640, 380)

        If nuevo_registro Then
            ' inicializado is still False, so this selection does not reach the change handler;
            ' inicializar reads the selected value directly instead.
            cbbMotivo.SelectedIndex = 0
            inicializar()
            m_ajuste.fecha = Servidor.fecha()
            txtFecha.set_fecha(m_ajuste.fecha)
        Else
            m_ajuste = New Ajuste(id)
            btnLineas.Enabled = True
            btnGuardar.Enabled = False
            With m_ajuste
                txtNumero.Text = .numero
                txtFecha.set_fecha(.fecha)
                cbbMotivo.SelectedValue = .motivo
                txtDescripcion.Text = .descripcion
                cbbBodega.SelectedValue = .bodega
                lblTotalLineas.numero = m_ajuste.total_lineas()
            End With
            btnImprimir.Enabled = True
        End If
        ' The window title comes from the record's default member, which is given whether the
        ' record is new.
        Text = m_ajuste(nuevo_registro)
        Icon = My.Resources.inventario
        ' From here on, control events copy edits into m_ajuste; before this, filling the controls
        ' would have fired them against a partly built record.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Builds a fresh record numbered by Ajuste.siguiente() with bodega 0; the constructor then
    ''' overwrites its date with the server date.
    ''' </summary>
    Private Sub inicializar()
        m_ajuste = New Ajuste()
        nuevo_registro = True
        With m_ajuste
            .numero = Ajuste.siguiente()
            .fecha = txtFecha.Fecha
            .motivo = cbbMotivo.SelectedValue
            .descripcion = txtDescripcion.Text
            .bodega = 0
            cbbBodega.SelectedValue = m_ajuste.bodega
        End With
        txtNumero.Text = m_ajuste.numero
        txtNumero.Focus()
        txtNumero.SelectAll()
        txtDescripcion.Clear()
        Text = m_ajuste(nuevo_registro)
        lblTotalLineas.numero = 0
    End Sub

    Private Sub cargar_cbbs()
        Dim view = New DataView(MotivoAjuste.lista_completa)
        With cbbMotivo
            .DataSource = view
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        view = New DataView(Bodega.lista)
        With cbbBodega
            .DataSource = view
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Checks run against m_ajuste, so they see only values the handlers have already copied; the
    ''' date arrives only after txtFecha is validated.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_ajuste.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        ElseIf m_ajuste.fecha = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Exit Sub
        End If
        Try
            ' A new record is stamped with the user and the server time, and its generated id is
            ' kept so that later saves take the update branch.
            If nuevo_registro Then
                m_ajuste.usuario = ConnString.usuario
                m_ajuste.fecha_operacion = Servidor.fecha()
                m_ajuste.insert()
                id = m_ajuste.id
                nuevo_registro = False
            Else
                m_ajuste.update()
            End If
            OnActualizado(m_ajuste.id)
            btnLineas.Enabled = True
            Text = m_ajuste(nuevo_registro)
            btnImprimir.Enabled = True
            Me.reset(btnLineas)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        End Try
    End Sub

    Private Sub txtNumero_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_ajuste.numero = txtNumero.Text
            Text = m_ajuste(nuevo_registro)
        End If
    End Sub

    Private Sub cbbMotivo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbMotivo.SelectedIndexChanged

        If inicializado Then
            m_ajuste.motivo = cbbMotivo.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' The date is copied on Validated rather than on each change, so it reaches m_ajuste only when
    ''' the field passes validation.
    ''' </summary>
    Private Sub txtFecha_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m_ajuste.fecha = txtFecha.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_ajuste.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closing this form also closes its lines window so that it does not outlive the record.
    ''' </summary>
    Private Sub EditarAjuste_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(f_lineas) Then
            f_lineas.Close()
        End If
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        Cursor = Cursors.WaitCursor
        If IsNothing(f_lineas) Then
            f_lineas = New EditarLineasAjuste(m_ajuste)
            f_lineas.Show()
        Else
            f_lineas.Focus()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' F1 opens the lines only when that button is enabled, which happens after loading or saving;
    ''' Ctrl+P prints only when printing is enabled.
    ''' </summary>
    Private Sub EditarAjuste_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then
                BtnLineas_Click(sender, e)
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Control AndAlso btnImprimir.Enabled Then
            ver_reporte()
        End If
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then
            m_ajuste.bodega = cbbBodega.SelectedValue
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

#Region "Impresion del ajuste"

    Private Sub lineas_closed() Handles f_lineas.Cerrado
        f_lineas = Nothing
    End Sub

    ''' <summary>
    ''' Raised by the lines window after a change: the total is recounted and OnActualizado is
    ''' raised again so listeners see the new state.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_ajuste.total_lineas()
        OnActualizado(m_ajuste.id)
    End Sub

    ''' <summary>
    ''' Fills the report with the record's printable lines under the "ajustes" format, then prepares
    ''' it; any error is shown and the cursor is restored.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor
        Try
            Formato.preparar(ReportManager1, ImpresionAjuste, m_ajuste.lineas_impresion(), "ajustes")
            ImpresionAjuste.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Header values are read from m_ajuste when the report asks for them; the reason and bodega
    ''' names are looked up by building those objects from the stored ids, and the date is formatted
    ''' as two-digit day and month with a four-digit year.
    ''' </summary>
    Private Sub ImpresionAjuste_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles ImpresionAjuste.GetReportParameter
        e.Parameters("numero").Value = m_ajuste.numero
        e.Parameters("fecha").Value = m_ajuste.fecha.ToString("dd/MM/yyyy")
        e.Parameters("motivo").Value = New MotivoAjuste(m_ajuste.motivo).nombre
        e.Parameters("observaciones").Value = m_ajuste.descripcion
        e.Parameters("bodega").Value = New Bodega(m_ajuste.bodega).nombre
    End Sub

    ''' <summary>
    ''' The preview is owned by this form, and its Export action is redirected to exportar_excel.
    ''' </summary>
    Private Sub ImpresionAjuste_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionAjuste.RenderCompleted
        Dim pvf As New PreviewReport(ImpresionAjuste) With {.Icon = My.Resources.reportes}
        AddHandler pvf.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        pvf.Show(Me)
    End Sub

    ''' <summary>
    ''' Marking the action handled skips the viewer's own export; the "Datos" data source is
    ''' exported through Sesion under the name "Ajuste" instead.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Ajuste")
    End Sub

#End Region

End Class
End Namespace
