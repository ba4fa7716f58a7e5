' A Windows form that lists the purchases or sales linked to a VAT withholding and lets the user
' attach one from a combo or detach grid rows. The constructor builds the grid columns, fills the
' combo and binds the lines, and Load then sets inicializado so the combo handler fills the detail
' labels only after setup. Each save or delete writes the document and m.actualizarMonto in one
' Npgsql transaction, reloads lines, combo and total, and raises Actualizado. RetencionIvaEmitida
' works on Compra records, and the other types work on Venta records.
Namespace Gui
Public Class EditarLineasRetencion
  Private m As Retencion
  ''' <summary>
  ''' Gates the combo, the save button and the Delete key.
  ''' </summary>
  Private permitido_editar As Boolean
  ''' <summary>
  ''' Stays False until Load, so the SelectedIndexChanged events raised while cargar_cbbs binds the
  ''' combo do not load a document.
  ''' </summary>
  Private inicializado As Boolean
  ''' <summary>
  ''' Raised only after a successful commit, so the owner can refresh its own view.
  ''' </summary>
  Public Event Actualizado()
  Public Sub New(ByRef retencion As Retencion, ByVal _permitido_editar As Boolean)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    permitido_editar = _permitido_editar
    m = retencion
    ' Detail labels start at zero and today until a document is picked.
    lblTotal.moneda = 0
    lblTotalFactura.moneda = 0
    lblFecha.fecha = Date.Now
    Me.Text = retencion.titulo_detalle
    txtRetenido.Formato = Constantes.FMoneda
    If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
      labelDoc.Text = "Compra"
    End If
    ' Columns are created before binding so each one binds by its DataPropertyName.
    crear_columnas()
    cargar_cbbs()
    cargar_lineas()
    Icon = My.Resources.compras
  End Sub
  Private Sub EditarLineasRetencion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    actualizar_total()
    inicializado = True
    cbbDocumento.Enabled = permitido_editar
    btnGuardar.Enabled = permitido_editar
    lblTotal.Enabled = True
  End Sub
  Private Sub crear_columnas()
    With Me.dgvLineas
      ' Seven columns, addressed by index below; the hidden "id" column is read by name when rows
      ' are deleted.
      .Columns.AddRange({New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
      .Columns(0).DataPropertyName = "id"
      .Columns(0).Name = "id"
      .Columns(0).Visible = False
      .Columns(1).HeaderText = "Tipo"
      .Columns(1).DataPropertyName = "tipo"
      .Columns(1).Name = "tipo"
      .Columns(1).Width = 120
      .Columns(2).HeaderText = "Serie"
      .Columns(2).DataPropertyName = "serie"
      .Columns(2).Width = 80
      .Columns(3).HeaderText = "Número"
      .Columns(3).DataPropertyName = "numero"
      .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
      .Columns(4).HeaderText = "Emisión"
      .Columns(4).DataPropertyName = "fecha"
      .Columns(4).Width = 80
      .Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"
      .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
      .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      .Columns(5).HeaderText = "Total"
      .Columns(5).DataPropertyName = "monto"
      .Columns(5).Width = 80
      ' Positive, negative and zero sections: for example -1234.5 shows as (1,234.50) and 0 shows
      ' as 0.00.
      .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
      .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(6).HeaderText = "Retenido"
      .Columns(6).DataPropertyName = "retenido"
      .Columns(6).Width = 80
      .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
      .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End With
  End Sub
  Private Sub cargar_cbbs()
    With cbbDocumento
      ' ValueMember id is what the Compra or Venta constructor receives. Setting SelectedIndex to
      ' -1 leaves nothing selected, so both save methods return early until the user picks a
      ' document.
      .DataSource = m.documentos_por_asociar()
      .DisplayMember = "numero"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With
  End Sub
  Private Sub cargar_lineas()
    dgvLineas.DataSource = m.lineas()
  End Sub
  Private Sub actualizar_total()
    lblTotal.moneda = m.monto
  End Sub
  Private Sub mostrar_datos_doc()
    If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
      ' Loads the purchase whose id is the combo's selected value.
      Dim c As New Compra(CInt(cbbDocumento.SelectedValue))
      lblFecha.fecha = c.fecha_emision
      lblTotalFactura.moneda = c.monto
      ' A retained amount of zero or less counts as none, so the balance is the full total.
      ' Otherwise, for example, 1000 with 120 retained shows a balance of 880. The retained box is
      ' prefilled, and saving writes back whatever it then holds.
      If c.retenido <= 0 Then
        txtRetenido.set_numero(0)
        lblSaldo.moneda = c.monto
      Else
        txtRetenido.set_numero(c.retenido)
        lblSaldo.moneda = c.monto - c.retenido
      End If
    Else
      Dim v As New Venta(CInt(cbbDocumento.SelectedValue))
      lblFecha.fecha = v.fecha_emision
      lblTotalFactura.moneda = v.monto
      If v.retenido <= 0 Then
        txtRetenido.set_numero(0)
        lblSaldo.moneda = v.monto
      Else
        txtRetenido.set_numero(v.retenido)
        lblSaldo.moneda = v.monto - v.retenido
      End If
    End If
  End Sub
  Private Sub guardarRecibido()
    ' Without a selection there is nothing to save.
    If cbbDocumento.SelectedIndex = -1 Then Return
    Dim v As New Venta(CInt(cbbDocumento.SelectedValue))
    ' Only this type checks for an earlier link and sets the withholding id and amount before the
    ' update.
    If m.tipo_documento = TiposDocumento.RetencionIvaRecibida Then
      ' Refuses a sale already linked and names that withholding's number and issue date.
      If v.tiene_retencion Then
        With v.ref_retencion
          MessageBox.Show(String.Format("Esta venta ya fue asociada a la retención de IVA no.{0} del {1}.", .numero, .emision.ToString("dd/MM/yyyy")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End With
        Return
      End If
      v.retencion = m.id
      v.retenido = txtRetenido.Numero
    End If

    Dim cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Dim t As Npgsql.NpgsqlTransaction = Nothing

    ' Open and BeginTransaction sit inside Try so a connection failure is shown. If Open fails, t
    ' is still Nothing, hence the checks before Rollback.
    Try
      cn.Open()
      t = cn.BeginTransaction

      v.update(cn)
      ' Runs on the same connection after the document update, so the withholding's total changes
      ' in the same transaction.
      m.actualizarMonto(cn)

      t.Commit()

      ' The refresh happens only after the commit. On an error the form keeps its current state.
      cargar_lineas()
      cargar_cbbs()
      actualizar_total()

      RaiseEvent Actualizado()
      ' Clearing the selection does not trigger mostrar_datos_doc, because the handler ignores
      ' index -1.
      cbbDocumento.SelectedIndex = -1
    Catch ex As MesCerradoException
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      If t IsNot Nothing Then t.Rollback()
    Catch ex As Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      If t IsNot Nothing Then t.Rollback()
    Finally
      ' Disposing in Finally releases the connection on success and on both error paths.
      cn.Dispose()
    End Try
  End Sub
  ''' <summary>
  ''' Same flow as guardarRecibido but for purchases, and here the existing-link check always
  ''' applies.
  ''' </summary>
  Private Sub guardarEmitido()
    If cbbDocumento.SelectedIndex = -1 Then Return
    Dim c As New Compra(CInt(cbbDocumento.SelectedValue))
    If c.tiene_retencion Then
      With c.ref_retencion
        MessageBox.Show(String.Format("Esta compra ya fue asociada a la retención de IVA no.{0} del {1}.", .numero, .emision.ToString("dd/MM/yyyy")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End With
      Return
    End If
    c.retencion = m.id
    c.retenido = txtRetenido.Numero
    Dim cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Dim t As Npgsql.NpgsqlTransaction = Nothing

    Try
      cn.Open()
      t = cn.BeginTransaction

      c.update(cn)
      m.actualizarMonto(cn)

      t.Commit()

      cargar_lineas()
      cargar_cbbs()
      actualizar_total()

      RaiseEvent Actualizado()
      cbbDocumento.SelectedIndex = -1
    Catch ex As MesCerradoException
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      If t IsNot Nothing Then t.Rollback()
    Catch ex As Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      If t IsNot Nothing Then t.Rollback()
    Finally
      cn.Dispose()
    End Try
  End Sub
  Private Sub cbbDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbDocumento.SelectedIndexChanged
    ' Skips events raised before Load and when the selection is cleared.
    If inicializado AndAlso cbbDocumento.SelectedIndex <> -1 Then
      mostrar_datos_doc()
    End If
  End Sub
  Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
    If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
      guardarEmitido()
    Else
      guardarRecibido()
    End If
  End Sub
  Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
    ' Deletion needs edit permission and at least one selected row.
    If Not permitido_editar OrElse dgvLineas.SelectedRows.Count = 0 Then Return
    Select Case e.KeyCode
      Case Keys.Delete
        If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
          Return
        End If
        Dim cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Dim t As Npgsql.NpgsqlTransaction = Nothing

        ' Only opening is guarded here. Per-row failures are handled inside the loop.
        Try
          cn.Open()
          t = cn.BeginTransaction
        Catch ex As System.Exception
          MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          cn.Dispose()
          Return
        End Try

        For Each fila As DataGridViewRow In dgvLineas.SelectedRows
          Try
            If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
              ' Unlinks the purchase by setting retencion to Integer.MinValue and retenido to 0.
              Dim c As New Compra(CInt(fila.Cells("id").Value)) With {.retencion = Integer.MinValue, .retenido = 0}
              c.update(cn)
            ElseIf m.tipo_documento = TiposDocumento.RetencionIvaRecibida Then
              Dim v As New Venta(CInt(fila.Cells("id").Value)) With {.retencion = Integer.MinValue, .retenido = 0}
              v.update(cn)
            End If
            ' Recomputed after every row inside the same transaction.
            m.actualizarMonto(cn)
          Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failure on any row rolls back every earlier row too, so the deletion is all or
            ' nothing.
            t.Rollback()
            cn.Close()
            Return
          Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            t.Rollback()
            cn.Close()
            Return
          End Try
        Next

        ' A single commit after all rows succeed, followed by the same refresh as the save
        ' methods.
        t.Commit()
        cn.Close()

        cargar_lineas()
        actualizar_total()
        cargar_cbbs()

        RaiseEvent Actualizado()
    End Select
  End Sub
  Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub
End Class
End Namespace
