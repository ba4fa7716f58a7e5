' Edits one Poliza record in a form built on FormEdicion. The constructor decides from the
' optional id whether the record is new. The Load handler then either fills defaults into a fresh
' Poliza or copies a loaded one into the controls. Once Load sets inicializado, each control's
' change handler writes its value straight into m_poliza, which holds the pending edits until
' guardar inserts or updates it. Saving a new record switches the form to edit mode and enables
' the buttons that open the child line editors, whose Actualizado events refresh the totals.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarPoliza
    Inherits DORSANIA.Gui.FormEdicion

    Private m_poliza As Poliza

    ''' <summary>
    ''' Integer.MinValue as id marks a new record; only an existing id loads a Poliza here, while a
    ''' new one is built in Load instead.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' This call is required by the designer.
        InitializeComponent()
        ' Assigns the result of the comparison, so nuevo_registro is True only when no id was
        ' passed.
        nuevo_registro = id = Integer.MinValue
        Me.id = id
        MyBase.Size = New System.Drawing.Size(640, 425)
        If Not nuevo_registro Then
            m_poliza = New Poliza(id)
        End If
        With txtEscenario
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            ' Escenario suggestions are fetched once, when the form is constructed.
            .AutoCompleteCustomSource = ReportesContables.listaEscenarios()
        End With
    End Sub

    ''' <summary>
    ''' inicializado is set only at the end of this handler, so the change handlers below ignore the
    ''' control values filled in here instead of writing them back into m_poliza.
    ''' </summary>
    Private Sub EditarPoliza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If nuevo_registro Then
            m_poliza = New Poliza(Integer.MinValue)
            With m_poliza
                .fecha_operacion = Dal.Pg.Servidor.fecha
                .usuario = Dal.Pg.ConnString.usuario
                .es_presupuesto = False
                .emision = Servidor.fecha
                txtEmision.Fecha = .emision
                ' The number is taken from Poliza.siguiente for whatever escenario the new Poliza
                ' holds; editing txtEscenario later recomputes it.
                .numero = Poliza.siguiente(.escenario)
                txtNumero.Text = .numero
                .tipo_documento = TiposDocumento.Poliza
                .empresa = Sesion.empresa.id
                .fiscal = True
                chbFiscal.Checked = .fiscal
                .apertura = chbApertura.Checked
            End With
        Else
            ' The line, duplicate and project buttons act on a stored record, so they are enabled
            ' here for existing records, while btnGenerar follows the apertura flag.
            btnLineas.Enabled = True
            btnDuplicar.Enabled = True
            btnLineasProyectos.Enabled = True
            btnGenerar.Enabled = m_poliza.apertura
            With m_poliza
                id = m_poliza.id
                txtNumero.Text = .numero
                txtEmision.Fecha = .emision
                chbPresupuesto.Checked = .es_presupuesto
                txtConcepto.Text = .concepto
                chbFiscal.Checked = .fiscal
                chbApertura.Checked = .apertura
                txtEscenario.Text = .escenario
                actualizar_totales()
            End With
        End If
        Me.Text = m_poliza.titulo(nuevo_registro)
        ' Budget polizas can be marked only when the session's permissions include the
        ' PolizasPresupuesto task.
        chbPresupuesto.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PolizasPresupuesto)
        inicializado = True
    End Sub

    ''' <summary>
    ''' Totals are looked up by the form's id; lblTotal shows debe minus haber, so 1500 debe and
    ''' 1200 haber show 300.
    ''' </summary>
    Private Sub actualizar_totales()
        Dim tot As New TotalPartida(id)
        lblDebe.moneda = tot.debe
        lblHaber.moneda = tot.haber
        lblTotal.moneda = tot.debe - tot.haber
        lblTotalLineas.numero = tot.lineas
        lblLineasProyectos.numero = m_poliza.cantidad_lineas_proyectos
    End Sub

    Private WithEvents f_lineas As EditarLineasPoliza
    ''' <summary>
    ''' Reuses the open line editor when se_puede_abrir accepts it, otherwise creates a new one over
    ''' the same m_poliza; the enabled check keeps F1 from opening lines before the record is
    ''' stored.
    ''' </summary>
    Private Sub ver_lineas()
        If Not btnLineas.Enabled Then Exit Sub
        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasPoliza(m_poliza)
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    ''' <summary>
    ''' Same reuse-or-create pattern as ver_lineas, for the project split form, with the same
    ''' enabled guard for F2.
    ''' </summary>
    Private Sub ver_lineas_proyectos()
        If btnLineasProyectos.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto = New RepartirEnProyectos(m_poliza, True)
            End If
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Inserts a new record or updates an existing one; MesCerradoException and Dal.Exception are
    ''' shown as warnings and leave the form's mode and buttons unchanged.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_poliza.insert()
            Else
                m_poliza.update()
            End If
            actualizar_totales()
            OnActualizado(m_poliza.id)
            If nuevo_registro Then
                ' From here on the record counts as existing, so a second save calls update rather
                ' than inserting again; id takes the key assigned by insert.
                nuevo_registro = False
                id = m_poliza.id
                btnLineas.Enabled = True
                btnLineasProyectos.Enabled = True
                btnDuplicar.Enabled = True
                Me.Text = m_poliza.titulo(nuevo_registro)
            End If
            btnGenerar.Enabled = m_poliza.apertura
            reset(btnLineas)
        Catch ex As MesCerradoException
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The window title is rebuilt from the number on each edit.
    ''' </summary>
    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_poliza.numero = txtNumero.Text
            Me.Text = m_poliza.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub BtnLineas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub EditarPoliza_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas_proyecto)
        Utilidades.cerrar_si_se_puede(f_lineas)
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        ' Opening lines use the calendar year before the emision year: an emision in year Y gives
        ' a range from 1 January to 31 December of Y minus 1.
        Dim anio As Integer = m_poliza.emision.Year - 1
        If MessageBox.Show(String.Format("¿Desea generar líneas basadas en saldos del año {0}?", anio), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.No Then
            ' The resource query template is filled with the poliza id and the two range dates,
            ' and the totals are reloaded afterwards so the new lines show.
            Dal.Pg.Query.non_query(String.Format(My.Resources.qry_generar_poliza_apertura, Utilidades.fix(m_poliza.id, True), Utilidades.fix(New Date(anio, 1, 1), True), Utilidades.fix(New Date(anio, 12, 31), True)))
            actualizar_totales()
        End If
    End Sub

    ''' <summary>
    ''' F1 opens the lines editor and F2 the project split, both through the same enabled checks as
    ''' the buttons.
    ''' </summary>
    Private Sub EditarPoliza_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ver_lineas()
        End If

        If e.KeyCode = Windows.Forms.Keys.F2 Then
            ver_lineas_proyectos()
        End If
    End Sub

    ''' <summary>
    ''' The date is copied on Validated rather than on every change, so m_poliza.emision only takes
    ''' a value that passed the control's validation.
    ''' </summary>
    Private Sub txtEmision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_poliza.emision = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtConcepto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConcepto.TextChanged
        If inicializado Then
            m_poliza.concepto = txtConcepto.Text
        End If
    End Sub

    Private Sub chbFiscal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbFiscal.CheckedChanged
        If inicializado Then
            m_poliza.fiscal = chbFiscal.Checked
        End If
    End Sub

    Private Sub chbPresupuesto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbPresupuesto.CheckedChanged
        If inicializado Then
            m_poliza.es_presupuesto = chbPresupuesto.Checked
        End If
    End Sub

    Private Sub chbApertura_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbApertura.CheckedChanged
        If inicializado Then
            m_poliza.apertura = chbApertura.Checked
            ' btnGenerar stays disabled for a record without a positive id, even when apertura is
            ' checked.
            If m_poliza.id > 0 Then
                btnGenerar.Enabled = m_poliza.apertura
            End If
        End If
    End Sub

    Private Sub txtEscenario_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEscenario.TextChanged
        If inicializado Then
            ' A new escenario recomputes the number; setting txtNumero.Text fires
            ' txtNumero_TextChanged, which also updates m_poliza.numero and the title.
            m_poliza.escenario = txtEscenario.Text.Trim
            txtNumero.Text = Poliza.siguiente(m_poliza.escenario)
        End If
    End Sub

    ''' <summary>
    ''' The copy is not opened here; raising OnActualizado with its id lets listeners refresh, and
    ''' any failure is shown as an error message.
    ''' </summary>
    Private Sub btnDuplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicar.Click
        Try
            Dim nv As Poliza = CType(m_poliza.duplicar(), Poliza)
            OnActualizado(nv.id)
            MessageBox.Show("Se creó la nueva póliza " + nv.numero + ". Puede verla desde la pantalla de Operación.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnLineasProyectos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyectos()
    End Sub

    ''' <summary>
    ''' Handles Actualizado from both child forms, reloading the totals and passing the change on to
    ''' this form's own listeners.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado, f_lineas_proyecto.Actualizado
        actualizar_totales()
        OnActualizado(m_poliza.id)
    End Sub

End Class
End Namespace
