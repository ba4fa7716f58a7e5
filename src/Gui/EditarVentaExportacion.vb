' Edits the export details of a sale: consignee name, address, country, place of dispatch and
' incoterm, held in a VentaExportacion loaded by the sale's id. The constructor fills the incoterm
' list, then either seeds a new record from the sale or copies the stored record into the
' controls. Only after that does it set inicializado, so the change handlers start copying trimmed
' control text into the record. guardar checks that name and address are present, inserts or
' updates, and closes the form.
Imports DORSANIA.General.Controles

Namespace Gui
Public Class EditarVentaExportacion
    Inherits FormEdicion

    Private m As VentaExportacion
    Private m_venta As Venta
    Private editable As Boolean = False

    Public Sub New(ByRef venta As Venta)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.m_venta = venta
        Me.id = m_venta.id
        Me.Text &= " " & m_venta(False)

        ' The list shows the code followed by its description but binds the bare code, so
        ' SelectedValue and m.incoterm hold only the code.
        comboIncoterm.DataSource = Dal.Pg.Query.tabla("SELECT codigo, codigo || ' ' || descripcion AS descripcion" & _
                                                      " FROM clases" & _
                                                      " WHERE clase='sat.incoterms'" & _
                                                      " ORDER BY codigo", "tabla")
        comboIncoterm.ValueMember = "codigo"
        comboIncoterm.DisplayMember = "descripcion"

        Me.m = New VentaExportacion(m_venta.id)
        ' Loading by the sale's id yields id 0 when no export record exists yet; the id is then
        ' set to the sale's id so insert stores it under the same key.
        Me.nuevo_registro = m.id = 0

        If Me.nuevo_registro Then
            m.id = m_venta.id
            ' Setting SelectedValue raises SelectedIndexChanged, but inicializado is still False,
            ' so the handler skips it and the record must be assigned by hand.
            Me.comboIncoterm.SelectedValue = "ZZZ" 'ZZZ "Otros" Fte: anexo de lo referente a la nomenclatura de incoterm versión 3.3 pag. 10
            m.incoterm = nz_string(Me.comboIncoterm.SelectedValue)

            'el consignatario será el mismo que el de la venta, pero se puede modificar si el usuario quiere
            Me.txtNombreConsignatario.Text = m_venta.nombre
            ' As with the incoterm, every default goes to both the control and the record, because
            ' the handlers ignore changes made during construction.
            m.nombre_consignatario = m_venta.nombre

            Me.txtDireccionConsignatario.Text = m_venta.direccion
            m.direccion_consignatario = m_venta.direccion
        Else
            ' These assignments also fire the handlers, which do nothing yet, so the record keeps
            ' its stored values as loaded, without trimming.
            With m
                Me.txtNombreConsignatario.Text = .nombre_consignatario
                Me.txtDireccionConsignatario.Text = .direccion_consignatario
                Me.txtPaisConsignatario.Text = .pais_consignatario
                Me.txtLugarExpedicion.Text = .lugar_expedicion
                Me.comboIncoterm.SelectedValue = .incoterm
            End With
        End If

        Me.Icon = My.Resources.Resources.clientes

        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Checks the record, not the controls; since the handlers trim, a name of only spaces is
    ''' stored as empty and fails here. Country, place and incoterm are not required.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m.nombre_consignatario) Then
            MessageBox.Show(String.Format(My.Resources.Resources.CampoVacio, "Nombre consignatario"), _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            txtNombreConsignatario.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m.direccion_consignatario) Then
            MessageBox.Show(String.Format(My.Resources.Resources.CampoVacio, "Dirección consignatario"), _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            txtDireccionConsignatario.Focus()
            Return False
        End If

        Return True
    End Function

    Protected Overrides Sub guardar()
        If validar() = False Then Exit Sub

        Try
            ' After a successful insert the flag flips so any later save updates instead of
            ' inserting again.
            If Me.nuevo_registro Then
                m.insert()
                Me.nuevo_registro = False
            Else
                m.update()
            End If

            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNombreConsignatario_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombreConsignatario.TextChanged
        If Me.inicializado Then
            m.nombre_consignatario = Me.txtNombreConsignatario.Text.Trim
        End If
    End Sub

    Private Sub txtDireccionConsignatario_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDireccionConsignatario.TextChanged
        If Me.inicializado Then
            m.direccion_consignatario = Me.txtDireccionConsignatario.Text.Trim
        End If
    End Sub

    Private Sub txtPaisConsignatario_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPaisConsignatario.TextChanged
        If Me.inicializado Then
            m.pais_consignatario = Me.txtPaisConsignatario.Text.Trim
        End If
    End Sub

    Private Sub txtLugarExpedicion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLugarExpedicion.TextChanged
        If Me.inicializado Then
            m.lugar_expedicion = Me.txtLugarExpedicion.Text.Trim
        End If
    End Sub

    Private Sub comboIncoterm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboIncoterm.SelectedIndexChanged
        If Me.inicializado Then
            m.incoterm = nz_string(Me.comboIncoterm.SelectedValue)
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

End Class
End Namespace
