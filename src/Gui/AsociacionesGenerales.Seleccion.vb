Namespace Gui
Partial Public Class AsociacionesGenerales
    Inherits FormEdicion

    ''' <summary>
    ''' Opens the account lookup for horas dobles. The chosen account does not come back here as a
    ''' return value. It arrives later through horas_dobles_seleccionado, because the window is
    ''' modeless and this handler ends as soon as the window is shown.
    ''' </summary>
    Private Sub btnHorasDobles_Click(sender As Object, e As EventArgs) Handles btnHorasDobles.Click
        ' The check decides whether to reuse or replace the lookup. When it passes, the window
        ' already in f_horas_dobles is shown again and no second one opens for the same concept.
        ' When it fails, a new BusquedaCuentasContables is assigned. Because the field is declared
        ' WithEvents, the Handles clause on horas_dobles_seleccionado then moves to the new
        ' instance, and the old instance no longer reaches this form.
        If Not Utilidades.se_puede_abrir(f_horas_dobles) Then f_horas_dobles = New BusquedaCuentasContables("Asociar Horas Dobles")
        ' Show is non-modal, so several lookups can be open at once while the user keeps working
        ' in this form. Focus brings the lookup to the front when it was already shown.
        f_horas_dobles.Show()
        f_horas_dobles.Focus()
    End Sub

    ''' <summary>
    ''' Removes the horas dobles link in memory only. The database keeps its old value until guardar
    ''' calls update on m_asociacion.
    ''' </summary>
    Private Sub btnQuitarHorasDobles_Click(sender As Object, e As EventArgs) Handles btnQuitarHorasDobles.Click
        ' Integer.MinValue is the value every clear button in this form stores to mean that no
        ' account is linked. A concept added later must clear with the same value so all fields
        ' share one empty marker.
        m_asociacion.horas_dobles = Integer.MinValue
        ' The label is cleared together with the stored id, so the window never shows an account
        ' name for a concept that has no account linked.
        Me.lblHorasDobles.Text = String.Empty
        ' Clearing counts as a change even when the concept was already empty.
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Horas extra has its own field, f_horas_extra. Its lookup can be open beside the horas dobles
    ''' one, and each pick reaches only its own property.
    ''' </summary>
    Private Sub btnHorasExtra_Click(sender As Object, e As EventArgs) Handles btnHorasExtra.Click
        ' This follows the same pattern as the horas_dobles lookup: an existing window is reused,
        ' and a replaced one stops sending selections here. Every open button below works the same
        ' way.
        If Not Utilidades.se_puede_abrir(f_horas_extra) Then f_horas_extra = New BusquedaCuentasContables("Asociar Horas Extra")
        f_horas_extra.Show()
        f_horas_extra.Focus()
    End Sub

    ''' <summary>
    ''' Example: if horas_extra held 305 from an earlier pick, it holds Integer.MinValue
    ''' (-2147483648) after this runs. lblHorasExtra then stays blank until another account is
    ''' chosen in the lookup.
    ''' </summary>
    Private Sub btnQuitarHorasExtra_Click(sender As Object, e As EventArgs) Handles btnQuitarHorasExtra.Click
        ' Same clearing rule as horas_dobles: Integer.MinValue in the association, an empty label,
        ' and the changed flag set.
        m_asociacion.horas_extra = Integer.MinValue
        Me.lblHorasExtra.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Each open button from here on is the same three statements with a different field and title.
    ''' A new item needs a WithEvents field, a seleccionado handler bound to that field with
    ''' Handles, and an entry in the FormClosed list.
    ''' </summary>
    Private Sub btnIgss_Click(sender As Object, e As EventArgs) Handles btnIgss.Click
        If Not Utilidades.se_puede_abrir(f_igss) Then f_igss = New BusquedaCuentasContables("Asociar IGSS")
        f_igss.Show()
        f_igss.Focus()
    End Sub

    ''' <summary>
    ''' This must write the same property that igss_seleccionado writes. If they differed, a clear
    ''' and a later pick would land on different fields of the association.
    ''' </summary>
    Private Sub btnQuitarIgss_Click(sender As Object, e As EventArgs) Handles btnQuitarIgss.Click
        m_asociacion.igss = Integer.MinValue
        Me.lblIgss.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' IGSS and IGSS patronal are separate items with separate fields, f_igss and f_igss_patronal.
    ''' A pick in one lookup never changes the other's property or label.
    ''' </summary>
    Private Sub btnIgssPatronal_Click(sender As Object, e As EventArgs) Handles btnIgssPatronal.Click
        If Not Utilidades.se_puede_abrir(f_igss_patronal) Then f_igss_patronal = New BusquedaCuentasContables("Asociar IGSS Patronal")
        f_igss_patronal.Show()
        f_igss_patronal.Focus()
    End Sub

    Private Sub btnQuitarIgssPatronal_Click(sender As Object, e As EventArgs) Handles btnQuitarIgssPatronal.Click
        m_asociacion.igss_patronal = Integer.MinValue
        Me.lblIgssPatronal.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' The title string is used only when a new lookup is built. A reused window keeps the title it
    ''' was first made with.
    ''' </summary>
    Private Sub btnIntecap_Click(sender As Object, e As EventArgs) Handles btnIntecap.Click
        If Not Utilidades.se_puede_abrir(f_intecap) Then f_intecap = New BusquedaCuentasContables("Asociar INTECAP")
        f_intecap.Show()
        f_intecap.Focus()
    End Sub

    Private Sub btnQuitarIntecap_Click(sender As Object, e As EventArgs) Handles btnQuitarIntecap.Click
        m_asociacion.intecap = Integer.MinValue
        Me.lblIntecap.Text = String.Empty
        Me.modificado = True
    End Sub

    Private Sub btnIrtra_Click(sender As Object, e As EventArgs) Handles btnIrtra.Click
        If Not Utilidades.se_puede_abrir(f_irtra) Then f_irtra = New BusquedaCuentasContables("Asociar IRTRA")
        f_irtra.Show()
        f_irtra.Focus()
    End Sub

    ''' <summary>
    ''' Clearing leaves the IRTRA lookup as it is if it is open. A later pick in it still reaches
    ''' irtra_seleccionado and links an account again.
    ''' </summary>
    Private Sub btnQuitarIrtra_Click(sender As Object, e As EventArgs) Handles btnQuitarIrtra.Click
        m_asociacion.irtra = Integer.MinValue
        Me.lblIrtra.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' ISR follows the same open-or-reuse rule. Pressing the button twice while the first window
    ''' still passes the check brings that window forward instead of adding a second one.
    ''' </summary>
    Private Sub btnIsr_Click(sender As Object, e As EventArgs) Handles btnIsr.Click
        If Not Utilidades.se_puede_abrir(f_isr) Then f_isr = New BusquedaCuentasContables("Asociar ISR")
        f_isr.Show()
        f_isr.Focus()
    End Sub

    Private Sub btnQuitarIsr_Click(sender As Object, e As EventArgs) Handles btnQuitarIsr.Click
        m_asociacion.isr = Integer.MinValue
        Me.lblIsr.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Otras retenciones and otros descuentos, just below, are separate items. Each has its own
    ''' window field, property and label.
    ''' </summary>
    Private Sub btnOtrasRetenciones_Click(sender As Object, e As EventArgs) Handles btnOtrasRetenciones.Click
        If Not Utilidades.se_puede_abrir(f_otras_retenciones) Then f_otras_retenciones = New BusquedaCuentasContables("Asociar Otras Retenciones")
        f_otras_retenciones.Show()
        f_otras_retenciones.Focus()
    End Sub

    Private Sub btnQuitarOtrasRetenciones_Click(sender As Object, e As EventArgs) Handles btnQuitarOtrasRetenciones.Click
        m_asociacion.otras_retenciones = Integer.MinValue
        Me.lblOtrasRetenciones.Text = String.Empty
        Me.modificado = True
    End Sub

    Private Sub btnOtrosDescuentos_Click(sender As Object, e As EventArgs) Handles btnOtrosDescuentos.Click
        If Not Utilidades.se_puede_abrir(f_otros_descuentos) Then f_otros_descuentos = New BusquedaCuentasContables("Asociar Otros Descuentos")
        f_otros_descuentos.Show()
        f_otros_descuentos.Focus()
    End Sub

    Private Sub btnQuitarOtrosDescuentos_Click(sender As Object, e As EventArgs) Handles btnQuitarOtrosDescuentos.Click
        m_asociacion.otros_descuentos = Integer.MinValue
        Me.lblOtrosDescuentos.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Otros gastos and otros ingresos, just below, use separate lookups. Linking one leaves the
    ''' other untouched.
    ''' </summary>
    Private Sub btnOtrosGastos_Click(sender As Object, e As EventArgs) Handles btnOtrosGastos.Click
        If Not Utilidades.se_puede_abrir(f_otros_gastos) Then f_otros_gastos = New BusquedaCuentasContables("Asociar Otros Gastos")
        f_otros_gastos.Show()
        f_otros_gastos.Focus()
    End Sub

    Private Sub btnQuitarOtrosGastos_Click(sender As Object, e As EventArgs) Handles btnQuitarOtrosGastos.Click
        m_asociacion.otros_gastos = Integer.MinValue
        Me.lblOtrosGastos.Text = String.Empty
        Me.modificado = True
    End Sub

    Private Sub btnOtrosIngresos_Click(sender As Object, e As EventArgs) Handles btnOtrosIngresos.Click
        If Not Utilidades.se_puede_abrir(f_otros_ingresos) Then f_otros_ingresos = New BusquedaCuentasContables("Asociar Otros Ingresos")
        f_otros_ingresos.Show()
        f_otros_ingresos.Focus()
    End Sub

    Private Sub btnQuitarOtrosIngresos_Click(sender As Object, e As EventArgs) Handles btnQuitarOtrosIngresos.Click
        m_asociacion.otros_ingresos = Integer.MinValue
        Me.lblOtrosIngresos.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Pasivo laboral here and provision pasivo laboral further down are two items. They use two
    ''' lookup fields and two properties, pasivo_laboral and provision_pasivo_laboral.
    ''' </summary>
    Private Sub btnPasivoLaboral_Click(sender As Object, e As EventArgs) Handles btnPasivoLaboral.Click
        If Not Utilidades.se_puede_abrir(f_pasivo_laboral) Then f_pasivo_laboral = New BusquedaCuentasContables("Asociar Pasivo Laboral")
        f_pasivo_laboral.Show()
        f_pasivo_laboral.Focus()
    End Sub

    Private Sub btnQuitarPasivoLaboral_Click(sender As Object, e As EventArgs) Handles btnQuitarPasivoLaboral.Click
        m_asociacion.pasivo_laboral = Integer.MinValue
        Me.lblPasivoLaboral.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This opens f_provision_aguinaldo, whose picks go to provision_aguinaldo. The Aguinaldo
    ''' Provisionado button uses a different field and writes provisiones_aguinaldo.
    ''' </summary>
    Private Sub btnProvisionAguinaldo_Click(sender As Object, e As EventArgs) Handles btnProvisionAguinaldo.Click
        If Not Utilidades.se_puede_abrir(f_provision_aguinaldo) Then f_provision_aguinaldo = New BusquedaCuentasContables("Asociar Provisión Aguinaldo")
        f_provision_aguinaldo.Show()
        f_provision_aguinaldo.Focus()
    End Sub

    Private Sub btnQuitarProvisionAguinaldo_Click(sender As Object, e As EventArgs) Handles btnQuitarProvisionAguinaldo.Click
        m_asociacion.provision_aguinaldo = Integer.MinValue
        Me.lblProvisionAguinaldo.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This opens f_provision_bono14, whose picks go to provision_bono14. It is not the Bono 14
    ''' Provisionado lookup.
    ''' </summary>
    Private Sub btnProvisionBono14_Click(sender As Object, e As EventArgs) Handles btnProvisionBono14.Click
        If Not Utilidades.se_puede_abrir(f_provision_bono14) Then f_provision_bono14 = New BusquedaCuentasContables("Asociar Provisión Bono 14")
        f_provision_bono14.Show()
        f_provision_bono14.Focus()
    End Sub

    Private Sub btnQuitarProvisionBono14_Click(sender As Object, e As EventArgs) Handles btnQuitarProvisionBono14.Click
        m_asociacion.provision_bono14 = Integer.MinValue
        Me.lblProvisionBono14.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Sueldos and sueldos por pagar are separate links. Clearing or picking one never changes the
    ''' other.
    ''' </summary>
    Private Sub btnSueldos_Click(sender As Object, e As EventArgs) Handles btnSueldos.Click
        If Not Utilidades.se_puede_abrir(f_sueldos) Then f_sueldos = New BusquedaCuentasContables("Asociar Sueldos")
        f_sueldos.Show()
        f_sueldos.Focus()
    End Sub

    Private Sub btnQuitarSueldos_Click(sender As Object, e As EventArgs) Handles btnQuitarSueldos.Click
        m_asociacion.sueldos = Integer.MinValue
        Me.lblSueldos.Text = String.Empty
        Me.modificado = True
    End Sub

    Private Sub btnSueldosPorPagar_Click(sender As Object, e As EventArgs) Handles btnSueldosPorPagar.Click
        If Not Utilidades.se_puede_abrir(f_sueldos_por_pagar) Then f_sueldos_por_pagar = New BusquedaCuentasContables("Asociar Sueldos por Pagar")
        f_sueldos_por_pagar.Show()
        f_sueldos_por_pagar.Focus()
    End Sub

    Private Sub btnQuitarSueldosPorPagar_Click(sender As Object, e As EventArgs) Handles btnQuitarSueldosPorPagar.Click
        m_asociacion.sueldos_por_pagar = Integer.MinValue
        Me.lblSueldosPorPagar.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' The same pattern applies to cuotas patronales por pagar. Its picks arrive in
    ''' cuotas_patronales_por_pagar_seleccionado.
    ''' </summary>
    Private Sub btnCuotasPatronalesPorPagar_Click(sender As Object, e As EventArgs) Handles btnCuotasPatronalesPorPagar.Click
        If Not Utilidades.se_puede_abrir(f_cuotas_patronales_por_pagar) Then f_cuotas_patronales_por_pagar = New BusquedaCuentasContables("Asociar Cuotas Patronales por Pagar")
        f_cuotas_patronales_por_pagar.Show()
        f_cuotas_patronales_por_pagar.Focus()
    End Sub

    Private Sub btnQuitarCuotasPatronalesPorPagar_Click(sender As Object, e As EventArgs) Handles btnQuitarCuotasPatronalesPorPagar.Click
        m_asociacion.cuotas_patronales_por_pagar = Integer.MinValue
        Me.lblCuotasPatronalesPorPagar.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This opens f_provisiones_bono14, which is separate from f_provision_bono14 opened by the
    ''' provision button. Both can be open at the same time, and each writes only its own field.
    ''' </summary>
    Private Sub btnProvisionesBono14_Click(sender As Object, e As EventArgs) Handles btnProvisionesBono14.Click
        ' The title "Bono 14 Provisionado" is what lets the user tell this lookup apart from the
        ' Provisión Bono 14 one when both are open.
        If Not Utilidades.se_puede_abrir(f_provisiones_bono14) Then f_provisiones_bono14 = New BusquedaCuentasContables("Asociar Bono 14 Provisionado")
        f_provisiones_bono14.Show()
        f_provisiones_bono14.Focus()
    End Sub

    ''' <summary>
    ''' This clears provisiones_bono14 only. provision_bono14 and lblProvisionBono14 keep their
    ''' values.
    ''' </summary>
    Private Sub btnQuitarProvisionesBono14_Click(sender As Object, e As EventArgs) Handles btnQuitarProvisionesBono14.Click
        m_asociacion.provisiones_bono14 = Integer.MinValue
        Me.lblProvisionesBono14.Text = String.Empty
        Me.modificado = True
    End Sub

    Private Sub btnProvisionesAguinaldo_Click(sender As Object, e As EventArgs) Handles btnProvisionesAguinaldo.Click
        ' This opens f_provisiones_aguinaldo, which is separate from f_provision_aguinaldo opened
        ' by btnProvisionAguinaldo.
        If Not Utilidades.se_puede_abrir(f_provisiones_aguinaldo) Then f_provisiones_aguinaldo = New BusquedaCuentasContables("Asociar Aguinaldo Provisionado")
        f_provisiones_aguinaldo.Show()
        f_provisiones_aguinaldo.Focus()
    End Sub

    ''' <summary>
    ''' This clears provisiones_aguinaldo only. The provision_aguinaldo link set through
    ''' btnProvisionAguinaldo stays as it was.
    ''' </summary>
    Private Sub btnQuitarProvisionesAguinaldo_Click(sender As Object, e As EventArgs) Handles btnQuitarProvisionesAguinaldo.Click
        m_asociacion.provisiones_aguinaldo = Integer.MinValue
        Me.lblProvisionesAguinaldo.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This opens the lookup for provision_pasivo_laboral. It is separate from f_pasivo_laboral, so
    ''' both can be open and each writes its own property.
    ''' </summary>
    Private Sub btnProvisionPasivoLaboral_Click(sender As Object, e As EventArgs) Handles btnProvisionPasivoLaboral.Click
        If Not Utilidades.se_puede_abrir(f_provision_pasivo_laboral) Then f_provision_pasivo_laboral = New BusquedaCuentasContables("Asociar Pasivo Laboral Provisionado")
        f_provision_pasivo_laboral.Show()
        f_provision_pasivo_laboral.Focus()
    End Sub

    ''' <summary>
    ''' As with every clear button, the id becomes Integer.MinValue and the label becomes empty in
    ''' the same handler, so the model and the window agree.
    ''' </summary>
    Private Sub btnQuitarProvisionPasivoLaboral_Click(sender As Object, e As EventArgs) Handles btnQuitarProvisionPasivoLaboral.Click
        m_asociacion.provision_pasivo_laboral = Integer.MinValue
        Me.lblProvisionPasivoLaboral.Text = String.Empty
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Every lookup field this form can create is listed here, so no lookup window stays open after
    ''' the settings window closes. A field whose button was never pressed is still Nothing when it
    ''' is passed in. A concept added later needs its field added to this list too. Otherwise its
    ''' lookup can outlive the form and still raise seleccionado into a handler that writes to
    ''' m_asociacion.
    ''' </summary>
    Private Sub AsociacionesGenerales_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Each field is passed whether or not its window was ever made. This gives 35 calls, one
        ' per item, matching the 35 seleccionado handlers below.
        Utilidades.cerrar_si_se_puede(f_iva_cobrar)
        Utilidades.cerrar_si_se_puede(f_iva_pagar)
        Utilidades.cerrar_si_se_puede(f_compras)
        Utilidades.cerrar_si_se_puede(f_ventas)
        Utilidades.cerrar_si_se_puede(f_cuentas_cobrar)
        Utilidades.cerrar_si_se_puede(f_cuentas_pagar)
        Utilidades.cerrar_si_se_puede(f_caja)
        Utilidades.cerrar_si_se_puede(f_exento)
        Utilidades.cerrar_si_se_puede(f_inventario)
        Utilidades.cerrar_si_se_puede(f_resultados)
        Utilidades.cerrar_si_se_puede(f_aguinaldo)
        Utilidades.cerrar_si_se_puede(f_bonificaciones)
        Utilidades.cerrar_si_se_puede(f_bono14)
        Utilidades.cerrar_si_se_puede(f_comisiones)
        Utilidades.cerrar_si_se_puede(f_descuentos)
        ' Horas dobles and horas extra are listed here as well as on their buttons. Without these
        ' entries, their lookups would be left out when the settings window closes.
        Utilidades.cerrar_si_se_puede(f_horas_dobles)
        Utilidades.cerrar_si_se_puede(f_horas_extra)
        Utilidades.cerrar_si_se_puede(f_igss)
        Utilidades.cerrar_si_se_puede(f_igss_patronal)
        Utilidades.cerrar_si_se_puede(f_intecap)
        Utilidades.cerrar_si_se_puede(f_irtra)
        Utilidades.cerrar_si_se_puede(f_isr)
        Utilidades.cerrar_si_se_puede(f_otras_retenciones)
        Utilidades.cerrar_si_se_puede(f_otros_descuentos)
        Utilidades.cerrar_si_se_puede(f_otros_gastos)
        Utilidades.cerrar_si_se_puede(f_otros_ingresos)
        Utilidades.cerrar_si_se_puede(f_pasivo_laboral)
        Utilidades.cerrar_si_se_puede(f_provision_aguinaldo)
        Utilidades.cerrar_si_se_puede(f_provision_bono14)
        Utilidades.cerrar_si_se_puede(f_sueldos)
        Utilidades.cerrar_si_se_puede(f_sueldos_por_pagar)
        Utilidades.cerrar_si_se_puede(f_cuotas_patronales_por_pagar)
        ' The provisiones and provision fields have similar names but are distinct windows, so
        ' each one needs its own line in this list.
        Utilidades.cerrar_si_se_puede(f_provisiones_bono14)
        Utilidades.cerrar_si_se_puede(f_provision_pasivo_laboral)
        Utilidades.cerrar_si_se_puede(f_provisiones_aguinaldo)
    End Sub

    ''' <summary>
    ''' Runs when the user picks an account in f_iva_cobrar. The account id is what goes into the
    ''' association. The label only shows nombre_completo for display. Setting modificado marks the
    ''' edit as changed, the same as the clear buttons do.
    ''' </summary>
    Private Sub iva_cobrar_seleccionado(cta As CuentaContable) Handles f_iva_cobrar.seleccionado
        ' cta is read without a check, so the lookup must pass a real account. With Nothing, this
        ' first statement throws, and neither the model, the label nor the flag changes.
        m_asociacion.iva_cobrar = cta.id
        Me.lblIvaCobrar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub iva_pagar_seleccionado(cta As CuentaContable) Handles f_iva_pagar.seleccionado
        m_asociacion.iva_pagar = cta.id
        Me.lblIvaPagar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' The handlers are not in the same order as the open buttons. Each one is tied to its window
    ''' only by its Handles clause, so its place in the class has no effect.
    ''' </summary>
    Private Sub cuentas_pagar_seleccionado(cta As CuentaContable) Handles f_cuentas_pagar.seleccionado
        m_asociacion.cuentas_pagar = cta.id
        Me.lblCuentasPagar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub cuentas_cobrar_seleccionado(cta As CuentaContable) Handles f_cuentas_cobrar.seleccionado
        m_asociacion.cuentas_cobrar = cta.id
        Me.lblCuentasCobrar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub compras_seleccionado(cta As CuentaContable) Handles f_compras.seleccionado
        ' A pick for Compras writes compra_mercaderia, the same property the Quitar button clears,
        ' so picking and clearing act on one field.
        m_asociacion.compra_mercaderia = cta.id
        Me.lblCompra.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub ventas_seleccionado(cta As CuentaContable) Handles f_ventas.seleccionado
        m_asociacion.ventas = cta.id
        Me.lblVentas.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Caja follows the same three steps as every handler: the id goes into the model, the full
    ''' name goes into the label, and the changed flag is set.
    ''' </summary>
    Private Sub caja_seleccionado(cta As CuentaContable) Handles f_caja.seleccionado
        m_asociacion.caja = cta.id
        Me.lblCaja.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub exento_seleccionado(cta As CuentaContable) Handles f_exento.seleccionado
        m_asociacion.exento = cta.id
        Me.lblExento.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub inventario_seleccionado(cta As CuentaContable) Handles f_inventario.seleccionado
        m_asociacion.inventario = cta.id
        Me.lblInventario.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub resultados_seleccionado(cta As CuentaContable) Handles f_resultados.seleccionado
        m_asociacion.resultados = cta.id
        Me.lblResultados.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Example: choosing an account whose id is 518 in the Aguinaldo lookup sets aguinaldo to 518
    ''' and shows that account's nombre_completo. Clearing afterwards puts Integer.MinValue back.
    ''' </summary>
    Private Sub aguinaldo_seleccionado(cta As CuentaContable) Handles f_aguinaldo.seleccionado
        m_asociacion.aguinaldo = cta.id
        Me.lblAguinaldo.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub bonificaciones_seleccionado(cta As CuentaContable) Handles f_bonificaciones.seleccionado
        m_asociacion.bonificaciones = cta.id
        Me.lblBonificaciones.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub bono14_seleccionado(cta As CuentaContable) Handles f_bono14.seleccionado
        m_asociacion.bono14 = cta.id
        Me.lblBono14.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub comisiones_seleccionado(cta As CuentaContable) Handles f_comisiones.seleccionado
        m_asociacion.comisiones = cta.id
        Me.lblComisiones.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub descuentos_seleccionado(cta As CuentaContable) Handles f_descuentos.seleccionado
        m_asociacion.descuentos = cta.id
        Me.lblDescuentos.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This receives selections from the lookup opened by btnHorasDobles. The selected id replaces
    ''' whatever a previous selection or clear left in horas_dobles.
    ''' </summary>
    Private Sub horas_dobles_seleccionado(cta As CuentaContable) Handles f_horas_dobles.seleccionado
        m_asociacion.horas_dobles = cta.id
        Me.lblHorasDobles.Text = cta.nombre_completo
        ' The flag is set on every pick, even when the chosen account is the one already linked,
        ' because the handler does not compare the old id with cta.id.
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' A pick in the horas extra lookup replaces whatever horas_extra held, whether that was a
    ''' previous id or the Integer.MinValue left by a clear.
    ''' </summary>
    Private Sub horas_extra_seleccionado(cta As CuentaContable) Handles f_horas_extra.seleccionado
        m_asociacion.horas_extra = cta.id
        Me.lblHorasExtra.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Each pick in the IGSS lookup overwrites the last one. Several picks before saving leave only
    ''' the final account in igss.
    ''' </summary>
    Private Sub igss_seleccionado(cta As CuentaContable) Handles f_igss.seleccionado
        m_asociacion.igss = cta.id
        Me.lblIgss.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This writes igss_patronal only. The IGSS link from igss_seleccionado is a separate property.
    ''' </summary>
    Private Sub igss_patronal_seleccionado(cta As CuentaContable) Handles f_igss_patronal.seleccionado
        m_asociacion.igss_patronal = cta.id
        Me.lblIgssPatronal.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub intecap_seleccionado(cta As CuentaContable) Handles f_intecap.seleccionado
        m_asociacion.intecap = cta.id
        Me.lblIntecap.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub irtra_seleccionado(cta As CuentaContable) Handles f_irtra.seleccionado
        m_asociacion.irtra = cta.id
        Me.lblIrtra.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub isr_seleccionado(cta As CuentaContable) Handles f_isr.seleccionado
        m_asociacion.isr = cta.id
        Me.lblIsr.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub otras_retenciones_seleccionado(cta As CuentaContable) Handles f_otras_retenciones.seleccionado
        m_asociacion.otras_retenciones = cta.id
        Me.lblOtrasRetenciones.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub otros_descuentos_seleccionado(cta As CuentaContable) Handles f_otros_descuentos.seleccionado
        m_asociacion.otros_descuentos = cta.id
        Me.lblOtrosDescuentos.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub otros_gastos_seleccionado(cta As CuentaContable) Handles f_otros_gastos.seleccionado
        m_asociacion.otros_gastos = cta.id
        Me.lblOtrosGastos.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' When the user picks an account in the otros ingresos lookup, it arrives here and updates
    ''' only otros_ingresos and lblOtrosIngresos.
    ''' </summary>
    Private Sub otros_ingresos_seleccionado(cta As CuentaContable) Handles f_otros_ingresos.seleccionado
        m_asociacion.otros_ingresos = cta.id
        Me.lblOtrosIngresos.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub pasivo_laboral_seleccionado(cta As CuentaContable) Handles f_pasivo_laboral.seleccionado
        m_asociacion.pasivo_laboral = cta.id
        Me.lblPasivoLaboral.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This receives picks from f_provision_aguinaldo only. The Aguinaldo Provisionado lookup
    ''' reaches provisiones_Aguinaldo_seleccionado instead.
    ''' </summary>
    Private Sub provision_aguinaldo_seleccionado(cta As CuentaContable) Handles f_provision_aguinaldo.seleccionado
        m_asociacion.provision_aguinaldo = cta.id
        Me.lblProvisionAguinaldo.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Writes provision_bono14. The provisiones_bono14 property is set only by
    ''' provisiones_bono14_seleccionado.
    ''' </summary>
    Private Sub provision_bono14_seleccionado(cta As CuentaContable) Handles f_provision_bono14.seleccionado
        m_asociacion.provision_bono14 = cta.id
        Me.lblProvisionBono14.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub sueldos_seleccionado(cta As CuentaContable) Handles f_sueldos.seleccionado
        m_asociacion.sueldos = cta.id
        Me.lblSueldos.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub sueldos_por_pagar_seleccionado(cta As CuentaContable) Handles f_sueldos_por_pagar.seleccionado
        m_asociacion.sueldos_por_pagar = cta.id
        Me.lblSueldosPorPagar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' The id goes into cuotas_patronales_por_pagar, the same property its Quitar button sets to
    ''' Integer.MinValue.
    ''' </summary>
    Private Sub cuotas_patronales_por_pagar_seleccionado(cta As CuentaContable) Handles f_cuotas_patronales_por_pagar.seleccionado
        m_asociacion.cuotas_patronales_por_pagar = cta.id
        Me.lblCuotasPatronalesPorPagar.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' This receives picks from the Bono 14 Provisionado lookup and writes provisiones_bono14, the
    ''' property its Quitar button clears.
    ''' </summary>
    Private Sub provisiones_bono14_seleccionado(cta As CuentaContable) Handles f_provisiones_bono14.seleccionado
        m_asociacion.provisiones_bono14 = cta.id
        Me.lblProvisionesBono14.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Writes provisiones_aguinaldo only. The provision_aguinaldo field is set by its own lookup
    ''' and handler.
    ''' </summary>
    Private Sub provisiones_Aguinaldo_seleccionado(cta As CuentaContable) Handles f_provisiones_aguinaldo.seleccionado
        m_asociacion.provisiones_aguinaldo = cta.id
        Me.lblProvisionesAguinaldo.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

    Private Sub provision_pasivo_laboral_seleccionado(cta As CuentaContable) Handles f_provision_pasivo_laboral.seleccionado
        ' Writes provision_pasivo_laboral, separate from pasivo_laboral. Like every handler here,
        ' it changes only memory until guardar saves the whole association.
        m_asociacion.provision_pasivo_laboral = cta.id
        Me.lblProvisionPasivoLaboral.Text = cta.nombre_completo
        Me.modificado = True
    End Sub

End Class
End Namespace
