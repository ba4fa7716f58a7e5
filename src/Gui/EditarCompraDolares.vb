' Edits one dollar purchase record held in m_compra. The constructor binds the combos, records
' whether the id means a new record, applies permissions, then either starts a blank purchase or
' loads an existing one, and finally sets inicializado. Once inicializado is set, the control
' event handlers copy each edited value into m_compra. guardar validates m_compra, inserts or
' updates it, and enables the accounting-lines window. When that window raises Actualizado, the
' totals are refreshed.
Option Strict On

Imports DORSANIA.General.Controles.Edicion.Seldemex

Namespace Gui
Public Class EditarCompraDolares
  Inherits FormEdicion

  ''' <summary>
  ''' The in-memory record that every change handler writes to and guardar persists; it is Nothing
  ''' until inicializar or cargar_datos assigns it.
  ''' </summary>
  Private m_compra As CompraDolares
  ''' <summary>
  ''' Declared WithEvents so actualizar can handle its Actualizado event; one instance is reused
  ''' while it can still be opened.
  ''' </summary>
  Private WithEvents f_lineas_poliza As EditarLineasPoliza

  ''' <summary>
  ''' The Int32.MinValue default means no id was given, so a new record is started instead of
  ''' loading one.
  ''' </summary>
  Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
    InitializeComponent()
    txtMonto.Formato = "$#,##0.00;($#,##0.00)"

    ' Add any initialization after the InitializeComponent() call.

    cargar_cbbs()
    Me.id = id
    nuevo_registro = (id = Int32.MinValue)

    aplicar_permisos()
    txtNombre.AutoCompleteSource = AutoCompleteSource.CustomSource
    txtNombre.AutoCompleteCustomSource = Transaccion.lista_nombres()

    If nuevo_registro Then
      inicializar()
    Else
      cargar_datos()
    End If


    actualizar_totales()
    Me.Text = m_compra.titulo(nuevo_registro)
    Me.Icon = My.Resources.compras
    ' Set last because binding and loading fire the change handlers while m_compra may still be
    ' Nothing or only partly filled; until now the handlers ignore those events.
    inicializado = True

  End Sub

  ''' <summary>
  ''' Starts at the wide layout and removes the accounting and company groups when they don't apply;
  ''' if the right panel ends up empty, the form shrinks to 520 wide.
  ''' </summary>
  Private Sub aplicar_permisos()
    Me.Size = New Size(760, 400)
    If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then
      flpDerecha.Controls.Remove(grPartida)
      flpDerecha.Controls.Remove(grTotalesPartida)
    End If

    If Empresa.unica() Then
      flpDerecha.Controls.Remove(grEmpresa)
    End If

    If flpDerecha.Controls.Count = 0 Then
      Me.Size = New Size(520, 400)
    End If
  End Sub

  Private Sub inicializar()

    ' Selecting the first due-date entry makes SelectedValue return its days, which the next lines
    ' copy into vence.
    cbbVence.SelectedIndex = 0
    m_compra = New CompraDolares
    With m_compra
      .vence = CInt(cbbVence.SelectedValue)
      .fecha = Dal.Pg.Servidor.fecha()
      txtEmision.fecha = .fecha
      .usuario = Dal.Pg.ConnString.usuario
      .fecha_operacion = Dal.Pg.Servidor.fecha()
      .nombre = txtNombre.Text
      .monto = 0D
      txtMonto.Text = .monto.ToString("$#,##0.00;($#,##0.00)")
      .empresa = Sesion.empresa.id
      cbbEmpresa.SelectedValue = .empresa
    End With
    txtNumero.Clear()
    txtDescripcion.Clear()
    ' The constructor later replaces this caption with m_compra.titulo.
    nuevo_registro = True
    Me.Text = "< nuevo egreso >"
  End Sub

  Private Sub cargar_datos()
    m_compra = New CompraDolares(id)
    With m_compra
      txtNombre.Text = .nombre
      txtSerie.Text = .serie
      txtNumero.Text = .numero
      txtEmision.Text = .fecha.ToString("dd/MM/yyyy")
      cbbVence.SelectedValue = .vence
      txtMonto.Text = .monto.ToString("$#,##0.00;($#,##0.00)")
      txtDescripcion.Text = .concepto
      chkanulado.Checked = .anulado
      cbbEmpresa.SelectedValue = .empresa
    End With

    ' Only a loaded record enables the lines button; a new record gets it after its first
    ' successful save.
    btnLineasPartida.Enabled = True

  End Sub

  Private Sub cargar_cbbs()
    ' ValueMember "dias" makes SelectedValue the number of days, which the handlers store in
    ' vence.
    Dim dv_vencimientos As DataView = New DataView(Vencimiento.lista())
    With cbbVence
      .DataSource = dv_vencimientos
      .DisplayMember = "nombre"
      .ValueMember = "dias"
    End With
    With cbbEmpresa
      .DataSource = Empresa.lista_combo()
      .DisplayMember = "nombre"
      .ValueMember = "id"
    End With
  End Sub

  ''' <summary>
  ''' Reads every figure from m_compra; it runs once at construction and again each time the lines
  ''' window reports a change.
  ''' </summary>
  Private Sub actualizar_totales()
    lblDebe.moneda = m_compra.total_debe
    lblHaber.moneda = m_compra.total_haber
    lblTotal.moneda = m_compra.saldo
    lblTotalLineasPartida.numero = m_compra.cantidad_lineas
  End Sub

  Private Sub ver_lineas_poliza()
    ' Needs both the permission and an enabled button, so neither F2 nor the button opens lines
    ' for a record that was never saved.
    If Permiso.permitido(Tarea.Tareas.PartidasContables) AndAlso btnLineasPartida.Enabled Then
      ' Reuses the existing window when it can still be shown, so no second copy is opened.
      If Not Utilidades.se_puede_abrir(f_lineas_poliza) Then
        f_lineas_poliza = New EditarLineasPoliza(m_compra)
      End If
      f_lineas_poliza.Show()
      f_lineas_poliza.Focus()
    End If
  End Sub

  Protected Overrides Sub guardar()
    If String.IsNullOrEmpty(m_compra.nombre) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtNombre.Focus()
      Exit Sub
    End If
    If String.IsNullOrEmpty(m_compra.numero) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtNumero.Focus()
      Exit Sub
    End If
    ' Compares against the default DateTime value, which means the date was never set.
    If m_compra.fecha = Nothing Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtEmision.Focus()
      Exit Sub
    End If
    ' Only exactly zero is rejected here; a negative amount passes this check.
    If m_compra.monto = 0D Then
      MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtMonto.Focus()
      Exit Sub
    End If

    Try
      ' The insert supplies the new id, which the form keeps so later saves go to update.
      If nuevo_registro Then
        m_compra.insert()
        nuevo_registro = False
        Me.id = m_compra.id
      Else
        m_compra.update()
      End If
      OnActualizado(m_compra.id)
      btnLineasPartida.Enabled = True
      reset(btnLineasPartida)
      Me.Text = m_compra.titulo(nuevo_registro)

      ' Offers a review only when the record already has lines and modificado is set; `And`
      ' evaluates both of its operands.
      If m_compra.cantidad_lineas > 0 And modificado AndAlso DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
        ver_lineas_poliza()
      End If

    Catch ex As MesCerradoException
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    Catch ex As Dal.Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Try

  End Sub

  Private Sub EditarVentaDolares_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F2 Then
      ver_lineas_poliza()
    End If
  End Sub

  Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
    If inicializado Then
      m_compra.nombre = txtNombre.Text
    End If
  End Sub

  Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
    If inicializado Then
      m_compra.numero = txtNumero.Text
      Me.Text = m_compra.titulo(nuevo_registro)
    End If
  End Sub

  ''' <summary>
  ''' Uses Validated, not TextChanged, so the date is copied only once the user leaves the field.
  ''' </summary>
  Private Sub txtEmision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmision.Validated
    If inicializado Then
      m_compra.fecha = txtEmision.Fecha

    End If
  End Sub

  Private Sub cbbVence_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbVence.SelectedIndexChanged
    If inicializado Then
      m_compra.vence = CInt(cbbVence.SelectedValue)
    End If
  End Sub

  ''' <summary>
  ''' As with the date, the parsed Numero is copied only after the field is validated.
  ''' </summary>
  Private Sub txtMonto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMonto.Validated
    If inicializado Then
      m_compra.monto = txtMonto.Numero
    End If
  End Sub

  Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
    If inicializado Then
      m_compra.concepto = txtDescripcion.Text
    End If
  End Sub

  Private Sub chkanulado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkanulado.CheckedChanged
    If inicializado Then
      m_compra.anulado = chkanulado.Checked
    End If
  End Sub

  Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
    guardar()
  End Sub

  Private Sub btnLineasPartida_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLineasPartida.Click
    ver_lineas_poliza()

  End Sub

  Private Sub cbbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEmpresa.SelectedIndexChanged
    If inicializado Then
      m_compra.empresa = CInt(cbbEmpresa.SelectedValue)
    End If
  End Sub

  Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
    If inicializado Then
      m_compra.serie = txtSerie.Text
    End If
  End Sub

  ''' <summary>
  ''' Raised by the lines window; refreshing here keeps the debit, credit and balance labels in step
  ''' with its edits.
  ''' </summary>
  Private Sub actualizar() Handles f_lineas_poliza.Actualizado
    actualizar_totales()
  End Sub

End Class
End Namespace
