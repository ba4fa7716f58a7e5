' Imports purchase journal lines from a spreadsheet into existing purchases, letting the user map
' six sheet columns (NIT, series, number, account code, debit, credit) through combo boxes.
' Picking a file, toggling the header check box or rereading builds an ImportarXls in m_importar,
' which then feeds the combos and later the row values. On import the combo choices are written
' back as column indices, the mapping is validated and saved, and crearLineas turns every
' non-empty row into a LineaPartidaCompra linked to its purchase and account. Any
' ImportarXlsException, from loading or from row checks, is shown as a warning.
Option Strict On

Namespace Gui
Public Class ImportarExcelPolizasCompras
    ''' <summary>
    ''' Set by leerArchivo and left Nothing after a failed load; every other handler reads the
    ''' columns, rows and mapping from it.
    ''' </summary>
    Private m_importar As ImportarXls
#Region "eventos"
    ''' <summary>
    ''' Raised only after importarLineas returns without an exception.
    ''' </summary>
    Public Event Actualizado()
    Public Event Cerrado()
#End Region
#Region "campos"
    ''' <summary>
    ''' These names are the keys that link the column definitions built in leerArchivo to the
    ''' lookups in crearLineas, getIndex and btnImportar_Click, so a changed name must match in all
    ''' of them.
    ''' </summary>
    Private Structure Columnas
        Public Shared nit As String = "nit"
        Public Shared serie As String = "serie"
        Public Shared numero As String = "numero"
        Public Shared codigo As String = "codigo"
        Public Shared debe As String = "debe"
        Public Shared haber As String = "haber"
    End Structure
#End Region
#Region "constructor"
    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.clientes
    End Sub
