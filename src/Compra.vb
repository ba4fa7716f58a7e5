' Represents one purchase-side document in the compras table: a compra, a gasto or a factura
' especial, told apart by es_compra and tipo_documento. It also carries that document's checks,
' accounting entries, bank and project links, printing and report queries. Every mapped property
' setter writes its value into padmin under a key as well as into a backing field. The loading
' constructor fills padmin through cargar and then resets its modified state, and insert, update,
' delete and guardar send padmin back through an NpgsqlConnection. Derived amounts such as IVA,
' net amount, ISR and what is left to link are recomputed on each read, many with their own scalar
' query. Shared functions run searches and report queries built from resource templates with
' String.Format.
Imports System.Data.OleDb
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal.Pg.Types
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.CrossTab
Imports PerpetuumSoft.Reporting.Export
Imports PerpetuumSoft.Reporting.Export.Pdf

Public Class Compra
    Implements IOperable, IAsociableConTransaccion, IPoliza, IConImagen,
        IImportableXls, IRepartibleEnProyectos, ICuentaCorriente

    ''' <summary>
    ''' Date tested by MesAbierto.permitido before delete, insert, the checked update and guardar; a
    ''' closed month stops them with MesCerradoException.
    ''' </summary>
    Private _fecha_contable As System.DateTime
    Private _numero As String
    Private _id As Integer
    Private _fecha_emision As System.DateTime
    Private _tipo_documento As Integer
    Private _impresa As Boolean
    ''' <summary>
    ''' Backing field for idReferenciaContacto, mapped to the proveedor column.
    ''' </summary>
    Private _proveedor As Integer
    Private _monto As Decimal
    Private _rubro_proyecto As Integer
    Private _refTipoDoc As TipoDocumento

    ''' <summary>
    ''' Built with this instance, the table compras and the schema public. The setters record values
    ''' in it by key, and cargar, insert, update and delete all go through it.
    ''' </summary>
    Public padmin As New Dal.Pg.PropAdmin(Me, "compras", "public")

    ''' <summary>
    ''' Connection shared by the loading constructor, insert and delete, each of which opens it and
    ''' closes it in a Finally, so it is closed between calls; the update overloads open their own.
    ''' </summary>
    Private c As New NpgsqlConnection(ConString)

    <Prop("fecha_contable", "date", False, False, "")> Public Overloads Property fecha_contable As System.DateTime Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(value As System.DateTime)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property

    <Prop("numero", "varchar", False, False, "")> Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue marks an unsaved document; insert and guardar replace it with the value
    ''' read back from padmin after the row is written.
    ''' </summary>
    <Prop("id", "int4", True, True, "documentos_id_seq")> Public Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IConImagen.id, IImportableXls.id, ICuentaCorriente.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Also serves as the document date for bank-transaction links and project distribution, and is
    ''' printed by resumen.
    ''' </summary>
    <Prop("fecha_emision", "date", False, False, "")> Public Property fecha_emision As System.DateTime Implements IRepartibleEnProyectos.emision, IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the type also recomputes fiscal through TipoDocumento.es_fiscal, so fiscal follows
    ''' whichever type was set last.
    ''' </summary>
    <Prop("tipo_documento", "int4", False, False, "")> Public Overloads Property tipo_documento As Integer
        Set(value As Integer)
            padmin("tipo_documento") = value
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
        Get
            Return _tipo_documento
        End Get
    End Property

    <Prop("impresa", "bool", False, False, "")> Public Property impresa As Boolean Implements IPoliza.impresa
        Get
            Return _impresa
        End Get
        Set(value As Boolean)
            padmin("impresa") = value
            _impresa = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the proveedor column, but the padmin key used here is idReferenciaContacto, the
    ''' same key the constructor reads back.
    ''' </summary>
    <Prop("proveedor", "int4", False, False, "")> Public Overloads Property idReferenciaContacto As Integer Implements IImportableXls.idReferenciaContacto
        Get
            Return _proveedor
        End Get
        Set(value As Integer)
            padmin("idReferenciaContacto") = value
            _proveedor = value
        End Set
    End Property

    ''' <summary>
    ''' Gross amount, IVA and exento included; total returns it, and monto_neto and total_iva are
    ''' derived from that.
    ''' </summary>
    <Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field is _rubro_proyecto, while the padmin key written here is rubro, which the
    ''' constructor reads back.
    ''' </summary>
    <Prop("rubro_proyecto", "int4", False, False, "")> Public Overloads Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property

    ''' <summary>
    ''' A new TipoDocumento is built on each read, so lleva_iva and labelNumero each construct one
    ''' per call.
    ''' </summary>
    Public ReadOnly Property refTipoDocumento As TipoDocumento
        Get
            Return New TipoDocumento(tipo_documento)
        End Get
    End Property

    Public ReadOnly Property tabla As String Implements IConImagen.tabla
        Get
            Return "compras"
        End Get
    End Property


    ''' <summary>
    ''' Three lines: kind with serie-numero, the emission date as dd/MM/yyyy, then the party name.
    ''' </summary>
    Public ReadOnly Property resumen As String
        Get
            Return String.Concat(Me.tipo_egreso, " ", Me.numero_completo, vbNewLine, Me.fecha_emision.ToString("dd/MM/yyyy"), vbNewLine, Me.nombre)
        End Get
    End Property

    ''' <summary>
    ''' Built anew on each read from serie_id, not from the serie text.
    ''' </summary>
    Public ReadOnly Property ref_serie As SerieVenta

        Get
            Return New SerieVenta(serie_id)
        End Get

    End Property

    ''' <summary>
    ''' Me(False) calls the default property titulo with nuevo False, giving for example "Gasto
    ''' A-15".
    ''' </summary>
    Public ReadOnly Property labelText As String Implements IConImagen.labelText
        Get
            Return Me(False)
        End Get
    End Property

    ''' <summary>
    ''' Default property. With nuevo True a compra reads "&lt; nueva compra &gt;: A-15" and any
    ''' other kind takes the masculine article, as "&lt; nuevo gasto &gt;: A-15"; with False it is
    ''' tipo_egreso and numero_completo.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Dim artículo As String = "nueva"
                If Not Me.es_compra Then artículo = "nuevo"
                Return String.Format("< {0} {1} >: {2}", artículo, tipo_egreso.ToLower, numero_completo)
            Else
                Return tipo_egreso & " " & numero_completo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The feminine article goes only with compras, so a gasto gives "el gasto".
    ''' </summary>
    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Dim art = "la "
            If Not es_compra Then art = "el "
            Return art & tipo_egreso.ToLower
        End Get
    End Property

    Public ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Compra"
        End Get
    End Property

    ''' <summary>
    ''' Same value as monto; the generated entries credit this amount.
    ''' </summary>
    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return monto
        End Get
    End Property

    ''' <summary>
    ''' Sums what this document has linked to bank transactions, leaving out links whose transaction
    ''' is anulado; SUM is NULL when nothing matches, and the value passes through nz_decimal.
    ''' </summary>
    Public ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            Dim q As String = "SELECT   SUM(transacciones_compras.monto) " &
                "FROM     transacciones_compras JOIN transacciones ON transacciones_compras.transaccion=transacciones.id " &
                "WHERE    NOT transacciones.anulado AND compra = {0}"
            q = String.Format(q, fix(id, True))
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ''' <summary>
    ''' Amount still open for bank payments. Example: monto 1000, asociado 300, notas 100 and
    ''' retenciones 50 give 550. Each term runs its own queries on every read.
    ''' </summary>
    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            Return monto - asociado - total_notas() - total_retencion()
        End Get
    End Property

    Private ReadOnly Property singularConID As String Implements IAsociableConTransaccion.titulo

        Get
            Return String.Format("{0} {1} - {2}", Me.tipo_egreso, numero_completo, nombre)
        End Get
    End Property

    ''' <summary>
    ''' Adds the debe column of this document's own accounting lines, the lineas_partidas_compras
    ''' rows whose padre is id.
    ''' </summary>
    Public ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
        Get
            Dim q As String = "SELECT SUM(debe) FROM lineas_partidas_compras WHERE padre=" & id
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber

        Get
            Dim q As String = "SELECT SUM(haber) FROM lineas_partidas_compras WHERE padre=" & id
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ''' <summary>
    ''' Positive when debits exceed credits; generar_partida_compra reads it to take a rounding
    ''' difference out of one debit line.
    ''' </summary>
    ReadOnly Property saldo As Decimal Implements IPoliza.saldo
        Get
            Return total_debe - total_haber
        End Get
    End Property

    ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
        Get
            Dim q As String = "SELECT COUNT(id) FROM lineas_partidas_compras WHERE padre=" & id
            Return nz_integer(scalar(q))
        End Get
    End Property

    ''' <summary>
    ''' How much debe lacks to reach haber: 0 when they are equal or debe is larger. Example: debe
    ''' 100 and haber 120 give 20. Each total is queried once into a local.
    ''' </summary>
    ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim debe, haber As Decimal
            debe = total_debe
            haber = total_haber
            If debe = haber Then
                Return 0
            ElseIf debe > haber Then
                Return 0
            Else
                Return haber - debe
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirror of diferencia_debe: debe 120 and haber 100 give 20, any other case 0.
    ''' </summary>
    ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim debe, haber As Decimal
            debe = total_debe
            haber = total_haber
            If haber = debe Then
                Return 0
            ElseIf haber > debe Then
                Return 0
            Else
                Return debe - haber
            End If
        End Get
    End Property

    ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle

        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property

    ReadOnly Property labelLiquidado As String Implements ICuentaCorriente.labelLiquidado

        Get
            Return "Pagado:"
        End Get
    End Property

    ''' <summary>
    ''' Type abbreviation from TipoDocumento, then serie-numero.
    ''' </summary>
    ReadOnly Property labelNumero As String Implements ICuentaCorriente.labelNumero
        Get
            Return refTipoDocumento.abreviatura & " " & serie & "-" & numero
        End Get
    End Property

    ''' <summary>
    ''' VB's &amp; treats a Nothing serie as empty, so a document without series gives "-15" rather
    ''' than failing.
    ''' </summary>
    ReadOnly Property numero_completo As String
        Get
            Return serie & "-" & numero
        End Get
    End Property

    ''' <summary>
    ''' es_compra is tested first, so a compra reads "Compra" whatever its tipo_documento; only
    ''' non-compras are split into Factura Especial and Gasto.
    ''' </summary>
    ReadOnly Property tipo_egreso As String
        Get
            If es_compra Then Return "Compra"
            If tipo_documento = TiposDocumento.FacturaEspecial Then Return "Factura Especial"
            Return "Gasto"
        End Get
    End Property

    Private ReadOnly Property tituloProyectos As String Implements IRepartibleEnProyectos.titulo
        Get
            Return "Proyectos Gasto " & numero_completo
        End Get
    End Property

    ''' <summary>
    ''' Sum of the lineas_gastos rows that spread this document over projects.
    ''' </summary>
    ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            Dim q As String = String.Format("SELECT SUM(monto) FROM lineas_gastos WHERE compra = {0}", id)
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ''' <summary>
    ''' Example: monto 1000 with 600 assigned leaves 400; a negative result means more was assigned
    ''' than the amount.
    ''' </summary>
    ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            Return monto - total_asignado_a_proyectos
        End Get
    End Property

    ''' <summary>
    ''' Counts the same lineas_gastos rows without grouping, so it gives 0 rather than no row when
    ''' there are none.
    ''' </summary>
    ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Dim q As String = "SELECT COUNT(id) FROM lineas_gastos WHERE compra =" & id
            Return nz_integer(scalar(q))
        End Get
    End Property

    ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get
    End Property

    ReadOnly Property lleva_iva As Boolean
        Get
            Return refTipoDocumento.lleva_iva
        End Get
    End Property

    ''' <summary>
    ''' Amount after subtracting total_notas, which runs qry_total_notas_compra each time.
    ''' </summary>
    ReadOnly Property total_con_notas As Decimal
        Get
            Return monto - total_notas()
        End Get
    End Property

    Public ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            Return tiene_transacciones_asociadas(id)
        End Get
    End Property

    ''' <summary>
    ''' Rows of the transactions linked to this document; mensaje_transacciones_asociadas reads
    ''' column 0 as a number and column 1 as a date.
    ''' </summary>
    Public ReadOnly Property transacciones_asociadas As DataTable Implements IAsociableConTransaccion.transacciones_asociadas

        Get
            Dim q = String.Format(My.Resources.qry_transacciones_asociadas_compra, fix(id, True))
            Return Query.tabla(q, "tabla")
        End Get
    End Property

    ''' <summary>
    ''' One line per linked transaction as "numero (dd/MM/yyyy)", empty when there are none. Column
    ''' 1 goes through Date.Parse, so it has to convert to a text that parses as a date. delete puts
    ''' this text into its error.
    ''' </summary>
    Public ReadOnly Property mensaje_transacciones_asociadas As String _
    Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            Dim res As String = String.Empty
            For Each r As DataRow In transacciones_asociadas.Rows
                Dim numero As String, fecha As Date
                numero = nz_string(r(0))
                fecha = Date.Parse(r(1))
                res = res & numero & " (" & fecha.ToString("dd/MM/yyyy") & ")" & vbNewLine
            Next
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The tipos_documento id under which asociar_con_transaccion knows this document (Nothing
    ''' where the kind has none and it is found by its name, IAsociableConTransaccion.tipodoc_nombre).
    ''' </summary>
    Private ReadOnly Property tipodoc_asociable As Integer? Implements IAsociableConTransaccion.tipodoc
        Get
            ' This class always supplies a value here: the stored tipo_documento.
            Return tipo_documento
        End Get
    End Property

    Public ReadOnly Property tiene_proyectos_cerrados As Boolean

        Get
            ' Delegates to the shared check with this id; delete refuses when it is true.
            Return tiene_proyectos_cerrados_asociados(id)
        End Get
    End Property

    ReadOnly Property tiene_retencion_isr As Boolean

        Get
            ' retencion_isr holds a Retencion id, and Integer.MinValue stands for none, the same
            ' sentinel used for unsaved ids.
            Return retencion_isr > Integer.MinValue
        End Get
    End Property

    ReadOnly Property ref_retencion As Retencion

        Get
            ' An empty Retencion rather than Nothing when there is no retention, so callers get an
            ' object either way.
            If Not tiene_retencion Then Return New Retencion
            Return New Retencion(retencion)
        End Get
    End Property

    ReadOnly Property tiene_retencion As Boolean
        Get
            ' Same sentinel test as tiene_retencion_isr, for the other retention id.
            Return retencion > Integer.MinValue
        End Get
    End Property

    Public ReadOnly Property totalPago As Decimal

        Get
            ' A factura especial pays monto less ISR and IVA. Example: monto 1120, iva 0.12 equal
            ' to Sesion.iva, no exento, isr 0.05: neto 1000, IVA 120, ISR 50, so 950. Other kinds
            ' pay the full monto.
            If tipo_documento = TiposDocumento.FacturaEspecial Then
                Return monto - calcularISR() - total_iva()
            End If
            Return monto
        End Get
    End Property

    Public ReadOnly Property ivaDividido As Boolean
        Get
            ' True only when the book is neither Ninguno nor PequenoContribuyente and at least one
            ' of bienes, servicios or combustible is nonzero; importaciones, exento and peqcontrib
            ' are not consulted.
            If libro_iva = LibroIva.Tipos.Ninguno Then
                Return False

            ElseIf libro_iva = LibroIva.Tipos.PequenoContribuyente Then
                Return False

            ElseIf bienes <> 0 Then
                Return True

            ElseIf servicios <> 0 Then
                Return True

            ElseIf combustible <> 0 Then
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            ' Default project rubro from the session parameters: rubro_gastos for recibos and
            ' facturas de compra, rubro_facturas_especiales for facturas especiales, 0 for any
            ' other type.
            Select Case tipo_documento
                Case TiposDocumento.ReciboCompra
                    Return Sesion.parametros.rubro_gastos
                Case TiposDocumento.FacturaCompra
                    Return Sesion.parametros.rubro_gastos
                Case TiposDocumento.FacturaEspecial
                    Return Sesion.parametros.rubro_facturas_especiales
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Public ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return True
        End Get
    End Property

    ReadOnly Property total_gastos_asociados As Decimal

        Get
            ' Here this document is on the compra side of compras_gastos_asociados. With GROUP BY,
            ' no matching row returns no result row at all rather than a NULL sum; the value
            ' passes through nz_decimal either way.
            Dim q As String = String.Format("SELECT SUM(monto) FROM compras_gastos_asociados WHERE compra={0} GROUP BY compra", id)
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ReadOnly Property asociado_con_compra(idCompra As Integer) As Decimal
        Get
            ' Reverse side: this document is the gasto and idCompra names the compra it is linked
            ' to.
            Dim q As String = String.Format("SELECT SUM(monto) FROM compras_gastos_asociados WHERE compra={0} AND gasto={1} GROUP BY compra, gasto", idCompra, id)
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ReadOnly Property total_asociado_con_compras As Decimal

        Get
            ' Total of this document, as gasto, already spread over compras.
            Dim q As String = String.Format("SELECT SUM(monto) FROM compras_gastos_asociados WHERE gasto={0} GROUP BY gasto", id)
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ReadOnly Property saldo_por_asociar_con_compras As Decimal

        Get
            ' Measured against monto_neto, not monto, so the IVA portion is left out. Example:
            ' total 1120 at the session rate 0.12 gives neto 1000; with 400 linked, 600 remains.
            Return monto_neto() - total_asociado_con_compras
        End Get
    End Property

    ReadOnly Property cantidad_lineas_gastos_asociados As Integer

        Get
            ' Counts link rows with this document as the compra; GROUP BY gives no row when there
            ' are none.
            Dim q As String = String.Format("SELECT COUNT(*) FROM compras_gastos_asociados WHERE compra={0} GROUP BY compra", id)
            Return nz_integer(scalar(q))
        End Get
    End Property

    ReadOnly Property totales_activos_asociados As Decimal

        Get
            ' Adds gasto, mejora and adquisicion for each row; a row where any of the three is
            ' NULL adds nothing, since their SQL sum is then NULL.
            Dim q = String.Format("SELECT SUM(gasto + mejora + adquisicion) FROM activos_compras WHERE compra={0} GROUP BY compra", fix(id, True))
            Return nz_decimal(scalar(q))
        End Get
    End Property

    ReadOnly Property cantidad_lineas_activos_asociados As Integer
        Get
            Dim q = String.Format("SELECT COUNT(*) FROM activos_compras WHERE compra={0} GROUP BY compra", id)
            Return nz_integer(scalar(q))
        End Get
    End Property

    Public ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Checks run in this order and the first failure stops: closed month, printed factura
    ''' especial, linked bank transactions, closed projects, ISR retention. The ISR case shows a
    ''' message box and returns without deleting or throwing, so no exception reaches the caller on
    ''' that path.
    ''' </summary>
    Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException
        End If
        If tipo_documento = TiposDocumento.FacturaEspecial And impresa Then
            Throw New ImpresoException
        End If
        If tiene_transacciones Then
            ' The message names the document with singular and numero and lists each linked
            ' transaction with its date.
            Throw New Exception(String.Format("No se puede eliminar {0} " &
                                              "porque tiene las siguientes transacciones bancarias asociadas: " & vbNewLine _
                                              & mensaje_transacciones_asociadas, singular & " " & numero))
        End If
        If tiene_proyectos_cerrados Then
            Throw New ProyectoCerradoException("No se permite eliminar porque tiene proyectos cerrados asociados.")
        End If
        If tiene_retencion_isr Then
            MessageBox.Show("No se puede eliminar la venta porque tiene retenciones de ISR asociadas.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Try
            c.Open()
            padmin.delete(c)
        Catch ex As LlaveForaneaException
            ' A foreign-key failure naming ordenes_compra is replaced by a message with the order
            ' as serie-numero, or numero alone when serie is NULL, since NULL || '-' is NULL and
            ' coalesce falls back to ''. Example: serie B, numero 7 gives B-7. Other foreign-key
            ' failures are rethrown unchanged.
            If ex.Message.Contains("ordenes_compra") Then
                Dim numero_orden As String = nz_string(scalar(String.Format(
                    "select coalesce(serie || '-', '') || numero  from ordenes_compra where compra={0}", id)))
                Throw New LlaveForaneaException(String.Format("No se puede eliminar porque está asociada a la orden de compra {0}.", numero_orden))
            Else
                Throw
            End If
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the month is checked here, unlike the checked update.
    ''' </summary>
    Sub insert()
        If Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' The new id is read back from padmin so the queries that filter by id find the new
            ' row.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes through the caller's connection with no month, print or series check and no dirty
    ''' test; the caller owns that connection's open state.
    ''' </summary>
    Public Overloads Sub update(c As NpgsqlConnection)
        padmin.update(c)
    End Sub

    Public Overloads Sub update(Optional ignorar_mes_cerrado As Boolean = False, _
                                Optional ignorar_impresa As Boolean = False)
        ' Returns before any check when padmin reports nothing changed.
        If padmin.dirty = False Then Return
        If ignorar_mes_cerrado = False Then
            If Not MesAbierto.permitido(fecha_contable) Then
                Throw New MesCerradoException
            End If
        End If
        ' Blocks only a factura especial that is impresa now and was impresa when loaded
        ' (padmin.inicial), so the update that first sets impresa passes; ignorar_impresa lifts
        ' the block.
        If tipo_documento = TiposDocumento.FacturaEspecial And impresa And
                nz_boolean(padmin.inicial("impresa")) = True And Not ignorar_impresa Then
            Throw New ImpresoException
        End If
        ' The inactive-series check applies to every document kind, not only to facturas
        ' especiales.
        If ref_serie.inactiva Then
            Throw New Exception("No se puede modificar la Factura Especial porque la serie está inactiva.")
        End If
        ' This local connection hides the field c, so this update leaves the shared connection
        ' alone.
        Using c As New NpgsqlConnection(ConString)
            c.Open()
            padmin.update(c)
            c.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Interface overload with no dirty test and no checks at all.
    ''' </summary>
    Public Overloads Sub update() Implements IRepartibleEnProyectos.update
        Using c As New NpgsqlConnection(ConString)
            c.Open()
            padmin.update(c)
            c.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Builds an unsaved TransaccionCompra for this document. With esCero it proposes all of
    ''' por_asociar; otherwise the smaller of por_asociar and what the transaction still has.
    ''' Example: por_asociar 500 and 300 left on the transaction give 300; 500 and 800 give 500.
    ''' por_asociar is re-queried on each read.
    ''' </summary>
    Public Function nueva_linea(porAsociarTransaccion As Decimal, esCero As Boolean) As AsociacionTransaccion _
        Implements IAsociableConTransaccion.nueva_linea
        Dim transCompra As New TransaccionCompra(Integer.MinValue)
        transCompra.compra = id
        If esCero Then
            transCompra.monto = por_asociar
            Return transCompra
        Else
            If por_asociar > porAsociarTransaccion Then
                transCompra.monto = porAsociarTransaccion
            Else
                transCompra.monto = por_asociar
            End If
            Return transCompra
        End If
    End Function


    ''' <summary>
    ''' Loads an existing association line by its own id; the parameter hides this document's id.
    ''' </summary>
    Public Function linea(id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea

        Return New TransaccionCompra(id)
    End Function


    Function total_notas() As Decimal
        ' The id goes raw into {0} of the resource template.
        Dim q As String = My.Resources.qry_total_notas_compra
        q = String.Format(q, id)
        Return nz_decimal(scalar(q))
    End Function

    ''' <summary>
    ''' Adds the monto of the ISR retention and of the other retention, each loaded as a Retencion
    ''' when its id is set. Example: ISR 50 and other 30 give 80; with neither set, 0.
    ''' </summary>
    Function total_retencion() As Decimal

        Dim res As Decimal = 0

        If tiene_retencion_isr Then
            Dim r As New Retencion(retencion_isr)
            res = res + r.monto
        End If

        If tiene_retencion Then
            Dim r As New Retencion(retencion)
            res = res + r.monto
        End If

        Return res
    End Function

    Public Shared Function busqueda(buscar As String) As DataTable
        ' Single quotes are doubled so the text can sit inside a quoted SQL literal in the
        ' template.
        Dim Q As String = String.Format(My.Resources.qry_busqueda_compras, Replace(buscar, "'", "''"))
        Return Query.tabla(Q, "tabla")
    End Function

    ''' <summary>
    ''' ISR on the amount without IVA, rounded to cents with banker's rounding. Example: monto 1120,
    ''' iva 0.12, isr 0.05 give 1000 × 0.05 = 50.00. Zero or negative amounts give 0. Unlike
    ''' monto_neto, iva is applied here whatever its value.
    ''' </summary>
    Public Function calcularISR() As Decimal
        If monto <= 0 Then Return 0
        Return Math.Round(monto / (1 + iva) * isr, 2, MidpointRounding.ToEven)
    End Function

    Public Shared Function esCompra(id As Integer) As Boolean
        ' Reads es_compra from the table for any id without loading a Compra.
        Return nz_boolean(scalar("SELECT es_compra FROM compras WHERE id=" & id))
    End Function

    Public Shared Function siguienteNumeroFacturaEspecial(serie As String) As String

        ' MAX on the varchar numero compares text, so numbers only order as numbers while they
        ' share the zero-padded width: 00010 sorts above 00009. The first number in a serie is
        ' 00001; later ones go through inc_correl. Only tipo_documento 21 rows of that serie are
        ' considered.
        Dim q As String = String.Format("SELECT MAX(numero) FROM compras WHERE tipo_documento=21 AND serie={0}", fix(serie, True))
        Dim numero_anterior As String = nz_string(scalar(q))
        If String.IsNullOrEmpty(numero_anterior) Then
            Return "00001"
        Else
            Return inc_correl(numero_anterior)
        End If
    End Function

    ''' <summary>
    ''' Sets iva to 0 for books without IVA and to the session rate otherwise; monto_neto and
    ''' total_iva split IVA out only when iva equals Sesion.iva.
    ''' </summary>
    Sub calcular_iva()
        iva = 0
        If libro_iva = LibroIva.Tipos.Ninguno OrElse libro_iva = LibroIva.Tipos.PequenoContribuyente Then Return
        iva = Sesion.iva
    End Sub

    Public Shared Function existe_por_numero(numero As String) As Boolean
        ' Considers compras only (es_compra true); when no row matches, the scalar result passes
        ' through nz_boolean.
        Return nz_boolean(scalar(String.Format("SELECT id IS NOT NULL FROM compras WHERE numero={0} AND es_compra", fix(numero, True))))
    End Function

    Public Shared Function existe(nit As String, serie As String, numero As String) As Compra
        Dim id As Integer
        ' An empty or Nothing serie is matched with IS NULL, since serie = NULL is never true in
        ' SQL.
        If String.IsNullOrEmpty(serie) Then
            id = nz_integer(scalar(String.Format("SELECT id FROM compras WHERE nit={0} AND serie IS NULL AND numero={1}",
                                             fix(nit, True), fix(numero, True))))
        Else
            id = nz_integer(scalar(String.Format("SELECT id FROM compras WHERE nit={0} AND serie={1} AND numero={2}",
                                                 fix(nit, True), fix(serie, True), fix(numero, True))))
        End If

        ' An id of 0 from nz_integer means no match, and Nothing is returned instead of a loaded
        ' Compra.
        If id = 0 Then Return Nothing

        Return New Compra(id)
    End Function

    ''' <summary>
    ''' Refreshes four amounts from the stored row through their setters, which also write padmin;
    ''' with no row, nothing changes.
    ''' </summary>
    Sub actualizarMonto()
        Dim r As NpgsqlDataReader = reader(String.Format(
            "SELECT monto, bienes, combustible, importaciones FROM compras WHERE id={0}",
                                                         fix(Me.id, True)))
        If r.HasRows Then
            r.Read()
            monto = r.GetDecimal(0)
            bienes = r.GetDecimal(1)
            combustible = r.GetDecimal(2)
            importaciones = r.GetDecimal(3)
            r.Close()
        End If
    End Sub

    ''' <summary>
    ''' Works on the lineas_compras of the given compra. porcentajeDescuento is a fraction: 0.10
    ''' turns a monto_anterior of 1000 into 900.00 for both monto and precio. A zero percentage
    ''' restores monto and precio from monto_anterior. Each nonzero call first copies the current
    ''' monto into monto_anterior, so a later 0 restores the amounts as they stood just before the
    ''' latest nonzero call.
    ''' </summary>
    Public Shared Sub aplicar_descuento(compra As Integer,
                                        porcentajeDescuento As Decimal,
                                        montoDescuento As Decimal)

        Dim c As New NpgsqlConnection(ConString)
        Dim cmd As New NpgsqlCommand
        cmd.Connection = c

        Try
            c.Open()

            If porcentajeDescuento = 0 Then
                cmd.CommandText = String.Format("UPDATE lineas_compras SET porcentaje_descontado=0, monto=monto_anterior, precio=monto_anterior WHERE compra = {0}",
                                            fix(compra, True))
                cmd.ExecuteNonQuery()
            Else
                'actualizar monto anterior
                cmd.CommandText = String.Format("UPDATE lineas_compras SET monto_anterior=monto WHERE compra = {1}",
                                            fix(porcentajeDescuento, True), fix(compra, True))
                cmd.ExecuteNonQuery()

                'actualizar porcentaje y monto descontado
                cmd.CommandText = String.Format("UPDATE lineas_compras SET porcentaje_descontado={0}, monto=ROUND(monto_anterior - (monto_anterior * {0}), 2), precio=ROUND(monto_anterior - (monto_anterior * {0}), 2) WHERE compra = {1}",
                                                fix(porcentajeDescuento, True), fix(compra, True))
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Unsaved project line; Integer.MinValue is the id of a new row.
    ''' </summary>
    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        Return New LineaGasto(Integer.MinValue)
    End Function

    Public Function lineaProyecto(id_linea As Integer) As ILineaRepartibleEnProyectos
        Return New LineaGasto(id_linea)
    End Function

    ''' <summary>
    ''' Interface entry for IRepartibleEnProyectos.linea, forwarding to lineaProyecto.
    ''' </summary>
    Private Function lineaRepartible(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return lineaProyecto(id_linea)
    End Function

    Public Function asociados() As DataTable
        Dim q As String = String.Format(My.Resources.qry_compras_gastos_asociados, fix(id, True))
        Return Query.tabla(q, "tabla")
    End Function

    ''' <summary>
    ''' Picks the editor by kind in this order: compra, factura especial, gasto, each gated by its
    ''' own task permission. The form opens the id passed in, which need not be this object's id.
    ''' </summary>
    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        If es_compra Then
            If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Compras) Then

                Throw New Exception("No tiene permitido editar Compras.")
            End If
            Return New Gui.EditarCompra(id)

        Else
            If Me.tipo_documento = TiposDocumento.FacturaEspecial Then
                If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.FacturasEspeciales) Then
                    Throw New Exception("No tiene permitido editar Facturas Especiales.")
                End If
                Return New Gui.EditarFacturaEspecial(id)

            Else
                If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.Gastos) Then
                    Throw New Exception("No tiene permitido editar Gastos.")
                End If
                Return New Gui.EditarGasto(id)
            End If
        End If
    End Function

    Function listaDocs() As DataTable Implements ICuentaCorriente.listaDocs
        Dim q As String = String.Format(My.Resources.qry_asociados_compras, fix(id, True))
        Return Query.tabla(q, "tabla")
    End Function

    Function listaPartidas() As DataTable Implements ICuentaCorriente.listaPartidas
        Dim q As String = String.Format(My.Resources.qry_asociados_compras_partidas, fix(id, True))
        Return Query.tabla(q, "tabla")
    End Function

    ''' <summary>
    ''' Returns an open reader that the caller has to close; generar_partida_compra reads column 0
    ''' as line id, 4 as debe, 5 as haber and 6 as account.
    ''' </summary>
    Function reader_lineas() As NpgsqlDataReader Implements IPoliza.reader_lineas
        Dim q = String.Format(My.Resources.qry_lineas_partida_compra, fix(id, True))
        Return reader(q)
    End Function

    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaCompra(id)
    End Function

    ''' <summary>
    ''' One LineaPartidaCompra is refilled and inserted for each entry. Debits: IVA to iva_cobrar,
    ''' monto_neto to the expense account. Credits: IVA and ISR to accounts found on earlier factura
    ''' especial lines, then totalPago. Example: monto 1120 gives debits 120 + 1000 and credits 120
    ''' + 50 + 950, both 1120.
    ''' </summary>
    Private Sub generar_partida_factura_especial()
        Dim asociaciones As New AsociacionGeneral
        Dim l As New LineaPartidaCompra(Integer.MinValue)
        l.padre = id

        insertar_linea(l, asociaciones.iva_cobrar, total_iva())

        'gastos
        Dim cuenta_contable As Integer = conseguir_cuenta_gasto()
        ' Without an expense account the method ends here, after writing only the IVA debit.
        If cuenta_contable = 0 Then Exit Sub
        insertar_linea(l, cuenta_contable, monto_neto())

        ' Finds an account by matching haber to a previous tipo_documento 21 entry's own IVA
        ' through the database function neto; when none matches, the IVA credit is skipped.
        Dim cuenta_iva As Integer = nz_integer(scalar("select distinct l.cuenta_contable from lineas_partidas_compras l JOIN compras c " &
            "on l.padre=c.id where c.tipo_documento=21 AND  haber = c.monto - neto(c.monto, c.iva) limit 1"))
        If cuenta_iva > 0 Then
            insertar_linea(l, cuenta_iva, , total_iva())
        End If

        'isr
        Dim cuenta_retencion As Integer = nz_integer(scalar("select distinct l.cuenta_contable from lineas_partidas_compras l JOIN compras c " &
          "on l.padre=c.id where c.tipo_documento=21 AND  haber = neto(c.monto, c.iva) * c.isr limit 1"))
        If cuenta_retencion > 0 Then
            insertar_linea(l, cuenta_retencion, , calcularISR())
        End If

        'caja (o cuentas por pagar)
        If vence > 0 Then
            insertar_linea(l, asociaciones.cuentas_pagar, , totalPago)
        Else
            insertar_linea(l, asociaciones.caja, , totalPago)
        End If
    End Sub

    ''' <summary>
    ''' Credits the full total to cuentas_pagar or caja, then writes the debits through
    ''' generar_contra_partida. Rounding each debit can leave the stored lines off by cents; saldo
    ''' (debe minus haber) is then taken out of the first debit not on the IVA account. Example:
    ''' credit 1120.00, debits 120.00 and 1000.01 give saldo 0.01, and that line becomes 1000.00.
    ''' </summary>
    Private Sub generar_partida_compra()
        Dim asociaciones As New AsociacionGeneral
        Dim l As New LineaPartidaCompra(Integer.MinValue)
        l.padre = id

        'total
        If vence > 0 Then
            insertar_linea(l, asociaciones.cuentas_pagar, , total)
        Else
            insertar_linea(l, asociaciones.caja, , total)
        End If

        generar_contra_partida(l, asociaciones)

        If (saldo <> 0) Then
            Dim saldoTotal As Decimal = saldo
            ' Lines on the IVA account are passed over, so the tax debit keeps its computed value.
            Dim cuentaIva As Integer = New AsociacionGeneral().iva_cobrar()
            Dim r As NpgsqlDataReader = Me.reader_lineas()
            Try
            ' Exit Sub inside the Try still runs the Finally, so the reader is closed on this path
            ' too.
            If Not r.HasRows Then Exit Sub
            Do While (r.Read())
                Dim lp As New LineaPartidaCompra(r.GetInt32(0))
                lp.cuenta_contable = r.GetInt32(6)
                lp.debe = nz_decimal(r.GetValue(4))
                lp.haber = nz_decimal(r.GetValue(5))

                ' Only the first qualifying line is adjusted; the loop then ends.
                If lp.debe <> 0 AndAlso Not lp.cuenta_contable = cuentaIva Then
                    lp.debe -= saldoTotal
                    lp.update()
                    Exit Do
                End If
            Loop
            Finally
                r.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Facturas especiales get their own entry with IVA and ISR credits; every other kind, compra
    ''' or gasto, goes through generar_partida_compra.
    ''' </summary>
    Public Sub generar_lineas() Implements IPoliza.generar_lineas
        If Me.tipo_documento = TiposDocumento.FacturaEspecial Then
            Me.generar_partida_factura_especial()
        Else
            Me.generar_partida_compra()
        End If
    End Sub

    Private Sub insertar_linea(linea As ILineaPoliza, cuenta_contable As Integer, Optional debe As Decimal = 0,
                       Optional haber As Decimal = 0)
        ' An account of Integer.MinValue skips the line silently, while 0 does not, so callers
        ' test for 0 themselves. Both amounts are rounded to cents with banker's rounding: 2.345
        ' becomes 2.34 and 2.355 becomes 2.36.
        If cuenta_contable = Integer.MinValue Then Exit Sub
        linea.debe = Math.Round(debe, 2, MidpointRounding.ToEven)
        linea.haber = Math.Round(haber, 2, MidpointRounding.ToEven)
        linea.cuenta_contable = cuenta_contable
        linea.insert()
    End Sub

    ''' <summary>
    ''' Writes into the bank transaction's entry, not this document's. When the association covers
    ''' less than total, the rest is credited to cuentas_pagar: total 1120 with 1000 paid credits
    ''' 120. The debits then repeat this document's contra entries.
    ''' </summary>
    Public Sub generar_lineas_banco(id_transaccion As Integer, id_asociacion As Integer) Implements _
        IPoliza.generar_lineas_banco

        Dim trans As New Transaccion(id_transaccion)
        Dim detalle_trans As New LineaPartidaTransaccion(Integer.MinValue)
        detalle_trans.padre = id_transaccion
        Dim asociacion_trans As New TransaccionCompra(id_asociacion)

        Dim asociaciones As New AsociacionGeneral


        If asociacion_trans.monto < total Then
            insertar_linea(detalle_trans, asociaciones.cuentas_pagar(), , total - asociacion_trans.monto)
        End If

        generar_contra_partida(detalle_trans, asociaciones)
    End Sub

    ''' <summary>
    ''' Writes debits only. With IVA: total_iva to iva_cobrar, plus exento to the exempt account.
    ''' Because total_iva is total minus exento minus monto_neto, the IVA, exempt and net debits add
    ''' back to total. Compras then debit each account and amount from qry_partida_compras_generada
    ''' and stop; other kinds debit monto_neto to the account from conseguir_cuenta_gasto, or
    ''' nothing when that is 0.
    ''' </summary>
    Private Sub generar_contra_partida(linea As ILineaPoliza, asociacion As AsociacionGeneral)
        'iva
        If lleva_iva Then
            insertar_linea(linea, asociacion.iva_cobrar, total_iva)
            If exento > 0 Then
                insertar_linea(linea, asociacion.exento, exento)
            End If
        End If

        'gastos

        'Cargo cada gasto asociado
        If es_compra Then
            Dim q As String = String.Format(My.Resources.qry_partida_compras_generada, fix(id, True))
            Dim t As DataTable = Query.tabla(q, "tabla")
            For Each r As DataRow In t.Rows
                insertar_linea(linea, nz_integer(r(0)), nz_decimal(r(1)))
            Next
            Exit Sub
        End If

        'Gasto (Cargo al gasto asociado)
        Dim cuenta_contable As Integer = conseguir_cuenta_gasto()
        If cuenta_contable = 0 Then Exit Sub
        insertar_linea(linea, cuenta_contable, monto_neto())

    End Sub

    ''' <summary>
    ''' For an Int32, egreso &lt;&gt; Nothing means egreso &lt;&gt; 0. The account last used for the
    ''' same egreso wins when positive; otherwise the last account used for this nit, which can be
    ''' 0.
    ''' </summary>
    Private Function conseguir_cuenta_gasto() As Integer
        Dim q As String

        'Primero buscar el último gasto asociado a gastos iguales
        'y usar la cuenta contable de esa linea
        If egreso <> Nothing Then
            q = String.Format(My.Resources.qry_ultima_cuenta_contable_gasto, fix(egreso, True))
            Dim cuenta As Integer = nz_integer(scalar(q))
            If cuenta > 0 Then Return cuenta
        End If

        q = String.Format(My.Resources.qry_ultima_cuenta_contable_nit, fix(nit, True))
        Return nz_integer(scalar(q))

    End Function

    ''' <summary>
    ''' Import path: writes through the caller's connection with padmin.insert(c, False) where
    ''' insert passes True, and ignorarMes can skip the month check. The new id is read back from
    ''' padmin.
    ''' </summary>
    Public Sub guardar(c As NpgsqlConnection, Optional ignorarMes As Boolean = False) Implements IImportableXls.guardar
        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException
        End If
        padmin.insert(c, False)
        Me.id = padmin("id")
    End Sub

    ''' <summary>
    ''' Children, the create-contact flag and the contact are held for the importer through
    ''' IImportableXls; this class only stores them.
    ''' </summary>
    Private _hijosImportar As List(Of IHijoImportableXls)

    Public Property hijos As List(Of IHijoImportableXls) Implements IImportableXls.hijos
        Get
            Return _hijosImportar
        End Get
        Set(value As List(Of IHijoImportableXls))
            _hijosImportar = value
        End Set
    End Property

    Private _crearReferenciaContacto As Boolean
    Public Property crearReferenciaContacto As Boolean Implements IImportableXls.crearReferenciaContacto
        Get
            Return _crearReferenciaContacto
        End Get
        Set(value As Boolean)
            _crearReferenciaContacto = value
        End Set
    End Property

    Private _referenciaContacto As IReferenciaImportableXls
    Public Property referenciaContacto As IReferenciaImportableXls Implements IImportableXls.referenciaContacto
        Get
            Return _referenciaContacto
        End Get
        Set(value As IReferenciaImportableXls)
            _referenciaContacto = value
        End Set
    End Property

    Public Function totalLineas() As Integer
        ' Counts distinct orden values, so several lineas_compras rows sharing one orden count
        ' once.
        Return nz_integer(scalar(String.Format("SELECT COUNT(*) FROM (SELECT DISTINCT orden FROM lineas_compras WHERE compra = {0}) a", id)))
    End Function

    ''' <summary>
    ''' Derived, not stored: total less exento less monto_neto. Example: total 1120, exento 120, iva
    ''' at the session rate: neto 892.86 and IVA 107.14. When iva differs from Sesion.iva,
    ''' monto_neto returns total and the result is minus exento.
    ''' </summary>
    Function total_iva() As Decimal
        If total = 0 Then Return 0
        Return total - exento - monto_neto()
    End Function

    ''' <summary>
    ''' Splits IVA out of total less exento only when iva equals the session rate, rounding to cents
    ''' with banker's rounding: 1120 at 0.12 gives 1000.00. Any other iva, 0 included, returns total
    ''' unchanged, exempt part and all.
    ''' </summary>
    Function monto_neto() As Decimal
        If total = 0 Then Return 0
        If iva = Sesion.iva Then
            Return Math.Round((total - exento) / (1 + iva), 2, MidpointRounding.ToEven)
        End If
        Return total
    End Function

    Function total_lineas_proyectos() As Integer
        ' GROUP BY compra gives no row when there are no lines, and nz_integer receives that empty
        ' result.
        Dim q As String = "SELECT COUNT(id) FROM lineas_gastos " &
            "WHERE compra = " & fix(id, True) & " GROUP BY compra"

        Return nz_integer(scalar(q))
    End Function


    ''' <summary>
    ''' Shared overload with an untyped parameter converted by CInt; it lists lineas_compras, while
    ''' the instance lineas() lists project lines.
    ''' </summary>
    Public Shared Function lineas(id_compra) As DataTable

        Dim q As String = String.Format(My.Resources.qry_lineas_compras, fix(CInt(id_compra), True))
        Return Query.tabla(q, "tabla")
    End Function

    Public Function impresion() As DataTable
        ' The factura especial test comes first, so such a document prints through
        ' impresion_factura_especial even if flagged as compra. Other non-compras print their raw
        ' compras row; compras use qry_impresion_compra.
        If tipo_documento = TiposDocumento.FacturaEspecial Then
            Return Query.tabla(String.Format("SELECT * FROM impresion_factura_especial({0});", id), "tabla")
        End If

        If Me.es_compra = False Then
            Return Query.tabla(String.Format("SELECT * FROM compras WHERE id={0};", Me.id), "tabla")

        End If

        Dim Q As String = String.Format(My.Resources.qry_impresion_compra, fix(id, True))
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function lista_notas(nit As String) As DataTable
        Dim q As String = String.Format(My.Resources.qry_compras_lista_notas, fix(nit, True))
        Return Query.tabla(q, "tabla")
    End Function

    Public Shared Function tiene_transacciones_asociadas(compra As Integer) As Boolean
        ' Shared; tiene_transacciones calls it with this document's id.
        Dim q As String = String.Format(My.Resources.qry_compra_tiene_transacciones, fix(compra, True))
        Return nz_boolean(scalar(q))
    End Function

    Public Shared Function tiene_proyectos_cerrados_asociados(compra As Integer) As Boolean
        Dim q As String = String.Format(My.Resources.qry_compra_tiene_proyectos_cerrados, fix(compra, True))
        Return nz_boolean(scalar(q))
    End Function

    Public Function lineas() As DataTable Implements IRepartibleEnProyectos.lineas

        Dim q As String = String.Format(My.Resources.qry_lineas_gasto, id)
        Return Query.tabla(q, "tabla")
    End Function

    Public Shared Function cuentas_por_pagar(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        ' The cutoff date al is formatted into {0} of the template; the detallado variant below
        ' does the same.
        Dim Q As String = My.Resources.qry_cuentas_por_pagar

        Q = String.Format(Q, fix(al, True))
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function cuentas_por_pagar_detallado(seleccion_categorias As List(Of String),
        del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        Dim Q As String = My.Resources.qry_cuentas_por_pagar_detallado

        Q = String.Format(Q, fix(al, True))
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function cuentas_por_pagar_entre_fechas(seleccion_categorias As List(Of String),
        del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        Dim Q As String = My.Resources.qry_cuentas_por_pagar_entre_fechas

        ' The template takes del, al and the server's current date, in that order.
        Q = String.Format(Q, fix(del, True), fix(al, True), fix(Servidor.fecha, True))
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function cuentas_por_pagar_integrado(seleccion_categorias As List(Of String),
        del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataSet

        Dim Q As String = My.Resources.qry_cuentas_por_pagar_integrado

        ' Builds a header table and a detail table joined by a DataRelation on their compra
        ' columns, so each header row reaches its detail rows through GetChildRows.
        ' createConstraints is False, so no unique or foreign-key constraint is added and detail
        ' rows without a header do not raise.
        Dim ds As New DataSet("Encabezado")

        Dim t As DataTable = Query.tabla(String.Format(Q, fix(al, True)), "tabla")
        t.TableName = "Encabezado"
        ds.Tables.Add(t)

        Dim u As DataTable = Query.tabla(String.Format(My.Resources.qry_cuentas_por_pagar_integrado_detalle, fix(al, True)), "tabla")
        u.TableName = "Detalle"
        ds.Tables.Add(u)

        Dim tablaMaster As DataTable = ds.Tables("Encabezado")
        Dim tablaChild As DataTable = ds.Tables("Detalle")

        ds.Relations.Add(New DataRelation("PagosCompras", tablaMaster.Columns("compra"), tablaChild.Columns("compra"), False))

        Return ds
    End Function

    Public Shared Function gastos_por_categoria(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable


        ' seleccion_ids must not be Nothing, since Count is read. An empty list adds no filter;
        ' otherwise build_criterio yields an AND compras.egreso IN (...) fragment placed in {2}.
        Dim sinEstados As String = String.Empty

        If seleccion_ids.Count > 0 Then
            sinEstados = build_criterio(" AND compras.egreso IN (", seleccion_ids, ") ")
        End If
        Dim Q As String = String.Format(My.Resources.qry_gastos_por_categoria, fix(del, True), fix(al, True), sinEstados)
        Return Query.tabla(Q, "tabla")

    End Function

    Public Shared Function resumen_gastos(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        ' Same egreso filter as gastos_por_categoria, applied to the summary template.
        Dim sinEstados As String = String.Empty

        If seleccion_ids.Count > 0 Then
            sinEstados = build_criterio(" AND compras.egreso IN (", seleccion_ids, ") ")
        End If

        Dim Q As String = String.Format(My.Resources.qry_resumen_gastos, fix(del, True), fix(al, True), sinEstados)
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function gastos_por_categoria_sin_proyecto(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        ' Same egreso filter again, for expenses without a project.
        Dim sinEstados As String = String.Empty

        If seleccion_ids.Count > 0 Then
            sinEstados = build_criterio(" AND compras.egreso IN (", seleccion_ids, ") ")
        End If

        Dim Q As String = String.Format(My.Resources.qry_gastos_por_categoria_sin_proyecto, fix(del, True), fix(al, True), sinEstados)
        Return Query.tabla(Q, "tabla")
    End Function

    Public Shared Function reporteFacturasEspeciales(seleccion_categorias As List(Of String),
        del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable

        ' Calls the database function facturas_especiales with the two dates.
        Return Query.tabla(String.Format("SELECT * FROM facturas_especiales({0}, {1});",
            fix(del, True), fix(al, True)), "tabla")
    End Function

    Public Shared Function pagosEstimados(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' The date al goes into {0} of the estimated-payments template.
        Return Query.tabla(String.Format(My.Resources.qry_pagos_estimados, fix(al, True)), "tabla")
    End Function

    Public Shared Function busqueda_no_asociadas_a_ordenes_de_compra(buscar As String) As DataTable
        ' Quotes are doubled as in busqueda before the text enters the template.
        Dim Q As String = String.Format(My.Resources.qry_busqueda_no_asociadas_a_ordenes_de_compra, Replace(buscar, "'", "''"))
        Return Query.tabla(Q, "tabla")
    End Function

    'compras no pagadas en su totalidad
    Public Shared Function control_pagos(seleccion_categorias As List(Of String),
    del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' del and al fill {0} and {1} of the payments-control template.
        Return Query.tabla(String.Format(My.Resources.qry_control_compras_pagos, fix(del, True), fix(al, True)), "tabla")
    End Function

    'reportes
    Sub template(ReportManager As ReportManager, Reporte As InlineReportSlot)

        ' Reports and data sources are cleared first so nothing from a previous document stays
        ' bound.
        ReportManager.Reports.Clear()
        ' The layout comes from the first row and column of the formats for this serie and
        ' tipo_documento; no row or an empty value raises an exception naming the serie.
        Dim formatos As DataTable = SerieVenta.formatos(serie, tipo_documento)

        If formatos.Rows.Count = 0 Then Throw New Exception("No se encontraron formatos para la serie " & serie)
        Dim formato = nz_string(formatos.Rows(0)(0))
        If String.IsNullOrEmpty(formato) Then Throw New Exception("No se encontró formato para la serie " & serie)

        Reporte.DocumentStream = formato
        ReportManager.Reports.Add(Reporte)
        ReportManager.DataSources.Clear()

        ' impresion() becomes the data source named Datos.
        ReportManager.DataSources("Datos") = impresion()
    End Sub

    ''' <summary>
    ''' Integer.MinValue builds an unsaved document with zeroed amounts and impresa False, without
    ''' opening the database; other fields keep their type defaults. For an id, Me.id is set first
    ''' so padmin.cargar knows which row to load; every value is then read back from padmin through
    ''' its setter, and reset_modificado keeps the loaded object from counting as changed.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id = Integer.MinValue Then
            retenido = 0
            exento = 0
            servicios = 0
            bienes = 0
            combustible = 0
            peqcontrib = 0
            importaciones = 0
            impresa = False
            Return
        End If

        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            anulado = Convert.ToBoolean(padmin("anulado"))
            apertura = Convert.ToBoolean(padmin("apertura"))
            bienes = Convert.ToDecimal(padmin("bienes"))
            bodega = Convert.ToInt32(padmin("bodega"))
            combustible = Convert.ToDecimal(padmin("combustible"))
            concepto = Convert.ToString(padmin("concepto"))
            direccion = Convert.ToString(padmin("direccion"))
            egreso = Convert.ToInt32(padmin("egreso"))
            empresa = Convert.ToInt32(padmin("empresa"))
            es_compra = Convert.ToBoolean(padmin("es_compra"))
            escenario = Convert.ToString(padmin("escenario"))
            exento = Convert.ToDecimal(padmin("exento"))
            fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
            fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
            fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
            fiscal = Convert.ToBoolean(padmin("fiscal"))
            Me.id = Convert.ToInt32(padmin("id"))
            importaciones = Convert.ToDecimal(padmin("importaciones"))
            impresa = Convert.ToBoolean(padmin("impresa"))
            isr = Convert.ToDecimal(padmin("isr"))
            iva = Convert.ToDecimal(padmin("iva"))
            libro_iva = Convert.ToInt32(padmin("libro_iva"))
            monto = Convert.ToDecimal(padmin("monto"))
            nit = Convert.ToString(padmin("nit"))
            nombre = Convert.ToString(padmin("nombre"))
            numero = Convert.ToString(padmin("numero"))
            pago_estimado = Convert.ToDateTime(padmin("pago_estimado"))
            peqcontrib = Convert.ToDecimal(padmin("peqcontrib"))
            idReferenciaContacto = Convert.ToInt32(padmin("idReferenciaContacto"))
            retencion = Convert.ToInt32(padmin("retencion"))
            retencion_isr = Convert.ToInt32(padmin("retencion_isr"))
            retenido = Convert.ToDecimal(padmin("retenido"))
            rubro = Convert.ToInt32(padmin("rubro"))
            serie = Convert.ToString(padmin("serie"))
            serie_id = Convert.ToInt32(padmin("serie_id"))
            servicios = Convert.ToDecimal(padmin("servicios"))
            telefono = Convert.ToString(padmin("telefono"))
            ' fiscal was assigned above, so this setter replaces it with TipoDocumento.es_fiscal
            ' of the loaded type.
            tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
            usuario = Convert.ToString(padmin("usuario"))
            vence = Convert.ToInt32(padmin("vence"))
            gestor = Convert.ToInt32(padmin("gestor"))
            es_dolarizada = Convert.ToBoolean(padmin("es_dolarizada"))
            monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
            tasa_dolares = Convert.ToDecimal(padmin("tasa_dolares"))

            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Backing fields for the mapped properties below; each setter writes padmin and its field
    ''' together.
    ''' </summary>
    Private _anulado As Boolean
    Private _apertura As Boolean
    Private _bienes As Decimal
    Private _bodega As Int32
    Private _combustible As Decimal
    Private _concepto As String
    Private _direccion As String
    Private _egreso As Int32
    Private _empresa As Int32
    Private _es_compra As Boolean
    Private _escenario As String
    Private _exento As Decimal
    Private _fecha_operacion As Date
    Private _fiscal As Boolean
    Private _importaciones As Decimal
    Private _isr As Decimal
    Private _iva As Decimal
    Private _libro_iva As Int32
    Private _nit As String
    Private _nombre As String
    Private _pago_estimado As Date
    Private _peqcontrib As Decimal
    Private _retencion As Int32
    Private _retencion_isr As Int32
    Private _retenido As Decimal
    Private _serie As String
    Private _serie_id As Int32
    Private _servicios As Decimal
    Private _telefono As String
    Private _usuario As String
    Private _vence As Int32

    <Prop("anulado", "bool", False, False, "")>
    Public Property anulado As Boolean
        Get
            Return _anulado
        End Get
        Set(value As Boolean)
            padmin("anulado") = value
            _anulado = value
        End Set
    End Property

    <Prop("apertura", "bool", False, False, "")>
    Public Property apertura As Boolean
        Get
            Return _apertura
        End Get
        Set(value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property

    <Prop("bienes", "numeric", False, False, "")>
    Public Property bienes As Decimal
        Get
            Return _bienes
        End Get
        Set(value As Decimal)
            padmin("bienes") = value
            _bienes = value
        End Set
    End Property

    <Prop("bodega", "int4", False, False, "")>
    Public Property bodega As Int32
        Get
            Return _bodega
        End Get
        Set(value As Int32)
            padmin("bodega") = value
            _bodega = value
        End Set
    End Property

    <Prop("combustible", "numeric", False, False, "")>
    Public Property combustible As Decimal
        Get
            Return _combustible
        End Get
        Set(value As Decimal)
            padmin("combustible") = value
            _combustible = value
        End Set
    End Property

    <Prop("concepto", "varchar", False, False, "")>
    Public Property concepto As String
        Get
            Return _concepto
        End Get
        Set(value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property

    <Prop("direccion", "varchar", False, False, "")>
    Public Property direccion As String
        Get
            Return _direccion
        End Get
        Set(value As String)
            padmin("direccion") = value
            _direccion = value
        End Set
    End Property

    ''' <summary>
    ''' Key for the last-account lookup in conseguir_cuenta_gasto and for the egreso filter of the
    ''' gasto reports.
    ''' </summary>
    <Prop("egreso", "int4", False, False, "")>
    Public Property egreso As Int32
        Get
            Return _egreso
        End Get
        Set(value As Int32)
            padmin("egreso") = value
            _egreso = value
        End Set
    End Property

    <Prop("empresa", "int4", False, False, "")>
    Public Property empresa As Int32
        Get
            Return _empresa
        End Get
        Set(value As Int32)
            padmin("empresa") = value
            _empresa = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses compra or gasto behaviour in titles, accounting entries, editing and printing.
    ''' </summary>
    <Prop("es_compra", "bool", False, False, "")>
    Public Property es_compra As Boolean
        Get
            Return _es_compra
        End Get
        Set(value As Boolean)
            padmin("es_compra") = value
            _es_compra = value
        End Set
    End Property

    <Prop("escenario", "varchar", False, False, "")>
    Public Property escenario As String
        Get
            Return _escenario
        End Get
        Set(value As String)
            padmin("escenario") = value
            _escenario = value
        End Set
    End Property

    ''' <summary>
    ''' Exempt part of the amount; it is taken out before IVA is split and debited to its own
    ''' account.
    ''' </summary>
    <Prop("exento", "numeric", False, False, "")>
    Public Property exento As Decimal
        Get
            Return _exento
        End Get
        Set(value As Decimal)
            padmin("exento") = value
            _exento = value
        End Set
    End Property

    <Prop("fecha_operacion", "date", False, False, "")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed by the tipo_documento setter whenever the type is assigned.
    ''' </summary>
    <Prop("fiscal", "bool", False, False, "")>
    Public Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property

    <Prop("importaciones", "numeric", False, False, "")>
    Public Property importaciones As Decimal
        Get
            Return _importaciones
        End Get
        Set(value As Decimal)
            padmin("importaciones") = value
            _importaciones = value
        End Set
    End Property

    ''' <summary>
    ''' Rate applied to the amount without IVA in calcularISR: 0.05 on a net 1000 gives 50.
    ''' </summary>
    <Prop("isr", "numeric", False, False, "")>
    Public Property isr As Decimal
        Get
            Return _isr
        End Get
        Set(value As Decimal)
            padmin("isr") = value
            _isr = value
        End Set
    End Property

    ''' <summary>
    ''' Rate as a fraction such as 0.12; monto_neto splits IVA out only when it equals Sesion.iva.
    ''' </summary>
    <Prop("iva", "numeric", False, False, "")>
    Public Property iva As Decimal
        Get
            Return _iva
        End Get
        Set(value As Decimal)
            padmin("iva") = value
            _iva = value
        End Set
    End Property

    ''' <summary>
    ''' Ninguno and PequenoContribuyente turn off the IVA split in ivaDividido and calcular_iva.
    ''' </summary>
    <Prop("libro_iva", "int4", False, False, "")>
    Public Property libro_iva As Int32
        Get
            Return _libro_iva
        End Get
        Set(value As Int32)
            padmin("libro_iva") = value
            _libro_iva = value
        End Set
    End Property

    ''' <summary>
    ''' Fallback key for the expense account lookup and part of the match in existe.
    ''' </summary>
    <Prop("nit", "varchar", False, False, "")>
    Public Overloads Property nit As String
        Get
            Return _nit
        End Get
        Set(value As String)
            padmin("nit") = value
            _nit = value
        End Set
    End Property

    <Prop("nombre", "varchar", False, False, "")>
    Public Overloads Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("pago_estimado", "date", False, False, "")>
    Public Property pago_estimado As Date
        Get
            Return _pago_estimado
        End Get
        Set(value As Date)
            padmin("pago_estimado") = value
            _pago_estimado = value
        End Set
    End Property

    <Prop("peqcontrib", "numeric", False, False, "")>
    Public Property peqcontrib As Decimal
        Get
            Return _peqcontrib
        End Get
        Set(value As Decimal)
            padmin("peqcontrib") = value
            _peqcontrib = value
        End Set
    End Property

    ''' <summary>
    ''' Retencion id; Integer.MinValue stands for none. retencion_isr below follows the same rule.
    ''' </summary>
    <Prop("retencion", "int4", False, False, "")>
    Public Property retencion As Int32
        Get
            Return _retencion
        End Get
        Set(value As Int32)
            padmin("retencion") = value
            _retencion = value
        End Set
    End Property

    <Prop("retencion_isr", "int4", False, False, "")>
    Public Property retencion_isr As Int32
        Get
            Return _retencion_isr
        End Get
        Set(value As Int32)
            padmin("retencion_isr") = value
            _retencion_isr = value
        End Set
    End Property

    <Prop("retenido", "numeric", False, False, "")>
    Public Property retenido As Decimal
        Get
            Return _retenido
        End Get
        Set(value As Decimal)
            padmin("retenido") = value
            _retenido = value
        End Set
    End Property

    ''' <summary>
    ''' Forms numero_completo and, with tipo_documento, selects the print layout in template.
    ''' </summary>
    <Prop("serie", "varchar", False, False, "")>
    Public Overloads Property serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    ''' <summary>
    ''' Read by ref_serie; an inactive series blocks the checked update.
    ''' </summary>
    <Prop("serie_id", "int4", False, False, "")>
    Public Property serie_id As Int32
        Get
            Return _serie_id
        End Get
        Set(value As Int32)
            padmin("serie_id") = value
            _serie_id = value
        End Set
    End Property

    <Prop("servicios", "numeric", False, False, "")>
    Public Property servicios As Decimal
        Get
            Return _servicios
        End Get
        Set(value As Decimal)
            padmin("servicios") = value
            _servicios = value
        End Set
    End Property

    <Prop("telefono", "varchar", False, False, "")>
    Public Overloads Property telefono As String
        Get
            Return _telefono
        End Get
        Set(value As String)
            padmin("telefono") = value
            _telefono = value
        End Set
    End Property

    <Prop("usuario", "varchar", False, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    ''' <summary>
    ''' Above 0 sends generated payment credits to cuentas_pagar, otherwise to caja.
    ''' </summary>
    <Prop("vence", "int4", False, False, "")>
    Public Overloads Property vence As Int32
        Get
            Return _vence
        End Get
        Set(value As Int32)
            padmin("vence") = value
            _vence = value
        End Set
    End Property

    Private _gestor As Int32
    Private _es_dolarizada As Boolean
    Private _monto_dolares As Decimal
    Private _tasa_dolares As Decimal

    ''' <summary>
    ''' The contact that manages an expense paid on another's account; none unless above 0.
    ''' </summary>
    <Prop("gestor", "int4", False, False, "")>
    Public Property gestor As Int32
        Get
            Return _gestor
        End Get
        Set(value As Int32)
            padmin("gestor") = value
            _gestor = value
        End Set
    End Property

    ''' <summary>
    ''' The amount was typed in dollars: monto is monto_dolares at tasa_dolares.
    ''' </summary>
    <Prop("es_dolarizada", "bool", False, False, "")>
    Public Property es_dolarizada As Boolean
        Get
            Return _es_dolarizada
        End Get
        Set(value As Boolean)
            padmin("es_dolarizada") = value
            _es_dolarizada = value
        End Set
    End Property

    <Prop("monto_dolares", "numeric", False, False, "")>
    Public Property monto_dolares As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(value As Decimal)
            padmin("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property

    <Prop("tasa_dolares", "numeric", False, False, "")>
    Public Property tasa_dolares As Decimal
        Get
            Return _tasa_dolares
        End Get
        Set(value As Decimal)
            padmin("tasa_dolares") = value
            _tasa_dolares = value
        End Set
    End Property

    ''' <summary>
    ''' The supplier contact, or Nothing when none is linked.
    ''' </summary>
    Public ReadOnly Property ref_proveedor As Contacto
        Get
            ' Ids below 1, which covers 0 and Integer.MinValue, count as no contact; ref_gestor
            ' applies the same rule.
            If idReferenciaContacto < 1 Then Return Nothing
            Return New Contacto(idReferenciaContacto)
        End Get
    End Property

    ''' <summary>
    ''' The manager contact, or Nothing when none is linked.
    ''' </summary>
    Public ReadOnly Property ref_gestor As Contacto
        Get
            If gestor < 1 Then Return Nothing
            Return New Contacto(gestor)
        End Get
    End Property


End Class
