' Loads a spreadsheet of purchase documents and turns each row into a credit note or a purchase
' record for import. Choosing or rereading a file builds a fixed column map and hands it to
' ImportarXls, which is kept in m_importar and answers every cell lookup by column name. On
' import, crearDocs walks the reader's rows, skips voided ones, and picks one of three builders
' from the tipo column. It then passes the resulting list back to m_importar.importar. The
' builders all read the form's exchange rate, due-days, month and year controls at build time, and
' a successful import raises Actualizado.
Namespace Gui
Public Class ImportarExcelGastos

    ''' <summary>
    ''' Raised only after m_importar.importar returns without an ImportarXlsException.
    ''' </summary>
    Event Actualizado()
    Event Cerrado()

    ''' <summary>
    ''' Column names shared by the map built in leerArchivo and by every m_importar.valor lookup, so
    ''' renaming one here keeps both sides matched.
    ''' </summary>
    Private Structure Columnas
        Public Shared serie As String = "serie"
        Public Shared numero As String = "numero"
        Public Shared emision As String = "emision"
        Public Shared nit As String = "nit"
        Public Shared nombre As String = "nombre"
        Public Shared monto As String = "monto"
        Public Shared concepto As String = "concepto"

        Public Shared tipo As String = "tipo"
        Public Shared moneda As String = "moneda"
        Public Shared anulado As String = "anulado"
        ''' <summary>
        ''' petroleo and exento2 through exento11 are the amount columns that crearGasto folds into
        ''' exento and crearNota folds into monto.
        ''' </summary>
        Public Shared petroleo As String = "petroleo"
        Public Shared exento2 As String = "exento2"
        Public Shared exento3 As String = "exento3"
        Public Shared exento4 As String = "exento4"
        Public Shared exento5 As String = "exento5"
        Public Shared exento6 As String = "exento6"
        Public Shared exento7 As String = "exento7"
        Public Shared exento8 As String = "exento8"
        Public Shared exento9 As String = "exento9"
        Public Shared exento10 As String = "exento10"
        Public Shared exento11 As String = "exento11"
    End Structure

    ''' <summary>
    ''' Reader for the current file: Nothing until a read succeeds, and set back to Nothing when a
    ''' read fails.
    ''' </summary>
    Private m_importar As ImportarXls

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' The exchange rate starts from the session parameters but can be edited, and each non-GTQ
        ' conversion reads whatever the box holds when the documents are built.
        Me.Icon = My.Resources.clientes
        Me.txtTasa.Formato = Constantes.FMonedaTasa
        Me.txtTasa.decimales = Constantes.decimales_tasa
        Me.txtTasa.numero = Sesion.parametros.tasa_dolares

        ' Runs after InitializeComponent because it binds data to controls the designer creates.
        Me.cargar_cbbs()
    End Sub

    Private Sub leerArchivo()
        ' Each entry pairs a column name with a fixed position in the sheet; positions 7 to 12 and
        ' 16 are not mapped, so changing the sheet layout means changing these numbers.
        Dim listaColumnas As New List(Of ColumnaXls)
        listaColumnas.Add(New ColumnaXls(Columnas.emision, True, 0))
        listaColumnas.Add(New ColumnaXls(Columnas.concepto, True, 1))
        listaColumnas.Add(New ColumnaXls(Columnas.tipo, True, 2))
        listaColumnas.Add(New ColumnaXls(Columnas.serie, True, 3))
        listaColumnas.Add(New ColumnaXls(Columnas.numero, True, 4))
        listaColumnas.Add(New ColumnaXls(Columnas.nit, True, 5))
        listaColumnas.Add(New ColumnaXls(Columnas.nombre, True, 6))
        listaColumnas.Add(New ColumnaXls(Columnas.moneda, True, 13))
        listaColumnas.Add(New ColumnaXls(Columnas.monto, True, 14))
        listaColumnas.Add(New ColumnaXls(Columnas.anulado, True, 15))
        listaColumnas.Add(New ColumnaXls(Columnas.petroleo, True, 17))
        listaColumnas.Add(New ColumnaXls(Columnas.exento2, True, 18))
        listaColumnas.Add(New ColumnaXls(Columnas.exento3, True, 19))
        listaColumnas.Add(New ColumnaXls(Columnas.exento4, True, 20))
        listaColumnas.Add(New ColumnaXls(Columnas.exento5, True, 21))
        listaColumnas.Add(New ColumnaXls(Columnas.exento6, True, 22))
        listaColumnas.Add(New ColumnaXls(Columnas.exento7, True, 23))
        listaColumnas.Add(New ColumnaXls(Columnas.exento8, True, 24))
        listaColumnas.Add(New ColumnaXls(Columnas.exento9, True, 25))
        listaColumnas.Add(New ColumnaXls(Columnas.exento10, True, 26))
        listaColumnas.Add(New ColumnaXls(Columnas.exento11, True, 27))

        Try
            ' A new reader replaces any earlier one, so rereading discards the previous file's
            ' rows.
            m_importar = New ImportarXls(Me.txtArchivo.Text, True, listaColumnas, "gastos")
        Catch ex As ImportarXlsException
            m_importar = Nothing

            ' Clearing the path keeps the empty-path guards in the button handlers in step with
            ' m_importar being Nothing.
            Me.txtArchivo.Text = ""

            MessageBox.Show(ex.Message, Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End Try

        ' Shows the user what the reader detected in the file, as a check before importing.
        Me.lblDetectado.Text = m_importar.detectado
    End Sub

    Private Sub cargar_cbbs()
        With Me.cbbVence
            .DataSource = Vencimiento.lista
            .DisplayMember = "nombre"
            .ValueMember = "dias"
            ' Defaults to the first due-days entry; builders treat a value of 0 as "do not link a
            ' contact" for purchases.
            .SelectedIndex = 0
        End With

        Dim tabla As New DataTable
        ' Month ids 1 to 12 match Date.Month, so the builders can compare SelectedValue with the
        ' emission month and pass it straight to New Date.
        tabla.Columns.Add("id", Type.GetType("System.Int32"))
        tabla.Columns.Add("nombre", Type.GetType("System.String"))
        With tabla.Rows
            .Add(1, "Enero")
            .Add(2, "Febrero")
            .Add(3, "Marzo")
            .Add(4, "Abril")
            .Add(5, "Mayo")
            .Add(6, "Junio")
            .Add(7, "Julio")
            .Add(8, "Agosto")
            .Add(9, "Septiembre")
            .Add(10, "Octubre")
            .Add(11, "Noviembre")
            .Add(12, "Diciembre")
        End With
        With Me.cbbMes
            .DataSource = tabla
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        ' Limits the year that New Date receives in the builders when they set the first of the
        ' selected month.
        Me.txtAño.Minimo = 2005
        Me.txtAño.Maximo = 2050

        ' Defaults to the database server's current month and year rather than the local clock.
        Dim fecha As Date = Dal.Pg.Servidor.fecha
        Me.txtAño.Numero = fecha.Year
        Me.cbbMes.SelectedValue = fecha.Month
    End Sub

    Private Function crearNota(ByVal fila As DataRow,
                               ByVal filaActual As Integer) _
                               As IImportableXls

        ' Credit-note builder: it never reads the monto column and always links a contact,
        ' whatever due-days value is selected.
        Dim nota As New NotaCompra(Integer.MinValue)

        With nota
            .serie = nz_string(m_importar.valor(Columnas.serie, fila))
            .numero = nz_string(m_importar.valor(Columnas.numero, fila))
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .usuario = Dal.Pg.ConnString.usuario

            ' Only the first 10 characters are parsed as yyyy-MM-dd, so a trailing time part is
            ' ignored. A shorter text makes Substring throw ArgumentOutOfRangeException and a bad
            ' date throws FormatException; crearDocs catches both and reports the row.
            .emision = Date.ParseExact(nz_string(m_importar.valor(Columnas.emision, fila)).Substring(0, 10),
                                       "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
            .nit = nz_string(m_importar.valor(Columnas.nit, fila))
            .nombre = nz_string(m_importar.valor(Columnas.nombre, fila))

            .concepto = nz_string(m_importar.valor(Columnas.concepto, fila))

            ' Starts at 0 and stays 0 for GTQ rows; for any other currency it ends as minus the
            ' sum of the converted petroleo and exento amounts.
            .monto = 0
            .iva = Sesion.iva

            If Me.chkSegunEmision.Checked Then
                .fecha_contable = .emision
            Else
                ' Accounting date rule, shared by all builders: keep the emission date when it
                ' falls in the selected month and year, otherwise use day 1 of the selected month.
                ' Example: emission on day 15 of month 3 with month 4 selected gives day 1 of
                ' month 4.
                If (.emision.Month = CInt(Me.cbbMes.SelectedValue)) And (.emision.Year = Me.txtAño.Numero) Then
                    .fecha_contable = .emision
                Else
                    .fecha_contable = New Date(Me.txtAño.Numero, CInt(Me.cbbMes.SelectedValue), 1)
                End If
            End If

            ' Any currency text other than exactly "GTQ", including an empty cell, takes the
            ' conversion path using the form's rate.
            If nz_string(m_importar.valor(Columnas.moneda, fila)) <> "GTQ" Then
                .monto = Moneda.deDolares(.monto, Me.txtTasa.numero, 2)

                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.petroleo, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento2, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento3, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento4, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento5, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento6, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento7, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento8, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento9, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento10, fila)), Me.txtTasa.numero, 2)
                .monto -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento11, fila)), Me.txtTasa.numero, 2)
            End If

            ' A result of 0 means no contact has this NIT, so a new one is built from the row with
            ' placeholder title and attached for creation; otherwise the existing id is linked.
            Dim idReferenciaContacto As Integer = Contacto.id_por_nit(.nit)

            If idReferenciaContacto = 0 Then
                Dim referenciaContacto As New Contacto(Integer.MinValue)
                With referenciaContacto
                    .empresa = nz_string(m_importar.valor(Columnas.nombre, fila))
                    .nit = nz_string(m_importar.valor(Columnas.nit, fila))
                    .nombre_factura = nz_string(m_importar.valor(Columnas.nombre, fila))
                    .lista_precios = 0
                    .ultima_actualizacion = Date.Now
                    .titulo = "< no asignado >"
                    .sexo = ""
                End With

                nota.crearReferenciaContacto = True
                nota.referenciaContacto = referenciaContacto
            Else
                nota.idReferenciaContacto = idReferenciaContacto
                nota.crearReferenciaContacto = False
            End If
        End With

        Return nota
    End Function

    Private Function crearPeqcontrib(ByVal fila As DataRow,
                                     ByVal filaActual As Integer) _
                                     As IImportableXls

        ' Small-taxpayer invoice builder: IVA is 0, exento is 0 in both currency branches, and
        ' only the monto column is converted.
        Dim compra As New Compra(Integer.MinValue)

        With compra
            .empresa = Sesion.empresa.id
            .tipo_documento = TiposDocumento.FacturaCompra
            .serie = nz_string(m_importar.valor(Columnas.serie, fila))
            .numero = nz_string(m_importar.valor(Columnas.numero, fila))
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .usuario = Dal.Pg.ConnString.usuario

            .fecha_emision = Date.ParseExact(nz_string(m_importar.valor(Columnas.emision, fila)).Substring(0, 10), "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
            .nit = nz_string(m_importar.valor(Columnas.nit, fila))
            .nombre = nz_string(m_importar.valor(Columnas.nombre, fila))

            .concepto = nz_string(m_importar.valor(Columnas.concepto, fila))

            .monto = nz_decimal(m_importar.valor(Columnas.monto, fila))

            .libro_iva = LibroIva.Tipos.PequenoContribuyente
            .iva = 0
            .es_compra = False

            .vence = CInt(Me.cbbVence.SelectedValue)
            ' Takes the last egreso recorded for this NIT.
            .egreso = Egreso.ultima(.nit)
            If Me.chkSegunEmision.Checked Then
                .fecha_contable = .fecha_emision
            Else
                If (.fecha_emision.Month = CInt(Me.cbbMes.SelectedValue)) And (.fecha_emision.Year = Me.txtAño.Numero) Then
                    .fecha_contable = .fecha_emision
                Else
                    .fecha_contable = New Date(Me.txtAño.Numero, CInt(Me.cbbMes.SelectedValue), 1)
                End If
            End If

            If nz_string(m_importar.valor(Columnas.moneda, fila)) <> "GTQ" Then
                .monto = Moneda.deDolares(.monto, Me.txtTasa.numero, 2)

                .exento = 0
            Else
                .exento = 0
            End If

            ' With 0 due days no contact is looked up or created and idReferenciaContacto is left
            ' unset; any other value links an existing contact or queues a new one.
            If CInt(Me.cbbVence.SelectedValue) = 0 Then

                .crearReferenciaContacto = False

            Else
                Dim idReferenciaContacto As Integer = Contacto.id_por_nit(.nit)

                If idReferenciaContacto = 0 Then
                    Dim referenciaContacto As New Contacto(Integer.MinValue)
                    With referenciaContacto
                        .empresa = nz_string(m_importar.valor(Columnas.nombre, fila))
                        .nit = nz_string(m_importar.valor(Columnas.nit, fila))
                        .nombre_factura = nz_string(m_importar.valor(Columnas.nombre, fila))
                        .lista_precios = 0
                        .ultima_actualizacion = Date.Now
                        .titulo = "< no asignado >"
                        .sexo = ""
                        .segmento = "< no asignado >"
                        .municipio = 0
                    End With

                    .crearReferenciaContacto = True
                    .referenciaContacto = referenciaContacto
                Else
                    .idReferenciaContacto = idReferenciaContacto
                    .crearReferenciaContacto = False
                End If
            End If

        End With

        Return compra
    End Function

    Private Function crearGasto(ByVal fila As DataRow,
                                ByVal filaActual As Integer) _
                                As IImportableXls

        ' Default builder for every tipo that is neither NCRE nor FPEQ; it fills a regular
        ' purchase-book entry with the session IVA.
        Dim compra As New Compra(Integer.MinValue)

        With compra
            .empresa = Sesion.empresa.id
            .tipo_documento = TiposDocumento.FacturaCompra
            .serie = nz_string(m_importar.valor(Columnas.serie, fila))
            .numero = nz_string(m_importar.valor(Columnas.numero, fila))
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .usuario = Dal.Pg.ConnString.usuario

            Dim fecha As String = nz_string(m_importar.valor(Columnas.emision, fila)).Substring(0, 10)

            .fecha_emision = Date.ParseExact(fecha, "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
            .nit = nz_string(m_importar.valor(Columnas.nit, fila))
            .nombre = nz_string(m_importar.valor(Columnas.nombre, fila))

            .concepto = nz_string(m_importar.valor(Columnas.concepto, fila))

            .monto = Utilidades.nz_decimal(m_importar.valor(Columnas.monto, fila))

            .iva = Sesion.iva

            .libro_iva = LibroIva.Tipos.Compras

            .es_compra = False

            .vence = CInt(Me.cbbVence.SelectedValue)
            .egreso = Egreso.ultima(.nit)

            ' Any nonzero petroleo amount moves the entry from the purchases book to the fuel
            ' book.
            If nz_decimal(m_importar.valor(Columnas.petroleo, fila)) <> 0 Then
                .libro_iva = LibroIva.Tipos.Combustible
            End If

            If Me.chkSegunEmision.Checked Then
                .fecha_contable = .fecha_emision
            Else
                If (.fecha_emision.Month = CInt(Me.cbbMes.SelectedValue)) And (.fecha_emision.Year = Me.txtAño.Numero) Then
                    .fecha_contable = .fecha_emision
                Else
                    .fecha_contable = New Date(Me.txtAño.Numero, CInt(Me.cbbMes.SelectedValue), 1)
                End If
            End If

            ' exento is petroleo minus exento2 through exento11, each converted separately with 2
            ' as the last argument before subtracting. In GTQ, petroleo 50 with exento2 10 and the
            ' rest 0 gives exento 40.
            If nz_string(m_importar.valor(Columnas.moneda, fila)) <> "GTQ" Then
                .monto = Moneda.deDolares(.monto, Me.txtTasa.numero, 2)

                .exento = Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.petroleo, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento2, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento3, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento4, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento5, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento6, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento7, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento8, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento9, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento10, fila)), Me.txtTasa.numero, 2)
                .exento -= Moneda.deDolares(nz_decimal(m_importar.valor(Columnas.exento11, fila)), Me.txtTasa.numero, 2)
            Else
                .exento = nz_decimal(m_importar.valor(Columnas.petroleo, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento2, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento3, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento4, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento5, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento6, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento7, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento8, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento9, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento10, fila))
                .exento -= nz_decimal(m_importar.valor(Columnas.exento11, fila))
            End If

            ' Same contact rule as crearPeqcontrib: 0 due days skips the lookup; otherwise an
            ' existing contact is linked or a placeholder is queued.
            If CInt(Me.cbbVence.SelectedValue) = 0 Then

                .crearReferenciaContacto = False

            Else
                Dim idReferenciaContacto As Integer = Contacto.id_por_nit(.nit)

                If idReferenciaContacto = 0 Then
                    Dim referenciaContacto As New Contacto(Integer.MinValue)
                    With referenciaContacto
                        .empresa = nz_string(m_importar.valor(Columnas.nombre, fila))
                        .nit = nz_string(m_importar.valor(Columnas.nit, fila))
                        .nombre_factura = nz_string(m_importar.valor(Columnas.nombre, fila))
                        .lista_precios = 0
                        .ultima_actualizacion = Date.Now
                        .titulo = "< no asignado >"
                        .sexo = ""
                        .segmento = "< no asignado >"
                        .municipio = 0
                    End With

                    .crearReferenciaContacto = True
                    .referenciaContacto = referenciaContacto
                Else
                    .idReferenciaContacto = idReferenciaContacto
                    .crearReferenciaContacto = False
                End If
            End If

        End With

        Return compra
    End Function

    ''' <summary>
    ''' Builds one document per row that is not voided, choosing the creator from the tipo column.
    ''' Rows whose creator throws InvalidCastException, FormatException or ArgumentOutOfRangeException
    ''' are reported and left out; any other
    ''' exception ends the loop and propagates to the caller.
    ''' </summary>
    Public Function crearDocs() As List(Of IImportableXls)
        Dim docs As New List(Of IImportableXls)
        ' Reported row numbers start at 2 and advance in Finally, so voided and failed rows still
        ' move the counter and messages keep pointing at the right row.
        Dim filaActual As Integer = 2

        For Each fila As DataRow In m_importar.filas
            Try


                ' Only the exact text "Si" marks a row as voided; any other value, including an
                ' empty cell, is imported.
                If nz_string(m_importar.valor(Columnas.anulado, fila)) = "Si" Then Continue For

                Dim doc As IImportableXls

                ' Dispatch on tipo: NCRE builds a credit note, FPEQ a small-taxpayer invoice, and
                ' anything else, including an empty cell, a regular expense.
                If nz_string(m_importar.valor(Columnas.tipo, fila)) = "NCRE" Then
                    doc = Me.crearNota(fila, filaActual)

                ElseIf nz_string(m_importar.valor(Columnas.tipo, fila)) = "FPEQ" Then  'Factura de peq-contribuyente
                    doc = Me.crearPeqcontrib(fila, filaActual)

                Else
                    doc = Me.crearGasto(fila, filaActual)

                End If

                docs.Add(doc)
            Catch ex As System.Exception When TypeOf ex Is InvalidCastException OrElse
                                       TypeOf ex Is FormatException OrElse
                                       TypeOf ex Is ArgumentOutOfRangeException
                ' The format adds thousands separators to the row number, and the exception text
                ' follows on a new line.
                MessageBox.Show("Error en la fila: " & filaActual.ToString("###,###,##0;-###,###,##0") & vbNewLine &
                                ex.Message,
                                Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                ' Finally also runs for Continue For inside Try, so voided rows advance the
                ' counter too.
                filaActual += 1
            End Try
        Next

        Return docs
    End Function

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        ' The dialog gives an empty result when the user cancels, and the check below leaves the
        ' current file untouched.
        Dim archivo As String = DORSANIA.General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")

        If Not String.IsNullOrEmpty(archivo) Then
            Me.txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        ' Rebuilds the reader from the same path, picking up changes saved to the file since it
        ' was chosen.
        If Not String.IsNullOrEmpty(Me.txtArchivo.Text) Then leerArchivo()
    End Sub

    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs)
        ' Rereads the file under the same empty-path guard as Releer.
        If Not String.IsNullOrEmpty(Me.txtArchivo.Text) Then leerArchivo()
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(Me.txtArchivo.Text) Then

            Try
                ' Documents are built here, at click time, so the current rate, month, year and
                ' due-days values apply to every row. Rows that failed to build are left out, and
                ' only ImportarXlsException is caught here.
                m_importar.importar(Me.crearDocs, Nothing, False)

                MessageBox.Show("Importado con éxito",
                                Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

                RaiseEvent Actualizado()
            Catch ex As ImportarXlsException
                MessageBox.Show(ex.Message,
                                Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub chkSegunEmision_CheckedChanged(sender As Object, e As EventArgs) Handles chkSegunEmision.CheckedChanged
        ' When accounting dates follow the emission date, the builders ignore month and year, so
        ' both are disabled.
        Me.txtAño.Enabled = Not Me.chkSegunEmision.Checked
        Me.cbbMes.Enabled = Not Me.chkSegunEmision.Checked
    End Sub
End Class
End Namespace