#End Region
    Private Sub cargar_opciones()
        Dim combos As New List(Of ComboBox)
        combos.Add(cbbOpcionNit)
        combos.Add(cbbOpcionSerie)
        combos.Add(cbbOpcionNumero)
        combos.Add(cbbOpcionCodigo)
        combos.Add(cbbOpcionDebe)
        combos.Add(cbbOpcionHaber)

        ' Every combo lists the same column names, showing the Key and keeping the Value of each
        ' entry.
        For Each combo As ComboBox In combos
            combo.DataSource = m_importar.nombresColumnas
            combo.DisplayMember = "Key"
            combo.ValueMember = "Value"
        Next
    End Sub
    Private Sub leerArchivo()
        ' Each of the six columns starts with index -1; btnImportar_Click later overwrites these
        ' indices from the combos.
        Dim lista_columnas As New List(Of ColumnaXls)
        lista_columnas.Add(New ColumnaXls(Columnas.nit, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.serie, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.numero, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.codigo, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.debe, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.haber, True, -1))

        Try
            ' The header check box is passed negated.
            m_importar = New ImportarXls(txtArchivo.Text, Not chkTitulos.Checked, lista_columnas, "polizas-compras")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            ' Clearing the path makes the reread and header handlers skip until a new file is
            ' chosen.
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        lblDetectado.Text = m_importar.detectado
        cargar_opciones()
    End Sub

    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim lineas As New List(Of IHijoImportableXls)
        ' fila tracks the sheet row for error messages and advances on every row, empty ones
        ' included; with titles in the first row the third data row reports row 4.
        Dim fila As Integer = 1
        Dim fila_actual As Integer = 1
        If m_importar.titulosPrimeraFila Then
            fila = 2
        End If
        Dim msgErrorNoCargado As String = "Error en la fila {0}" & vbNewLine & "la compra con NIT {1}, serie {2}, número {3} no existe."

        Dim compras_cache As New Dictionary(Of String, Compra)
        Dim cuentas_contables_cache As New Dictionary(Of String, Integer)

        For Each fActiva As DataRow In m_importar.filas
            Dim nit As String = nz_string(m_importar.valor(Columnas.nit, fActiva))
            Dim serie As String = nz_string(m_importar.valor(Columnas.serie, fActiva))
            Dim numero As String = nz_string(m_importar.valor(Columnas.numero, fActiva))
            ' The concatenation is empty only when NIT, series and number are all blank, so such
            ' rows are skipped but still counted.
            If Not String.IsNullOrEmpty(nit & serie & numero) Then     ' Puede haber filas vacías entre líneas de una misma compra
                ' A key such as "123:A:45" makes each purchase get looked up and month-checked
                ' once, with later rows reusing the cached result.
                Dim key_compra As String = String.Join(":", New String() {nit, serie, numero})
                Dim compra_fila As Compra = Nothing
                If Not compras_cache.ContainsKey(key_compra) Then
                    compra_fila = Compra.existe(nit, serie, numero)
                    ' The first missing or closed-month purchase aborts the whole import, because
                    ' crearLineas runs before importarLineas is called.
                    If IsNothing(compra_fila) Then Throw New ImportarXlsException(String.Format(msgErrorNoCargado, fila.ToString, nit, serie, numero))
                    If Not MesAbierto.permitido(compra_fila.fecha_emision) Then Throw New ImportarXlsException(String.Format("No se puede importar la partida para la compra {0} en la fila {1} porque el mes está cerrado.", compra_fila.numero_completo, fila.ToString))
                    compras_cache(key_compra) = compra_fila
                Else
                    compra_fila = compras_cache(key_compra)
                End If

                Dim codigo_cuenta As String = nz_string(m_importar.valor(Columnas.codigo, fActiva))
                ' This starting value is always replaced by a cached or looked-up id, or the
                ' lookup throws.
                Dim id_cuenta As Integer = Integer.MinValue
                If cuentas_contables_cache.ContainsKey(codigo_cuenta) Then
                    id_cuenta = cuentas_contables_cache(codigo_cuenta)
                Else
                    Try
                        id_cuenta = CuentaContable.buscar_con_movimiento_por_codigo(codigo_cuenta)
                        cuentas_contables_cache(codigo_cuenta) = id_cuenta
                    Catch ex As ImportarXlsException
                        ' The lookup's message is joined into the format string, so the row number
                        ' is prefixed, and any {1} it contains becomes the account code.
                        Throw New ImportarXlsException(String.Format("Error en la fila {0}" & vbNewLine & ex.Message, fila.ToString, codigo_cuenta))
                    End Try
                End If

                ' Debit and credit use banker's rounding to two decimals: 2.345 becomes 2.34 and
                ' 2.355 becomes 2.36.
                Dim linea As New LineaPartidaCompra(Integer.MinValue) With {.padre = compra_fila.id, _
                                                                    .cuenta_contable = id_cuenta, _
                                                                    .debe = Math.Round(nz_decimal(m_importar.valor(Columnas.debe, fActiva)), 2, MidpointRounding.ToEven), _
                                                                    .haber = Math.Round(nz_decimal(m_importar.valor(Columnas.haber, fActiva)), 2, MidpointRounding.ToEven)}
                lineas.Add(linea)
                fila_actual += 1
            End If
            fila += 1
        Next
        Return lineas
    End Function

    Private Sub btnArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchivo.Click
        Dim archivoAbrir As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivoAbrir) Then
            txtArchivo.Text = archivoAbrir

            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Combo positions sit one above column indices, so column index 2 selects combo entry 3,
    ''' undoing the minus one in btnImportar_Click.
    ''' </summary>
    Private Function getIndex(ByVal nombreColumna As String) As Integer
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function

    Private Sub btnRepetir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepetir.Click
        If IsNothing(m_importar) Then Exit Sub
        ' Needs a loaded file; the saved mapping is applied to the current ImportarXls before the
        ' combos are repositioned.
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.DetalleVentas))

        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        With m_importar
            cbbOpcionNit.SelectedIndex = Me.getIndex(Columnas.nit)
            cbbOpcionSerie.SelectedIndex = Me.getIndex(Columnas.serie)
            cbbOpcionNumero.SelectedIndex = Me.getIndex(Columnas.numero)
            cbbOpcionCodigo.SelectedIndex = Me.getIndex(Columnas.codigo)
            cbbOpcionDebe.SelectedIndex = Me.getIndex(Columnas.debe)
            cbbOpcionHaber.SelectedIndex = Me.getIndex(Columnas.haber)
        End With
    End Sub

    Private Sub chkTitulos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                With m_importar
                    ' Combo entry 0 stores index -1, the same value the columns start with in
                    ' leerArchivo.
                    .getColumna(Columnas.nit).Index = Me.cbbOpcionNit.SelectedIndex - 1
                    .getColumna(Columnas.serie).Index = Me.cbbOpcionSerie.SelectedIndex - 1
                    .getColumna(Columnas.numero).Index = Me.cbbOpcionNumero.SelectedIndex - 1
                    .getColumna(Columnas.codigo).Index = Me.cbbOpcionCodigo.SelectedIndex - 1
                    .getColumna(Columnas.debe).Index = Me.cbbOpcionDebe.SelectedIndex - 1
                    .getColumna(Columnas.haber).Index = Me.cbbOpcionHaber.SelectedIndex - 1

                    .validar()
                    ' The mapping is saved after validar succeeds but before the lines are built,
                    ' so it stays saved even if a row later fails.
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.DetalleVentas))
                    .importarLineas(crearLineas())
                End With
                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                RaiseEvent Actualizado()
            Catch ex As ImportarXlsException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Finally
                ' The cursor is reset on success and on a handled error alike.
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
End Class
End Namespace
