' Edits the single general association record that links accounting roles, such as IVA, sales,
' purchases, cash and payroll items, to accounts in the chart of accounts. The constructor builds
' a new AsociacionGeneral and fills one label per role with the linked account's full name. Each
' search button opens or reuses a BusquedaCuentasContables window kept in a per-role field, and
' each remove button unlinks a role in memory by writing Integer.MinValue to its id property.
' Nothing reaches the data layer until guardar calls update; on success the form raises
' OnActualizado with the record id and closes.
Imports DORSANIA.Dal.Modelos
Imports DORSANIA.Dal

Namespace Gui
Partial Public Class AsociacionesGenerales
    Inherits FormEdicion

    ''' <summary>
    ''' One search window per payroll role lets each role reuse its own open window. WithEvents lets
    ''' the form attach handlers to a window's events with Handles clauses.
    ''' </summary>
    Dim WithEvents f_aguinaldo As BusquedaCuentasContables
    Dim WithEvents f_bonificaciones As BusquedaCuentasContables
    Dim WithEvents f_bono14 As BusquedaCuentasContables
    Dim WithEvents f_comisiones As BusquedaCuentasContables
    Dim WithEvents f_descuentos As BusquedaCuentasContables
    Dim WithEvents f_horas_dobles As BusquedaCuentasContables
    Dim WithEvents f_horas_extra As BusquedaCuentasContables
    Dim WithEvents f_igss As BusquedaCuentasContables
    Dim WithEvents f_igss_patronal As BusquedaCuentasContables
    Dim WithEvents f_intecap As BusquedaCuentasContables
    Dim WithEvents f_irtra As BusquedaCuentasContables
    Dim WithEvents f_isr As BusquedaCuentasContables
    Dim WithEvents f_otras_retenciones As BusquedaCuentasContables
    Dim WithEvents f_otros_descuentos As BusquedaCuentasContables
    Dim WithEvents f_otros_gastos As BusquedaCuentasContables
    Dim WithEvents f_otros_ingresos As BusquedaCuentasContables
    Dim WithEvents f_pasivo_laboral As BusquedaCuentasContables
    Dim WithEvents f_provision_aguinaldo As BusquedaCuentasContables
    Dim WithEvents f_provision_bono14 As BusquedaCuentasContables
    Dim WithEvents f_sueldos As BusquedaCuentasContables
    Dim WithEvents f_sueldos_por_pagar As BusquedaCuentasContables
    Dim WithEvents f_cuotas_patronales_por_pagar As BusquedaCuentasContables
    Dim WithEvents f_provisiones_bono14 As BusquedaCuentasContables
    Dim WithEvents f_provisiones_aguinaldo As BusquedaCuentasContables
    Dim WithEvents f_provision_pasivo_laboral As BusquedaCuentasContables

    ''' <summary>
    ''' The model must exist before any label is filled, because every label reads a ref_* property
    ''' from it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_asociacion = New AsociacionGeneral()
        ' The record's id is copied to the form's id so the form and the model refer to the same
        ' record.
        id = m_asociacion.id

        ' Accounting roles come first. Each label shows the nombre_completo of the account the
        ' model currently references for that role.
        lblIvaCobrar.Text = m_asociacion.ref_iva_cobrar.nombre_completo
        lblIvaPagar.Text = m_asociacion.ref_iva_pagar.nombre_completo
        lblVentas.Text = m_asociacion.ref_ventas.nombre_completo
        lblCompra.Text = m_asociacion.ref_compras.nombre_completo
        lblCuentasCobrar.Text = m_asociacion.ref_cuentas_cobrar.nombre_completo
        lblCuentasPagar.Text = m_asociacion.ref_cuentas_pagar.nombre_completo
        lblCaja.Text = m_asociacion.ref_caja.nombre_completo
        lblExento.Text = m_asociacion.ref_exento.nombre_completo
        lblInventario.Text = m_asociacion.ref_inventario.nombre_completo
        lblResultados.Text = m_asociacion.ref_resultados.nombre_completo

        ' Payroll roles follow the same pattern. Each label here has a matching remove handler
        ' and, for the roles handled in this code, a search window field.
        lblAguinaldo.Text = m_asociacion.ref_aguinaldo.nombre_completo
        lblBonificaciones.Text = m_asociacion.ref_bonificaciones.nombre_completo
        lblBono14.Text = m_asociacion.ref_bono14.nombre_completo
        lblComisiones.Text = m_asociacion.ref_comisiones.nombre_completo
        lblDescuentos.Text = m_asociacion.ref_descuentos.nombre_completo
        lblHorasDobles.Text = m_asociacion.ref_horas_dobles.nombre_completo
        lblHorasExtra.Text = m_asociacion.ref_horas_extra.nombre_completo
        lblIgss.Text = m_asociacion.ref_igss.nombre_completo
        lblIgssPatronal.Text = m_asociacion.ref_igss_patronal.nombre_completo
        lblIntecap.Text = m_asociacion.ref_intecap.nombre_completo
        lblIrtra.Text = m_asociacion.ref_irtra.nombre_completo
        lblIsr.Text = m_asociacion.ref_isr.nombre_completo
        lblOtrasRetenciones.Text = m_asociacion.ref_otras_retenciones.nombre_completo
        lblOtrosDescuentos.Text = m_asociacion.ref_otros_descuentos.nombre_completo
        lblOtrosGastos.Text = m_asociacion.ref_otros_gastos.nombre_completo
        lblOtrosIngresos.Text = m_asociacion.ref_otros_ingresos.nombre_completo
        lblPasivoLaboral.Text = m_asociacion.ref_pasivo_laboral.nombre_completo
        lblProvisionAguinaldo.Text = m_asociacion.ref_provision_aguinaldo.nombre_completo
        lblProvisionBono14.Text = m_asociacion.ref_provision_bono14.nombre_completo
        lblSueldos.Text = m_asociacion.ref_sueldos.nombre_completo
        lblSueldosPorPagar.Text = m_asociacion.ref_sueldos_por_pagar.nombre_completo
        lblCuotasPatronalesPorPagar.Text = m_asociacion.ref_cuotas_patronales_por_pagar.nombre_completo
        lblProvisionesBono14.Text = m_asociacion.ref_provisiones_bono14.nombre_completo
        lblProvisionesAguinaldo.Text = m_asociacion.ref_provisiones_aguinaldo.nombre_completo
        lblProvisionPasivoLaboral.Text = m_asociacion.ref_provision_pasivo_laboral.nombre_completo

        ' The form is given a fixed starting size. inicializado is set only after every label has
        ' been filled, so code that checks it sees a fully loaded form.
        Me.Size = New Size(665, 625)
        inicializado = True
        Me.Icon = My.Resources.catalogo
    End Sub

    ''' <summary>
    ''' The order is update, then OnActualizado, then Close. If update throws a Dal.Exception, the
    ''' message is shown and the form stays open with its edits, so the user can correct them and
    ''' save again. Exceptions of other types are not caught here.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            m_asociacion.update()
            ' Listeners are told the saved id only after update has succeeded.
            OnActualizado(m_asociacion.id)
            Me.Close()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The save button only delegates, so saving through the button and saving through guardar
    ''' behave the same.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' When Utilidades.se_puede_abrir returns False, a new window is created with the role's title;
    ''' otherwise the existing window is reused. Show followed by Focus brings the window to the
    ''' front even if it was already open behind this form.
    ''' </summary>
    Private Sub btnBuscarIvaCobrar_Click(sender As Object, e As EventArgs) Handles btnBuscarIvaCobrar.Click
        If Not Utilidades.se_puede_abrir(f_iva_cobrar) Then f_iva_cobrar = New BusquedaCuentasContables("Asociar IVA por Cobrar")
        f_iva_cobrar.Show()
        f_iva_cobrar.Focus()
    End Sub

    ''' <summary>
    ''' Integer.MinValue is the value this form writes to mark a role as having no account. The
    ''' label is blanked directly instead of being re-read from the model. modificado records the
    ''' pending change, and the change reaches the data layer only through guardar.
    ''' </summary>
    Private Sub btnQuitarIvaCobrar_Click(sender As Object, e As EventArgs) Handles btnQuitarIvaCobrar.Click
        m_asociacion.iva_cobrar = Integer.MinValue
        lblIvaCobrar.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Same open-or-reuse pattern as the IVA por Cobrar search, with its own window field.
    ''' </summary>
    Private Sub btnBuscarIvaPagar_Click(sender As Object, e As EventArgs) Handles btnBuscarIvaPagar.Click
        If Not Utilidades.se_puede_abrir(f_iva_pagar) Then f_iva_pagar = New BusquedaCuentasContables("Asociar IVA por Pagar")
        f_iva_pagar.Show()
        f_iva_pagar.Focus()
    End Sub

    ''' <summary>
    ''' Unlinks IVA por Pagar in memory only, as the other remove handlers do.
    ''' </summary>
    Private Sub btnQuitarIvaPagar_Click(sender As Object, e As EventArgs) Handles btnQuitarIvaPagar.Click
        m_asociacion.iva_pagar = Integer.MinValue
        lblIvaPagar.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for general sales.
    ''' </summary>
    Private Sub btnVentas_Click(sender As Object, e As EventArgs) Handles btnVentas.Click
        If Not Utilidades.se_puede_abrir(f_ventas) Then f_ventas = New BusquedaCuentasContables("Asociar Ventas Generales")
        f_ventas.Show()
        f_ventas.Focus()
    End Sub

    ''' <summary>
    ''' Clears the sales account and marks the form as modified.
    ''' </summary>
    Private Sub btnQuitarVentas_Click(sender As Object, e As EventArgs) Handles btnQuitarVentas.Click
        m_asociacion.ventas = Integer.MinValue
        lblVentas.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for accounts receivable.
    ''' </summary>
    Private Sub btnCuentasCobrar_Click(sender As Object, e As EventArgs) Handles btnCuentasCobrar.Click
        If Not Utilidades.se_puede_abrir(f_cuentas_cobrar) Then f_cuentas_cobrar = New BusquedaCuentasContables("Asociar Cuentas por Cobrar")
        f_cuentas_cobrar.Show()
        f_cuentas_cobrar.Focus()
    End Sub

    ''' <summary>
    ''' Clears the receivables link. Like every remove handler, it can run when no account is linked
    ''' and simply writes the same values again.
    ''' </summary>
    Private Sub btnQuitarCuentasCobrar_Click(sender As Object, e As EventArgs) Handles btnQuitarCuentasCobrar.Click
        m_asociacion.cuentas_cobrar = Integer.MinValue
        lblCuentasCobrar.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' The window field is f_compras, while the title refers to merchandise purchases.
    ''' </summary>
    Private Sub btnCompra_Click(sender As Object, e As EventArgs) Handles btnCompra.Click
        If Not Utilidades.se_puede_abrir(f_compras) Then f_compras = New BusquedaCuentasContables("Asociar Compras de Mercadería")
        f_compras.Show()
        f_compras.Focus()
    End Sub

    Private Sub btnQuitarCompra_Click(sender As Object, e As EventArgs) Handles btnQuitarCompra.Click
        ' The id property cleared here is compra_mercaderia, while the constructor fills lblCompra
        ' from ref_compras.
        m_asociacion.compra_mercaderia = Integer.MinValue
        lblCompra.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for accounts payable.
    ''' </summary>
    Private Sub btnCuentasPagar_Click(sender As Object, e As EventArgs) Handles btnCuentasPagar.Click
        If Not Utilidades.se_puede_abrir(f_cuentas_pagar) Then f_cuentas_pagar = New BusquedaCuentasContables("Asociar Cuentas por Pagar")
        f_cuentas_pagar.Show()
        f_cuentas_pagar.Focus()
    End Sub

    ''' <summary>
    ''' Clears the payables link in memory and flags the form as modified.
    ''' </summary>
    Private Sub btnQuitarCuentasPagar_Click(sender As Object, e As EventArgs) Handles btnQuitarCuentasPagar.Click
        m_asociacion.cuentas_pagar = Integer.MinValue
        lblCuentasPagar.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for the cash account.
    ''' </summary>
    Private Sub btnCaja_Click(sender As Object, e As EventArgs) Handles btnCaja.Click
        If Not Utilidades.se_puede_abrir(f_caja) Then f_caja = New BusquedaCuentasContables("Asociar Caja")
        f_caja.Show()
        f_caja.Focus()
    End Sub

    ''' <summary>
    ''' Clears the cash link; the label becomes empty until another account is chosen.
    ''' </summary>
    Private Sub btnQuitarCaja_Click(sender As Object, e As EventArgs) Handles btnQuitarCaja.Click
        m_asociacion.caja = Integer.MinValue
        lblCaja.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for the exempt account.
    ''' </summary>
    Private Sub btnBuscarExento_Click(sender As Object, e As EventArgs) Handles btnBuscarExento.Click
        If Not Utilidades.se_puede_abrir(f_exento) Then f_exento = New BusquedaCuentasContables("Asociar Exento")
        f_exento.Show()
        f_exento.Focus()
    End Sub

    ''' <summary>
    ''' Clears the exempt link and marks the form as modified.
    ''' </summary>
    Private Sub btnQuitarExento_Click(sender As Object, e As EventArgs) Handles btnQuitarExento.Click
        m_asociacion.exento = Integer.MinValue
        lblExento.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for the inventory account.
    ''' </summary>
    Private Sub btnInventario_Click(sender As Object, e As EventArgs) Handles btnInventario.Click
        If Not Utilidades.se_puede_abrir(f_inventario) Then f_inventario = New BusquedaCuentasContables("Asociar Inventario")
        f_inventario.Show()
        f_inventario.Focus()
    End Sub

    ''' <summary>
    ''' Clears the inventory link in memory only.
    ''' </summary>
    Private Sub btnQuitarInventario_Click(sender As Object, e As EventArgs) Handles btnQuitarInventario.Click
        m_asociacion.inventario = Integer.MinValue
        lblInventario.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the search window for the results account.
    ''' </summary>
    Private Sub btnBuscarResultados_Click(sender As Object, e As EventArgs) Handles btnBuscarResultados.Click
        If Not Utilidades.se_puede_abrir(f_resultados) Then f_resultados = New BusquedaCuentasContables("Asociar Resultados")
        f_resultados.Show()
        f_resultados.Focus()
    End Sub

    ''' <summary>
    ''' Clears the results link and flags the pending change.
    ''' </summary>
    Private Sub btnQuitarResultados_Click(sender As Object, e As EventArgs) Handles btnQuitarResultados.Click
        m_asociacion.resultados = Integer.MinValue
        lblResultados.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' The payroll search handlers start here. Each one uses the matching WithEvents field declared
    ''' at the top of the class.
    ''' </summary>
    Private Sub btnAguinaldo_Click(sender As Object, e As EventArgs) Handles btnAguinaldo.Click
        If Not Utilidades.se_puede_abrir(f_aguinaldo) Then f_aguinaldo = New BusquedaCuentasContables("Asociar Aguinaldo")
        f_aguinaldo.Show()
        f_aguinaldo.Focus()
    End Sub

    ''' <summary>
    ''' Clears the aguinaldo link. The provision roles for aguinaldo are separate properties and are
    ''' not affected.
    ''' </summary>
    Private Sub btnQuitarAguinaldo_Click(sender As Object, e As EventArgs) Handles btnQuitarAguinaldo.Click
        m_asociacion.aguinaldo = Integer.MinValue
        lblAguinaldo.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the bonificaciones search window.
    ''' </summary>
    Private Sub btnBonificaciones_Click(sender As Object, e As EventArgs) Handles btnBonificaciones.Click
        If Not Utilidades.se_puede_abrir(f_bonificaciones) Then f_bonificaciones = New BusquedaCuentasContables("Asociar Bonificaciones")
        f_bonificaciones.Show()
        f_bonificaciones.Focus()
    End Sub

    ''' <summary>
    ''' Clears only bonificaciones and leaves the other payroll roles unchanged.
    ''' </summary>
    Private Sub btnQuitarBonificaciones_Click(sender As Object, e As EventArgs) Handles btnQuitarBonificaciones.Click
        m_asociacion.bonificaciones = Integer.MinValue
        lblBonificaciones.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the Bono 14 search window, which is separate from the Bono 14 provision
    ''' windows.
    ''' </summary>
    Private Sub btnBono14_Click(sender As Object, e As EventArgs) Handles btnBono14.Click
        If Not Utilidades.se_puede_abrir(f_bono14) Then f_bono14 = New BusquedaCuentasContables("Asociar Bono 14")
        f_bono14.Show()
        f_bono14.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the bono14 id. ref_provision_bono14 and ref_provisiones_bono14 keep their
    ''' values.
    ''' </summary>
    Private Sub btnQuitarBono14_Click(sender As Object, e As EventArgs) Handles btnQuitarBono14.Click
        m_asociacion.bono14 = Integer.MinValue
        lblBono14.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the comisiones search window.
    ''' </summary>
    Private Sub btnComisiones_Click(sender As Object, e As EventArgs) Handles btnComisiones.Click
        If Not Utilidades.se_puede_abrir(f_comisiones) Then f_comisiones = New BusquedaCuentasContables("Asociar Comisiones")
        f_comisiones.Show()
        f_comisiones.Focus()
    End Sub

    ''' <summary>
    ''' Clears the comisiones link and marks the form as modified.
    ''' </summary>
    Private Sub btnQuitarComisiones_Click(sender As Object, e As EventArgs) Handles btnQuitarComisiones.Click
        m_asociacion.comisiones = Integer.MinValue
        lblComisiones.Text = String.Empty
        modificado = True
    End Sub

    ''' <summary>
    ''' Opens or reuses the descuentos search window, which is separate from the window for otros
    ''' descuentos.
    ''' </summary>
    Private Sub btnDescuentos_Click(sender As Object, e As EventArgs) Handles btnDescuentos.Click
        If Not Utilidades.se_puede_abrir(f_descuentos) Then f_descuentos = New BusquedaCuentasContables("Asociar Descuentos")
        f_descuentos.Show()
        f_descuentos.Focus()
    End Sub

    ''' <summary>
    ''' Clears descuentos only. The otros_descuentos link is a separate property and is untouched.
    ''' </summary>
    Private Sub btnQuitarDescuentos_Click(sender As Object, e As EventArgs) Handles btnQuitarDescuentos.Click
        m_asociacion.descuentos = Integer.MinValue
        lblDescuentos.Text = String.Empty
        modificado = True
    End Sub

End Class
End Namespace
