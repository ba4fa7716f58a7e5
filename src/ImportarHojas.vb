' Imports sheets for a chosen company, date range and rubro by calling PostgreSQL functions, with
' an optional list of holidays typed into the grid. The Load handler fills the company and rubro
' combos, sets the range to the previous month and builds the two grid columns. btnImportar_Click
' reads those controls, runs a validation query first and stops if it returns any rows. Otherwise
' it packs the grid rows into two parallel arrays, runs the import and raises Actualizado.
Option Strict On
Public Class ImportarHojas

#Region "Eventos"

    ''' <summary>
    ''' Raised only after importar_hojas completes without an exception. It is not raised when the
    ''' validation returns errors.
    ''' </summary>
    Public Event Actualizado()

#End Region

#Region "Subs"

    Private Sub ImportarHojas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The selected company text is later passed unchanged as the company argument to both
        ' database functions.
        Using drd As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader("SELECT DISTINCT nombre FROM hojas.empresas ORDER BY nombre")
            Do While drd.Read()
                comboEmpresa.Items.Add(drd.GetString(0))
            Loop
        End Using
        If comboEmpresa.Items.Count > 0 Then
            comboEmpresa.SelectedIndex = 0
        Else
            MessageBox.Show("No hay empresas configuradas en la aplicación en línea.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If

        cbbRubro.DataSource = RubroProyecto.lista_mantenimiento()
        cbbRubro.ValueMember = "id"
        cbbRubro.DisplayMember = "nombre"
        ' Index 0 needs lista_mantenimiento to return at least one row. The selected id becomes
        ' the last argument of importar_hojas.
        cbbRubro.SelectedIndex = 0

        ' The default range covers the whole previous calendar month. Run in March, AddMonths(-1)
        ' gives February, so Desde is its first day and Hasta its last. Run in January, it gives
        ' December of the previous year.
        With Today.AddMonths(-1)
            txtDesde.Fecha = Utilidades.primer_dia_mes(.Month, .Year)
            txtHasta.Fecha = Utilidades.ultimo_dia_mes(.Month, .Year)
            With dgvLista
                .AutoGenerateColumns = False
                ' Columns are added by hand, and btnImportar_Click reads them back by the names
                ' fecha and nombre, so renaming either breaks holiday collection.
                .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)
                With .Columns(0)
                    .Name = "fecha"
                    .HeaderText = "Fecha"
                    .ValueType = GetType(DateTime)
                    .DefaultCellStyle.Format = "dd/MM/yyyy"
                    .Width = 80
                End With
                With .Columns(1)
                    .Name = "nombre"
                    .HeaderText = "Descripción"
                    .AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
                End With
            End With
        End With
    End Sub

#End Region

#Region "Funciones"

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If txtDesde.Fecha = Nothing Then
            MessageBox.Show("Ingrese una fecha.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDesde.Focus()
            Exit Sub
        End If
        If txtHasta.Fecha = Nothing Then
            MessageBox.Show("Ingrese una fecha.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtHasta.Focus()
            Exit Sub
        End If

        Dim errores As DataTable

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Validation runs as its own query with the same range and company. Any returned row
            ' is shown in ImportarHojasErrores, and the import is skipped.
            errores = Dal.Pg.Query.tabla(String.Format("SELECT * FROM importar_hojas_errores({0}, {1}, {2})",
                                                       Utilidades.fix(txtDesde.Fecha, True, False),
                                                       Utilidades.fix(txtHasta.Fecha, True, False),
                                                       Utilidades.fix(comboEmpresa.SelectedItem.ToString(), True, False)), "tabla")
            If errores.Rows.Count > 0 Then
                Call New ImportarHojasErrores(errores).Show()
                ' The cursor is reset here because Return leaves the Try before the reset at the
                ' end.
                Me.Cursor = Cursors.Default
                Return
            End If

            Dim feriados_fechas As New List(Of String), feriados_nombres As New List(Of String)
            ' The literal NULL is sent when no grid row has a date, so the function gets SQL nulls
            ' instead of empty arrays.
            Dim arreglo_fechas = "NULL", arreglo_nombres = "NULL"
            If dgvLista.Rows.Count > 0 Then
                For Each fila As DataGridViewRow In dgvLista.Rows
                    ' Rows without a date are skipped, and each name is added only with its date,
                    ' so both lists stay aligned by index.
                    If Utilidades.nz_date(fila.Cells("fecha").Value) <> Nothing Then
                        feriados_fechas.Add(Utilidades.nz_date(fila.Cells("fecha").Value).ToString("yyyy-MM-dd"))
                        ' Single quotes are doubled because each name ends up inside a quoted SQL
                        ' literal wrapped between '{ and }'.
                        feriados_nombres.Add(Utilidades.nz_string(fila.Cells("nombre").Value).Replace("'", "''"))
                    End If
                Next
                If feriados_fechas.Count > 0 Then
                    arreglo_fechas = Utilidades.build_criterio("'{", feriados_fechas, "}'", False)
                    arreglo_nombres = Utilidades.build_criterio("'{", feriados_nombres, "}'", False)
                End If
            End If

            ' The range, company, both holiday arrays and the rubro id are passed in that order,
            ' and non_query discards any result.
            Dal.Pg.Query.non_query(String.Format("SELECT * FROM importar_hojas({0}, {1}, {2}, {3}, {4}, {5})",
                                                 Utilidades.fix(txtDesde.Fecha, True, False),
                                                 Utilidades.fix(txtHasta.Fecha, True, False),
                                                 Utilidades.fix(comboEmpresa.SelectedItem.ToString(), True, False),
                                                 arreglo_fechas, arreglo_nombres, Utilidades.fix(CInt(cbbRubro.SelectedValue), True, False)))

            MessageBox.Show("Hojas importadas con éxito.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            RaiseEvent Actualizado()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

#End Region

End Class
