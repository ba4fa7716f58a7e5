' A window for editing the debit and credit lines of one policy: it loads the lines into a grid,
' keeps a running debit/credit balance and writes each change back through the policy object. Load
' fills the account combos, creates default lines only if the policy has none, then reads the
' lines and computes totals. One entry panel serves both adding and editing, switched by
' modo_agregar. After every insert, update, delete or Excel import, both change events are raised
' with the policy id so listeners can refresh.
Namespace Gui
Public Class EditarLineasPoliza

    Implements IFormHijo

    ''' <summary>
    ''' Raised from FormClosed, after any open import window has been closed.
    ''' </summary>
    Public Event Cerrado()
    ''' <summary>
    ''' Parameterless change notice; it is always raised together with Actualizar.
    ''' </summary>
    Public Event Actualizado()
    ''' <summary>
    ''' The interface's change event, raised with the policy id next to Actualizado.
    ''' </summary>
    Private Event Actualizar As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado

    ''' <summary>
    ''' Import window, reused while it can still be opened; its Actualizado event triggers a full
    ''' reload of the grid.
    ''' </summary>
    Private WithEvents f_importar As ImportarExcelLineasPoliza

    Private _id_form As Integer
    Public Property id() As Integer Implements IFormHijo.id
        Get
            Return _id_form
        End Get
        Set(value As Integer)
            _id_form = value
        End Set
    End Property

    Private inicializado As Boolean = False
    Private m_poliza As IPoliza
    Sub New(poliza As IPoliza)

        InitializeComponent()

        m_poliza = poliza

        ' The window takes the policy id, so parent code can tell which policy this child form
        ' belongs to.
        Me.id = m_poliza.id

        Me.lblMonto.moneda_vacio = m_poliza.monto

        Me.Text = m_poliza.titulo_detalle

        crear_columnas()
        txtDebe.Formato = FMoneda
        txtHaber.Formato = FMoneda

        ' Start in add mode; the setter also disables saving when the policy is already printed.
        Me.modo_agregar = True

    End Sub

    ''' <summary>
    ''' Closing is only questioned when the policy's stored debit and credit totals differ;
    ''' answering No cancels the close.
    ''' </summary>
    Private Sub EditarLineasPoliza_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If m_poliza.total_debe <> m_poliza.total_haber Then
            If MessageBox.Show("La póliza no cuadra, ¿desea continuar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub EditarLineasPoliza_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargar_cbbs()
        generar_lineas()
        cargar_lineas()
        actualizar_totales()
        inicializado = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Switches the shared entry panel between adding a new line and saving the selected one. Only
    ''' the add branch re-checks the printed flag, so entering edit mode leaves btnGuardar's Enabled
    ''' state as it was.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"

                btnGuardar.Enabled = Not m_poliza.impresa
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property


    ''' <summary>
    ''' Seven grid columns in a fixed order: id, code, name, debit, credit, description, account id.
    ''' Other methods address cells by index 0–4 and by the names debe, haber and descripcion, so
    ''' reordering them breaks editing and totals.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).HeaderText = "Código"
            .Columns(1).Width = 140

            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).DataPropertyName = "debe"
            .Columns(3).Name = "debe"
            .Columns(3).HeaderText = "Debe"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = FMonedaVacio
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).Width = 120


            .Columns(4).DataPropertyName = "haber"
            .Columns(4).Name = "haber"
            .Columns(4).HeaderText = "Haber"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = FMonedaVacio
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 120

            .Columns(5).DataPropertyName = "descripcion"
            .Columns(5).Name = "descripcion"
            .Columns(5).Visible = False
            .Columns(6).DataPropertyName = "id_cuenta"
            .Columns(6).Visible = False
        End With
    End Sub
    Private Sub cargar_cbbs()
        With cbbCodigo
            .DisplayMember = "Value"
            .ValueMember = "Key"
            ' Both combos use Key as the account id and Value as display text, so setting
            ' SelectedValue on one can be mirrored to the other.
            Dim dic = CuentaContable.listaCombobox("codigo")
            .DataSource = dic
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            For Each d In dic
                .AutoCompleteCustomSource.Add(d.Value)
            Next
        End With
        With cbbNombre
            .DisplayMember = "Value"
            .ValueMember = "Key"
            Dim dic = CuentaContable.listaCombobox("nombre")
            .DataSource = dic
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            For Each d In dic
                .AutoCompleteCustomSource.Add(d.Value)
            Next
        End With
    End Sub
    ''' <summary>
    ''' The reader's ordinals do not follow grid order: 0, 1, 2, 4, 5, 3, 6 feed the id, code, name,
    ''' debit, credit, description and account id columns. A null debit, credit or description
    ''' passes through the nz_ helpers. An empty result leaves the grid untouched.
    ''' </summary>
    Private Sub cargar_lineas()
        Using r = m_poliza.reader_lineas()
            If Not r.HasRows Then Exit Sub
            Do While r.Read
                With r
                    dgvLineas.Rows.Add(.GetInt32(0),
                                       .GetString(1),
                                       .GetString(2),
                                       nz_decimal(.GetValue(4)),
                                       nz_decimal(.GetValue(5)),
                                       nz_string(.GetValue(3)),
                                       .GetInt32(6)
                                       )
                End With
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Loads the first selected row into the entry panel for editing. The line is rebuilt from the
    ''' policy by id rather than read from the cells.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        modo_agregar = False

        With dgvLineas.SelectedRows.Item(0)
            Dim l = m_poliza.new_linea(CInt(.Cells(0).Value))
            cbbCodigo.SelectedValue = l.cuenta_contable
            cbbNombre.SelectedValue = l.cuenta_contable
            txtDebe.Numero = l.debe
            txtHaber.Numero = l.haber
            txtNotas.Text = l.descripcion
            ' SelectNextControl can move focus out of the grid and raise RowLeave, which would
            ' switch straight back to add mode; the flag blocks that for this one move.
            registrar_rowleave = False
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With
        cbbCodigo.Focus()
        cbbCodigo.SelectAll()
    End Sub

    ''' <summary>
    ''' Totals come from the grid cells, not from the policy. Example: debits 100 and 50 against one
    ''' credit of 120 show a difference of 30.
    ''' </summary>
    Private Sub actualizar_totales()
        Dim suma_debe As Decimal = 0
        Dim suma_haber As Decimal = 0
        For Each row As DataGridViewRow In dgvLineas.Rows
            suma_debe += nz_decimal(row.Cells.Item("debe").Value)
            suma_haber += nz_decimal(row.Cells.Item("haber").Value)
        Next
        lblDebe.Text = suma_debe.ToString(FMoneda)
        lblHaber.Text = suma_haber.ToString(FMoneda)

        lblTotal.Text = (suma_debe - suma_haber).ToString(FMoneda)
    End Sub

    ''' <summary>
    ''' Default lines are only generated for a policy with no lines. A closed month is silently
    ''' ignored, and in that case no change event is raised.
    ''' </summary>
    Private Sub generar_lineas()
        If m_poliza.cantidad_lineas > 0 Then Exit Sub
        Try
            m_poliza.generar_lineas()
            RaiseEvent Actualizado()
            RaiseEvent Actualizar(m_poliza.id)
        Catch ex As MesCerradoException
            Exit Sub
        End Try
    End Sub

    Private Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' A missing selection or account id 0 converts to 0, which counts as no account; the list
        ' opens so the user can pick one.
        If CInt(cbbCodigo.SelectedValue) = Nothing Then
            MessageBox.Show("La cuenta seleccionada no existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Exit Sub
        End If

        ' Builds a fresh line object and fills it from the panel. In edit mode its id is then
        ' replaced with the selected row's id before update.
        With m_poliza.new_linea(Integer.MinValue)
            .padre = m_poliza.id
            .debe = txtDebe.Numero
            .haber = txtHaber.Numero
            .cuenta_contable = CInt(cbbCodigo.SelectedValue)
            .descripcion = txtNotas.Text.Trim

            Dim cuenta = New CuentaContable(.cuenta_contable)

            If modo_agregar Then
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try

                ' Only the first five columns are filled, so a newly added row has no description
                ' or account id in the grid until the lines are reloaded.
                dgvLineas.Rows.Add(.id, cuenta.codigo, cuenta.nombre, .debe, .haber)
                dgvLineas.CurrentCell = dgvLineas.Rows.Item(dgvLineas.Rows.Count - 1).Cells(1)
                cbbCodigo.Focus()
                cbbCodigo.SelectAll()
                ' The debit and credit boxes are prefilled with the policy's remaining
                ' differences, ready to balance the next line.
                txtDebe.Numero = m_poliza.diferencia_debe
                txtHaber.Numero = m_poliza.diferencia_haber
                txtNotas.Text = String.Empty
            Else
                .id = CInt(dgvLineas.SelectedRows.Item(0).Cells.Item(0).Value)
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
                dgvLineas.SelectedRows.Item(0).Cells(1).Value = cuenta.codigo
                dgvLineas.SelectedRows.Item(0).Cells(2).Value = cuenta.nombre
                dgvLineas.SelectedRows.Item(0).Cells(3).Value = .debe
                dgvLineas.SelectedRows.Item(0).Cells(4).Value = .haber
                dgvLineas.SelectedRows.Item(0).Cells("descripcion").Value = .descripcion
                labelNotas.Text = .descripcion
                ' Once the edit is saved, the panel goes back to add mode and focus returns to the
                ' grid.
                modo_agregar = True
                dgvLineas.Focus()
            End If

        End With


        ' Totals are refreshed only after a successful insert or update, because a closed-month
        ' error exits earlier.
        actualizar_totales()

        RaiseEvent Actualizado()
        RaiseEvent Actualizar(m_poliza.id)

    End Sub

    ''' <summary>
    ''' Enter edits the selected line. Delete removes every selected line, but only if the policy is
    ''' not printed and the user confirms.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()

            Case Keys.Delete
                e.SuppressKeyPress = True
                If m_poliza.impresa Then
                    MessageBox.Show("No puede modificar la partida", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                If Windows.Forms.DialogResult.Yes = MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    For Each row As DataGridViewRow In dgvLineas.SelectedRows
                        With m_poliza.new_linea(CInt(row.Cells.Item(0).Value))
                            ' A closed month stops the remaining deletions. Any other error is
                            ' reported and the loop moves on to the next row. A row leaves the
                            ' grid only after its delete call returns.
                            Try
                                .delete()
                                dgvLineas.Rows.Remove(row)
                            Catch ex As MesCerradoException
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End With
                    Next
                    ' Totals and change events follow the loop even when it stopped early, so they
                    ' reflect whatever rows were actually removed.
                    modo_agregar = True

                    RaiseEvent Actualizado()
                    RaiseEvent Actualizar(m_poliza.id)

                    actualizar_totales()
                End If
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub


    ''' <summary>
    ''' Starts False, so RowLeave has no effect until editar_linea has run once.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If Not registrar_rowleave Then Exit Sub

        modo_agregar = True
    End Sub
    ''' <summary>
    ''' Escape abandons an edit without saving and returns focus to the grid.
    ''' </summary>
    Private Sub EditarLineasPoliza_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub


    Private Sub EditarLineasPoliza_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_importar)
        RaiseEvent Cerrado()
    End Sub

    ''' <summary>
    ''' Keeps the name combo on the same account. In add mode, picking an account also resets the
    ''' amounts to the current differences.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        cbbNombre.SelectedValue = cbbCodigo.SelectedValue

        If modo_agregar Then
            txtDebe.Numero = m_poliza.diferencia_debe
            txtHaber.Numero = m_poliza.diferencia_haber
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the code combo handler, keeping both selections on the same Key.
    ''' </summary>
    Private Sub cbbNombre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNombre.SelectedIndexChanged
        cbbCodigo.SelectedValue = cbbNombre.SelectedValue
        If modo_agregar Then
            txtDebe.Numero = m_poliza.diferencia_debe
            txtHaber.Numero = m_poliza.diferencia_haber
        End If
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        ' A new import window is created only when the existing one cannot be reopened.
        If Not se_puede_abrir(f_importar) Then
            f_importar = New ImportarExcelLineasPoliza(m_poliza)
        End If
        f_importar.Show()
    End Sub

    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        labelNotas.Text = nz_string(dgvLineas.SelectedRows(0).Cells("descripcion").Value)
    End Sub

    ''' <summary>
    ''' After an import the grid is rebuilt from the database rather than patched, then totals are
    ''' recomputed and listeners are notified.
    ''' </summary>
    Private Sub actualizarImportado() Handles f_importar.Actualizado
        dgvLineas.Rows.Clear()
        Me.cargar_lineas()
        Me.actualizar_totales()
        RaiseEvent Actualizado()
        RaiseEvent Actualizar(m_poliza.id)
    End Sub
End Class
End Namespace
