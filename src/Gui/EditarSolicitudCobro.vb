' Creates or edits a collection request tied to a sale, and prints it through a report template.
' For a new request the constructor fills defaults from the sale and its contact; for an existing
' id it loads the saved request. Change and Validated handlers copy each control into m_solicitud
' once inicializado is set, and guardar validates that object before inserting or updating it.
' Printing builds a one-row table and a template slot, and the preview opens from the
' RenderCompleted event. A delivery query form can be opened, and its Actualizado event pushes a
' chosen date back into the request.
Imports DORSANIA.General.Utilidades
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Public Class EditarSolicitudCobro

  Private m_solicitud As SolicitudCobro

  Private WithEvents f_consulta As ConsultaEntregas

  ''' <summary>
  ''' Passing no id leaves Integer.MinValue, which marks the form as a new request rather than one
  ''' loaded from storage.
  ''' </summary>
  Public Sub New(venta As Integer, Optional ByVal id As Integer = Integer.MinValue)
    InitializeComponent()
    Me.Size = New Size(570, 470)
    Me.id = id
    '** Inicializar Controles
    txtMonto.Formato = Constantes.FMoneda
    nuevo_registro = (id = Integer.MinValue)

    If nuevo_registro Then
      m_solicitud = New SolicitudCobro()


      Dim v = New DORSANIA.Venta(venta)
      Dim c = New Contacto(v.idReferenciaContacto)
      ' Address and observations are prefilled only when the contact's envío address is non-empty;
      ' otherwise both stay blank and must be typed.
      If Not String.IsNullOrEmpty(c.direccion_completa_envio) Then
        m_solicitud.direccion = c.direccion_completa_cobro
        m_solicitud.observaciones = c.observaciones_cobro

        txtDireccion.Text = m_solicitud.direccion
        txtObservaciones.Text = m_solicitud.observaciones

      End If

      With m_solicitud
        .numero = SolicitudCobro.siguiente()
        txtNumero.Text = m_solicitud.numero
        .fecha_cobro = Servidor.fecha()
        txtFechaCobro.Fecha() = .fecha_cobro
        .hora_cobro = Servidor.hora.TimeOfDay
        txtHoraCobro.Hora() = .hora_cobro
        .venta = venta
        .usuario = ConnString.usuario
        .fecha_operacion = Servidor.fecha()
        ' The default amount is what the sale still owes as of the server date, so a new request
        ' starts with the full outstanding balance.
        .monto = v.saldo_por_pagar(Servidor.fecha)
        txtMonto.Numero = .monto
      End With
    Else
      m_solicitud = New SolicitudCobro(id)
      btnImprimir.Enabled = True
      With m_solicitud
        txtNumero.Text = .numero
        txtFechaCobro.Fecha() = .fecha_cobro
        txtObservaciones.Text = .observaciones
        txtDireccion.Text = .direccion
        txtHoraCobro.Hora() = .hora_cobro
        txtMonto.Numero = .monto
      End With
    End If
    ' The caption is recomputed from the request and the new-record flag; guardar and
    ' txtNumero_TextChanged refresh it the same way.
    Me.Text = m_solicitud(nuevo_registro)
    Me.Icon = My.Resources.compras
    ' Set last so that filling the controls above does not fire the handlers that write control
    ' values back into m_solicitud.
    inicializado = True
  End Sub

  ''' <summary>
  ''' Loads the template, fills its data source and calls Prepare; the preview window itself is
  ''' opened later by the RenderCompleted handler.
  ''' </summary>
  Private Sub imprimir_entrega()
    cargar_template_entrega()
    If jalar_datos_impresion() Then
      'Mostrar el reporte una vez cargado el template
      If Not IsNothing(ImpresionDocumento) Then
        Try
          ImpresionDocumento.Prepare()
        Catch ex As Exception
          MessageBox.Show(ex.Message)
          ' Restores the cursor after a preparation error.
          Cursor = Cursors.Default
        End Try
      End If
    End If
  End Sub

  ''' <summary>
  ''' Checks run in order, and the first failure shows a message, focuses the matching control and
  ''' stops without saving.
  ''' </summary>
  Protected Overrides Sub guardar()
    '** Validar Información
    If String.IsNullOrEmpty(m_solicitud.numero) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "´Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtNumero.Focus()
      Return
    ElseIf m_solicitud.fecha_cobro = Nothing Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtFechaCobro.Focus()
      Return
    ElseIf m_solicitud.fecha_cobro < Servidor.fecha() Then
      MessageBox.Show("La fecha tiene que ser del " + Servidor.fecha().ToString("dd/MM/yyyy") + " en adelante.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtFechaCobro.Focus()
      Return
    ElseIf String.IsNullOrEmpty(m_solicitud.direccion) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Dirección"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtDireccion.Focus()
      Return
    Else
      '** Guardar Cambios
      Try
        If nuevo_registro Then
          m_solicitud.insert()
        Else
          m_solicitud.update()
        End If
        ' After the first insert, printing is enabled and the flag flips so any later save goes
        ' through update instead of insert.
        If nuevo_registro Then
          btnImprimir.Enabled = True
          nuevo_registro = False
        End If
        Me.Text = m_solicitud(nuevo_registro)
        ' Notifies listeners with the saved id before the form closes.
        OnActualizado(m_solicitud.id)
        Me.Close()
      Catch ex As LlaveDuplicadaException
        MessageBox.Show("El número ya existe, por favor ingrese uno nuevo", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        txtNumero.Focus()
        txtNumero.SelectAll()
      End Try
    End If
  End Sub

  Private Sub btnConsulta_Click(sender As System.Object, e As System.EventArgs) Handles btnConsulta.Click
    ' An open query form is reused; otherwise a new one is created, given m_solicitud.id for a new
    ' request and Integer.MinValue for an existing one.
    If nuevo_registro Then
      If se_puede_abrir(f_consulta) Then
      Else
        f_consulta = New ConsultaEntregas(m_solicitud.id)
      End If
    Else
      If se_puede_abrir(f_consulta) Then
      Else
        f_consulta = New ConsultaEntregas(Integer.MinValue)
      End If
    End If
    ' Seeds the query form's date picker with the request's current collection date.
    f_consulta.dtFecha.Value = m_solicitud.fecha_cobro

    f_consulta.Show()
    f_consulta.Focus()


  End Sub

  ''' <summary>
  ''' Each keystroke updates the number and the caption at once, unlike the date, time and amount
  ''' fields, which wait for Validated.
  ''' </summary>
  Private Sub txtNumero_TextChanged(sender As Object, e As System.EventArgs) Handles txtNumero.TextChanged
    If inicializado Then
      m_solicitud.numero = txtNumero.Text
      Me.Text = m_solicitud(nuevo_registro)
    End If
  End Sub

  Private Sub txtFechaCobro_Validated(sender As Object, e As System.EventArgs) Handles txtFechaCobro.Validated
    If inicializado Then
      m_solicitud.fecha_cobro = txtFechaCobro.Fecha
    End If
  End Sub

  Private Sub txtObservaciones_TextChanged(sender As Object, e As System.EventArgs) Handles txtObservaciones.TextChanged
    If Me.inicializado Then
      m_solicitud.observaciones = txtObservaciones.Text
    End If
  End Sub

  Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
    guardar()
  End Sub

  ''' <summary>
  ''' Closes the query form along with this one.
  ''' </summary>
  Private Sub EditarSolicitudCobro_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    cerrar_si_se_puede(f_consulta)
  End Sub

  Private Sub EditarSolicitudCobro_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Ctrl+P prints the same way as the print button.
    If e.KeyCode = System.Windows.Forms.Keys.P And e.Control Then
      imprimir_entrega()
    End If
  End Sub

  Private Sub txtDireccion_TextChanged(sender As Object, e As System.EventArgs) Handles txtDireccion.TextChanged
    If Me.inicializado Then
      m_solicitud.direccion = txtDireccion.Text
    End If
  End Sub

  Private Sub txtHoraCobro_Validated(sender As Object, e As System.EventArgs) Handles txtHoraCobro.Validated
    If inicializado Then
      m_solicitud.hora_cobro = txtHoraCobro.Hora
    End If
  End Sub

  Private Sub txtMonto_Validated(sender As Object, e As System.EventArgs) Handles txtMonto.Validated
    If inicializado Then
      m_solicitud.monto = txtMonto.Numero
    End If
  End Sub


  ''' <summary>
  ''' Clearing the reference makes the next query click create a fresh form.
  ''' </summary>
  Private Sub consulta_closed() Handles f_consulta.Cerrado
    f_consulta = Nothing
  End Sub
  ''' <summary>
  ''' A date chosen in the query form replaces the collection date in both the request and the date
  ''' control.
  ''' </summary>
  Private Sub fecha_consulta(nueva_fecha As Date) Handles f_consulta.Actualizado
    m_solicitud.fecha_cobro = nueva_fecha
    txtFechaCobro.Fecha() = m_solicitud.fecha_cobro
  End Sub

#Region "Impresion"

  ''' <summary>
  ''' Declared WithEvents so RenderCompleted reaches ImpresionFacturaRenderCompleted.
  ''' </summary>
  Private WithEvents ImpresionDocumento As FileReportSlot
  ''' <summary>
  ''' Looked up in the formatos folder under the application's startup path.
  ''' </summary>
  Private Const ARCHIVO_IMPRESION = "impresion_solicitud.rst"

  Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
    imprimir_entrega()
  End Sub

  Private Sub render_complete(ByVal reporte As IReportSource)
    Dim frmReporte As PreviewReport
    ' An InvalidOperationException while opening the preview is swallowed, so that failure shows
    ' no message.
    Try
      frmReporte = New PreviewReport(reporte)
      frmReporte.Show(Me)
    Catch ex As InvalidOperationException

    End Try
  End Sub

  Private Sub ImpresionFacturaRenderCompleted(sender As Object, e As System.EventArgs) Handles ImpresionDocumento.RenderCompleted
    render_complete(ImpresionDocumento)
  End Sub

  Private Sub cargar_template_entrega()
    ' Previous slots are cleared on every print so only the current template is registered.
    ReportManager1.Reports.Clear()
    ImpresionDocumento = New FileReportSlot()

    ImpresionDocumento.FilePath = System.IO.Path.Combine(Application.StartupPath, "formatos", ARCHIVO_IMPRESION)

    Dim impresion = New System.IO.FileInfo(ImpresionDocumento.FilePath)

    ' When the file is missing the new slot is not added to the manager, and the user gets an
    ' error message.
    If Not impresion.Exists Then
      MessageBox.Show(String.Format("No se puede mostrar el reporte porque no se encontró el archivo '{0}'.", ImpresionDocumento.FilePath), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return
    End If

    ReportManager1.Reports.Add(ImpresionDocumento)

  End Sub

  ''' <summary>
  ''' Always returns True; previous data sources are cleared so each print carries only the current
  ''' request.
  ''' </summary>
  Private Function jalar_datos_impresion() As Boolean
    'Limpiar los datos anteriores de el reporte
    ReportManager1.DataSources.Clear()

    'Crear tabla de encabezado de la entrega
    Dim tStr = Type.GetType("System.String")
    Dim tNum = Type.GetType("System.Decimal")

    Dim tablaEntrega As New DataTable
    With tablaEntrega.Columns
      .Add("fecha_cobro", Type.GetType("System.DateTime"))
      .Add("hora_cobro", tStr)
      .Add("numero", tStr)
      .Add("monto", tNum)
      .Add("direccion", tStr)
      .Add("observaciones", tStr)
      .Add("numero_venta", tStr)
    End With

    Dim v = New Venta(m_solicitud.venta)

    ' Values are passed in the same order the columns were added, ending with the sale's number
    ' and date text.
    tablaEntrega.Rows.Add(m_solicitud.fecha_cobro, m_solicitud.hora_cobro, m_solicitud.numero, m_solicitud.monto, m_solicitud.direccion, m_solicitud.observaciones, v.numero_y_fecha)

    'Agregar los datos al reporte
    ReportManager1.DataSources("Datos") = tablaEntrega

    Return True
  End Function

#End Region
End Class
End Namespace
