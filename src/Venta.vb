' Models one sale document stored in the ventas table. Every property setter records its value in
' a PropAdmin (padmin), which the constructor fills from the row and which insert, guardar and the
' update overloads write back. Totals, taxes, balances and printing data are not held in fields
' but re-queried from the line, discount, return, advance and receivable tables on each call, so
' they only mean something once the sale has an id. Electronic invoicing runs one way:
' certificarFEL posts the document to the configured certifier, copies the returned authorization
' into the fel_* fields and saves with update(True). From then on certificada is true, which
' blocks delete and limits update, and setting anulado sends update through anularFel before the
' row is written. The remaining methods build accounting entries, spread the sale over projects,
' copy it into a follow-on sale, feed report templates and mail the invoice.
Imports System.Net.Mail
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Gui
Imports PerpetuumSoft.Reporting.Components
Imports System.Globalization
Imports System.Xml
Imports System.IO
Imports Newtonsoft.Json
Imports System.Text

Public Class Venta
    Implements IOperable, IBusinessObject, IAsociableConTransaccion, IPoliza, IImportableXls, IRepartibleEnProyectos

    ''' <summary>
    ''' Holds the current and the initially loaded value of each column by name. Every setter writes
    ''' here first, and update relies on its dirty flag, modificado and inicial to decide what
    ''' changed, so a backing field assigned directly is never saved.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' Connection owned by the object and used by the constructor, deleteIgnorandoMes, delete,
    ''' insert and update(ignorarMes). Each of them opens it and closes it in a Finally, so these
    ''' calls must not overlap on the same instance.
    ''' </summary>
    Private c As New NpgsqlConnection(ConString)

#Region "Properties"

    ' ANULADO
    <Prop("anulado", "bool")>
    Public Property anulado() As Boolean
        Get
            Return _anulado
        End Get
        Set(ByVal value As Boolean)
            ' Pattern used by every column property in this file: the value goes into padmin under
            ' the column name before the backing field, which is what makes it part of the next
            ' insert or update.
            padmin("anulado") = value
            _anulado = value
        End Set
    End Property

    'APERTURA
    <Prop("apertura", "bool")>
    Public Property apertura() As Boolean
        Get
            Return _apertura
        End Get
        Set(ByVal value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property

    ' BODEGA
    <Prop("bodega", "int4")>
    Public Property bodega() As Integer
        Get
            Return _bodega
        End Get
        Set(ByVal value As Integer)
            padmin("bodega") = value
            _bodega = value
        End Set
    End Property

    ' DIAS PREVISTOS PARA EL COBRO
    <Prop("cobro_estimado", "date")>
    Public Property cobro_estimado() As Date
        Get
            Return _cobro_estimado
        End Get
        Set(ByVal value As Date)
            padmin("cobro_estimado") = value
            _cobro_estimado = value
        End Set
    End Property

    ' COMISION
    <Prop("comision", "numeric")>
    Public Property comision() As Decimal
        Get
            Return _comision
        End Get
        Set(ByVal value As Decimal)
            padmin("comision") = value
            _comision = value
        End Set
    End Property

    ' COMISION DE TARJETA
    <Prop("comision_tarjeta", "numeric")>
    Public Property comision_tarjeta() As Decimal
        Get
            Return _comision_tarjeta
        End Get
        Set(ByVal value As Decimal)
            padmin("comision_tarjeta") = value
            _comision_tarjeta = value
        End Set
    End Property

    ' CONCEPTO
    <Prop("concepto", "varchar")>
    Public Property concepto() As String
        Get
            Return _concepto
        End Get
        Set(ByVal value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property

    ' DESCUENTO
    <Prop("descuento", "numeric")>
    Public Property descuento() As Decimal
        Get
            Return _descuento
        End Get
        Set(ByVal value As Decimal)
            padmin("descuento") = value
            _descuento = value
        End Set
    End Property

    ' DETALLE_CHEQUE
    <Prop("detalle_cheque", "varchar")>
    Public Property detalle_cheque() As String
        Get
            Return _detalle_cheque
        End Get
        Set(ByVal value As String)
            padmin("detalle_cheque") = value
            _detalle_cheque = value
        End Set
    End Property

    ' DETALLE_TARJETA
    <Prop("detalle_tarjeta", "varchar")>
    Public Property detalle_tarjeta() As String
        Get
            Return _detalle_tarjeta
        End Get
        Set(ByVal value As String)
            padmin("detalle_tarjeta") = value
            _detalle_tarjeta = value
        End Set
    End Property

    ' DIRECCION
    <Prop("direccion", "varchar")>
    Public Property direccion() As String
        Get
            Return _direccion
        End Get
        Set(ByVal value As String)
            padmin("direccion") = value
            _direccion = value
        End Set
    End Property

    ' DIRECCION FISCAL
    <Prop("direccion_fiscal", "text")>
    Public Property direccion_fiscal() As String
        Get
            Return _direccion_fiscal
        End Get
        Set(ByVal value As String)
            padmin("direccion_fiscal") = value
            _direccion_fiscal = value
        End Set
    End Property

    ' EMPRESA
    <Prop("empresa", "int4")>
    Public Property empresa() As Integer
        Get
            Return _empresa
        End Get
        Set(ByVal value As Integer)
            padmin("empresa") = value
            _empresa = value
        End Set
    End Property

    'ENTREGA INMEDIATA 
    <Prop("entrega_inmediata", "bool")>
    Public Property entrega_inmediata() As Boolean
        Get
            Return _entrega_inmediata
        End Get
        Set(ByVal value As Boolean)
            padmin("entrega_inmediata") = value
            _entrega_inmediata = value
        End Set
    End Property

    ''' <summary>
    ''' Filled together with enviada_por_correo_usuario by enviarCorreo, only after the mail has
    ''' been sent, and then saved through update(True).
    ''' </summary>
    <Prop("enviada_por_correo", "timestamp")>
    Public Property enviada_por_correo() As Date
        Get
            Return _enviada_por_correo
        End Get
        Set(ByVal value As Date)
            padmin("enviada_por_correo") = value
            _enviada_por_correo = value
        End Set
    End Property

    <Prop("enviada_por_correo_usuario", "text")>
    Public Property enviada_por_correo_usuario() As String
        Get
            Return _enviada_por_correo_usuario
        End Get
        Set(ByVal value As String)
            padmin("enviada_por_correo_usuario") = value
            _enviada_por_correo_usuario = value
        End Set
    End Property

    ''' <summary>
    ''' Switches the whole object between currencies. subtotal, total_descuento, total_devoluciones,
    ''' total_anticipos, total_impresion and por_asignar_a_proyectos read the dollar columns when it
    ''' is true, and insert and update then derive monto from monto_dolares instead of the reverse.
    ''' </summary>
    <Prop("es_dolarizada", "bool")>
    Public Property es_dolarizada() As Boolean
        Get
            Return _es_dolarizada
        End Get
        Set(ByVal value As Boolean)
            padmin("es_dolarizada") = value
            _es_dolarizada = value
        End Set
    End Property

    ''' <summary>
    ''' Besides marking the document, it forces iva to zero in the libro_iva setter and in
    ''' calcularIva. It also makes validarNit accept the identifier as foreign without asking the
    ''' certifier.
    ''' </summary>
    <Prop("es_exportacion", "bool")>
    Public Property es_exportacion() As Boolean
        Get
            Return _es_exportacion
        End Get
        Set(ByVal value As Boolean)
            padmin("es_exportacion") = value
            _es_exportacion = value
        End Set
    End Property

    <Prop("escenario", "varchar")>
    Public Property escenario() As String
        Get
            Return _escenario
        End Get
        Set(ByVal value As String)
            padmin("escenario") = value
            _escenario = value
        End Set
    End Property

    <Prop("establecimiento", "int4")>
    Public Property establecimiento() As Integer
        Get
            Return _establecimiento
        End Get
        Set(ByVal value As Integer)
            padmin("establecimiento") = value
            _establecimiento = value
        End Set
    End Property

    ' FECHA_OPERACION
    <Prop("fecha_operacion", "date")>
    Public Property fecha_operacion() As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    ''' <summary>
    ''' The fel_* fields are written by the certificar* and anular* methods from the certifier's
    ''' reply. Once fel_serie is filled, fel_serie and fel_numero replace the internal series and
    ''' number in numero_completo.
    ''' </summary>
    <Prop("fel_nit_certificador", "text")>
    Public Property fel_nit_certificador() As String
        Get
            Return _fel_nit_certificador
        End Get
        Set(ByVal value As String)
            padmin("fel_nit_certificador") = value
            _fel_nit_certificador = value
        End Set
    End Property

    <Prop("fel_nombre_certificador", "text")>
    Public Property fel_nombre_certificador() As String
        Get
            Return _fel_nombre_certificador
        End Get
        Set(ByVal value As String)
            padmin("fel_nombre_certificador") = value
            _fel_nombre_certificador = value
        End Set
    End Property

    <Prop("fel_numero", "text")>
    Public Property fel_numero() As String
        Get
            Return _fel_numero
        End Get
        Set(ByVal value As String)
            padmin("fel_numero") = value
            _fel_numero = value
        End Set
    End Property

    <Prop("fel_serie", "text")>
    Public Property fel_serie() As String
        Get
            Return _fel_serie
        End Get
        Set(ByVal value As String)
            padmin("fel_serie") = value
            _fel_serie = value
        End Set
    End Property

    ''' <summary>
    ''' Set by anularEcofactura from the certifier's reply and by anularCari to the server time;
    ''' anularDigifact leaves it untouched.
    ''' </summary>
    <Prop("fel_timestamp_anulacion", "timestamp")>
    Public Property fel_timestamp_anulacion() As Date
        Get
            Return _fel_timestamp_anulacion
        End Get
        Set(ByVal value As Date)
            padmin("fel_timestamp_anulacion") = value
            _fel_timestamp_anulacion = value
        End Set
    End Property

    <Prop("fel_timestamp_certificador", "timestamp")>
    Public Property fel_timestamp_certificador() As Date
        Get
            Return _fel_timestamp_certificador
        End Get
        Set(ByVal value As Date)
            padmin("fel_timestamp_certificador") = value
            _fel_timestamp_certificador = value
        End Set
    End Property

    <Prop("fel_timestamp_emision", "timestamp")>
    Public Property fel_timestamp_emision() As Date
        Get
            Return _fel_timestamp_emision
        End Get
        Set(ByVal value As Date)
            padmin("fel_timestamp_emision") = value
            _fel_timestamp_emision = value
        End Set
    End Property

    ''' <summary>
    ''' certificada tests whether this field is filled. Once it is filled for a sale on an
    ''' electronic series, the sale can no longer be deleted, and only update(True) may change the
    ''' fields that campoProhibidoModificado watches.
    ''' </summary>
    <Prop("fel_uuid", "text")>
    Public Property fel_uuid() As String
        Get
            Return _fel_uuid
        End Get
        Set(ByVal value As String)
            padmin("fel_uuid") = value
            _fel_uuid = value
        End Set
    End Property

    <Prop("fel_uuid_certificador", "text")>
    Public Property fel_uuid_certificador() As String
        Get
            Return _fel_uuid_certificador
        End Get
        Set(ByVal value As String)
            padmin("fel_uuid_certificador") = value
            _fel_uuid_certificador = value
        End Set
    End Property

    ' FISCAL
    <Prop("fiscal", "bool")>
    Public Property fiscal() As Boolean
        Get
            Return _fiscal
        End Get
        Set(ByVal value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property

    ' IVA
    <Prop("iva", "numeric")>
    Public Property iva() As Decimal
        Get
            Return _iva
        End Get
        Set(ByVal value As Decimal)
            ' A fraction, not a percentage: calcularIva stores 0.05D for a small taxpayer, and
            ' total_iva divides by 1 + iva. Assigning libro_iva or calling calcularIva later
            ' overwrites whatever was set here.
            padmin("iva") = value
            _iva = value
        End Set
    End Property

    <Prop("lista_precios", "int4")>
    Public Property lista_precios() As Integer
        Get
            Return _lista_precios
        End Get
        Set(ByVal value As Integer)
            padmin("lista_precios") = value
            _lista_precios = value
        End Set
    End Property

    ' MONTO DOLARES
    <Prop("monto_dolares", "numeric")>
    Public Property monto_dolares() As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property

    ' NIT
    <Prop("nit", "varchar")>
    Public Property nit() As String
        Get
            Return _nit
        End Get
        Set(ByVal value As String)
            padmin("nit") = value
            _nit = value
        End Set
    End Property

    ' NOMBRE
    <Prop("nombre", "varchar")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    ' PAGO_CHEQUE
    <Prop("pago_cheque", "numeric")>
    Public Property pago_cheque() As Decimal
        Get
            Return _pago_cheque
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_cheque") = value
            _pago_cheque = value
        End Set
    End Property

    ' PAGO_DOLARES
    <Prop("pago_dolares", "numeric")>
    Public Property pago_dolares() As Decimal
        Get
            Return _pago_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_dolares") = value
            _pago_dolares = value
        End Set
    End Property

    ' PAGO_EFECTIVO
    <Prop("pago_efectivo", "numeric")>
    Public Property pago_efectivo() As Decimal
        Get
            Return _pago_efectivo
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_efectivo") = value
            _pago_efectivo = value
        End Set
    End Property

    ' PAGO_TARJETA
    <Prop("pago_tarjeta", "numeric")>
    Public Property pago_tarjeta() As Decimal
        Get
            Return _pago_tarjeta
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_tarjeta") = value
            _pago_tarjeta = value
        End Set
    End Property

    ' PROVEEDOR EN TARJETA
    <Prop("proveedor_tarjeta", "varchar")>
    Public Property proveedor_tarjeta() As String
        Get
            Return _proveedor_tarjeta
        End Get
        Set(ByVal value As String)
            padmin("proveedor_tarjeta") = value
            _proveedor_tarjeta = value
        End Set
    End Property

    <Prop("retencion", "int4")>
    Public Property retencion() As Integer
        Get
            Return _retencion
        End Get
        Set(ByVal value As Integer)
            ' Integer.MinValue here means no VAT retention. tiene_retencion and ref_retencion test
            ' for that value, and any retention blocks delete. retencion_isr below follows the
            ' same rule.
            padmin("retencion") = value
            _retencion = value
        End Set
    End Property

    <Prop("retencion_isr", "int4")>
    Public Property retencion_isr() As Integer
        Get
            Return _retencion_isr
        End Get
        Set(ByVal value As Integer)
            padmin("retencion_isr") = value
            _retencion_isr = value
        End Set
    End Property

    ' percese / retención
    <Prop("retenido", "numeric")>
    Public Property retenido() As Decimal
        Get
            Return _retenido
        End Get
        Set(ByVal value As Decimal)
            padmin("retenido") = value
            _retenido = value
        End Set
    End Property

    ' SERIE
    <Prop("serie", "varchar")>
    Public Property serie() As String
        Get
            Return _serie
        End Get
        Set(ByVal value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    ' SERIE_ID
    <Prop("serie_id", "int4")>
    Public Property serie_id() As Integer
        Get
            Return _serie_id
        End Get
        Set(ByVal value As Integer)
            padmin("serie_id") = value
            _serie_id = value
        End Set
    End Property

    ' QUIEN LO VENDIO
    <Prop("solicitante", "int4")>
    Public Property solicitante() As Integer
        Get
            Return _solicitante
        End Get
        Set(ByVal value As Integer)
            padmin("solicitante") = value
            _solicitante = value
        End Set
    End Property

    ' TASA DE DESCUENTO EN DOLARES
    <Prop("tasa_dolares", "numeric")>
    Public Property tasa_dolares() As Decimal
        Get
            Return _tasa_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("tasa_dolares") = value
            _tasa_dolares = value
        End Set
    End Property

    <Prop("telefono", "varchar")>
    Public Property telefono() As String
        Get
            Return _telefono
        End Get
        Set(ByVal value As String)
            padmin("telefono") = value
            _telefono = value
        End Set
    End Property

    ' USUARIO
    <Prop("usuario", "varchar")>
    Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    ' CUÁNDO DEBE SER PAGADA
    <Prop("vence", "int4")>
    Public Property vence() As Integer
        Get
            Return _vence
        End Get
        Set(ByVal value As Integer)
            ' Days of credit. A value of 0 prints the sale as cash (es_contado) and makes
            ' generar_lineas debit the cash account; any positive value prints it as credit and
            ' debits accounts receivable.
            padmin("vence") = value
            _vence = value
        End Set
    End Property

    ' VENDEDOR
    <Prop("vendedor", "int4")>
    Public Property vendedor() As Integer
        Get
            Return _vendedor
        End Get
        Set(ByVal value As Integer)
            padmin("vendedor") = value
            _vendedor = value
        End Set
    End Property

    ' VUELTO_DOLARES
    <Prop("vuelto_dolares", "numeric")>
    Public Property vuelto_dolares() As Decimal
        Get
            Return _vuelto_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("vuelto_dolares") = value
            _vuelto_dolares = value
        End Set
    End Property

    ' VUELTO_EFECTIVO
    <Prop("vuelto_efectivo", "numeric")>
    Public Property vuelto_efectivo() As Decimal
        Get
            Return _vuelto_efectivo
        End Get
        Set(ByVal value As Decimal)
            padmin("vuelto_efectivo") = value
            _vuelto_efectivo = value
        End Set
    End Property

    ''' <summary>
    ''' Returns pago minus recibido without rounding or clamping. With pago 100 and recibido 150 the
    ''' result is -50, so change due comes back negative.
    ''' </summary>
    Public Function get_vuelto(ByVal pago As Decimal, ByVal recibido As Decimal) As Decimal
            Return pago - recibido
    End Function

    ''' <summary>
    ''' Backing fields for the column properties above. The getters read them; writing them directly
    ''' skips padmin, so the value would not be persisted.
    ''' </summary>
    Private _anulado As Boolean
    Private _apertura As Boolean
    Private _bodega As Integer
    Private _cobro_estimado As Date
    Private _comision As Decimal
    Private _comision_tarjeta As Decimal
    Private _concepto As String
    Private _descuento As Decimal
    Private _detalle_cheque As String
    Private _detalle_tarjeta As String
    Private _direccion As String
    Private _direccion_fiscal As String
    Private _empresa As Integer
    Private _entrega_inmediata As Boolean
    Private _enviada_por_correo As Date
    Private _enviada_por_correo_usuario As String
    Private _es_dolarizada As Boolean
    Private _es_exportacion As Boolean
    Private _escenario As String
    Private _establecimiento As Integer
    Private _fecha_operacion As Date
    Private _fel_nit_certificador As String
    Private _fel_nombre_certificador As String
    Private _fel_numero As String
    Private _fel_serie As String
    Private _fel_timestamp_anulacion As Date
    Private _fel_timestamp_certificador As Date
    Private _fel_timestamp_emision As Date
    Private _fel_uuid As String
    Private _fel_uuid_certificador As String
    Private _fiscal As Boolean
    Private _iva As Decimal
    Private _lista_precios As Integer
    Private _monto_dolares As Decimal
    Private _nit As String
    Private _nombre As String
    Private _pago_cheque As Decimal
    Private _pago_dolares As Decimal
    Private _pago_efectivo As Decimal
    Private _pago_tarjeta As Decimal
    Private _proveedor_tarjeta As String
    Private _retencion As Integer
    Private _retencion_isr As Integer
    Private _retenido As Decimal
    Private _serie As String
    Private _serie_id As Integer
    Private _solicitante As Integer
    Private _tasa_dolares As Decimal
    Private _telefono As String
    Private _usuario As String
    Private _vence As Integer
    Private _vendedor As Integer
    Private _vuelto_dolares As Decimal
    Private _vuelto_efectivo As Decimal

#End Region

    ' TIPO DE DOCUMENTO
    <Prop("tipo_documento", "int4")>
    Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(value As Integer)
            padmin("tipo_documento") = value
            ' fiscal is recomputed from the document type on every assignment, so order matters: a
            ' fiscal value set after tipo_documento wins, and one set before is overwritten.
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
    End Property

    Private _tipo_documento As Integer

    ' FECHA_CONTABLE
    <Prop("fecha_contable", "date")>
    Public Property fecha_contable As Date Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(value As Date)
            ' This date, not fecha_emision, is what MesAbierto.permitido checks before insert,
            ' guardar, update and delete, so it decides whether a closed month blocks the change.
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property

    Private _fecha_contable As Date

    ' FECHA_EMISION
    <Prop("fecha_emision", "date")>
    Public Property fecha_emision() As Date Implements IRepartibleEnProyectos.emision, IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            ' Serves as the document date for project distribution and bank matching.
            ' certificarEcofactura overwrites it, and fecha_contable with it, with the emission
            ' date the certifier returns.
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property

    Private _fecha_emision As Date

    ' NUMERO
    <Prop("numero", "varchar")>
    Public Property numero() As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property

    Private _numero As String

    ' ID
    <Prop("id", "int4", True, True, "documentos_id_seq")>
    Public Property id() As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IImportableXls.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            ' Integer.MinValue marks a sale that has no row yet, which is the constructor's
            ' default. insert and guardar read the generated value back from padmin right after
            ' inserting, and most queries in this class filter by it.
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _id As Integer

    ' LIBRO DE IVA
    <Prop("libro_iva", "int4")>
    Public Property libro_iva() As Integer
        Get
            Return _libro_iva
        End Get
        Set(ByVal value As Integer)
            ' The order below decides the rate: the document type's rate is applied first, then an
            ' export or the exempt book zeroes it. With tipo_documento set, es_exportacion false
            ' and value VentasExento, iva ends as 0. While tipo_documento is still 0, the first
            ' step is skipped and the current iva survives unless one of the zeroing cases
            ' applies; this happens in the constructor, which loads libro_iva before
            ' tipo_documento. Set tipo_documento and es_exportacion before libro_iva.
            padmin("libro_iva") = value

            _libro_iva = value

            If tipo_documento > 0 Then
                iva = TipoDocumento.iva(tipo_documento)
            End If

            If es_exportacion Then
                iva = 0
            End If

            If value = LibroIva.Tipos.VentasExento Then
                iva = 0
            End If
        End Set
    End Property

    Private _libro_iva As Integer

    ' ORIGEN
    <Prop("origen", "int4")>
    Public Property origen() As Integer
        Get
            Return _origen
        End Get
        Set(value As Integer)
            padmin("origen") = value
            _origen = value
        End Set
    End Property

    Private _origen As Integer

    ' IMPRESA
    <Prop("impresa")>
    Public Property impresa() As Boolean Implements IPoliza.impresa
        Get
            Return _impresa
        End Get
        Set(value As Boolean)
            padmin("impresa") = value
            _impresa = value
        End Set
    End Property

    Private _impresa As Boolean

    ' CLIENTE
    <Prop("cliente", "int4")>
    Public Property idReferenciaContacto() As Integer Implements IImportableXls.idReferenciaContacto
        Get
            Return _cliente
        End Get
        Set(value As Integer)
            padmin("idReferenciaContacto") = value
            _cliente = value
        End Set
    End Property

    Private _cliente As Integer

    ' MONTO
    <Prop("monto")>
    Public Property monto() As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            ' Amount in the primary currency. insert, guardar and update re-derive whichever of
            ' monto and monto_dolares is not authoritative under es_dolarizada, and total_abonado
            ' and por_asignar_a_proyectos read this field directly.
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    Private _monto As Decimal

    ' RUBRO DEL PROYECTO
    <Prop("rubro_proyecto", "int4")>
    Public Property rubro() As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property

    Private _rubro_proyecto As Integer

#Region "Titulo"
    Public ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return "la venta"
        End Get
    End Property

    ''' <summary>
    ''' Default property, so a sale can be indexed with a Boolean. v(True) prefixes the new-sale
    ''' marker, and v(False) gives the plain title that titulo_detalle and the logs use.
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva venta >: " & numero
            Else
                Return "Venta No." & numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    Public Function get_numero_completo(Optional ByVal interno As Boolean = False) As String
        Return numero_completo(interno)
    End Function

    Public Function get_certificada(ByVal es_electronica As Boolean) As Boolean
        Return certificada(es_electronica)
    End Function

    ''' <summary>
    ''' Series and number, e.g. "A-000123".
    ''' </summary>
    Public Function get_serie_numero() As String
        Return serie & "-" & numero
    End Function

#End Region

#Region "Propiedades"
    ReadOnly Property tipo() As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Venta"
        End Get
    End Property

    ''' <summary>
    ''' Builds one of three formats. FYDUCA documents give serie, a space and numero. Other types
    ''' start with the type's abbreviation; with interno or no fel_serie they add the internal
    ''' series and number run together, otherwise the certifier's series and number joined by a
    ''' hyphen. For abbreviation FAC, serie A, numero 000123, fel_serie X and fel_numero 55, the
    ''' result is "FAC X-55", or "FAC A000123" with interno True.
    ''' </summary>
    Function numero_completo(Optional ByVal interno As Boolean = False) As String
            Dim numero_ As String

            If tipo_documento = TiposDocumento.FYDUCA Then
                numero_ = serie & " " & numero
            Else
                Dim td As New TipoDocumento(tipo_documento)
                If interno OrElse String.IsNullOrEmpty(fel_serie) Then
                    numero_ = td.abreviatura & " " & serie & numero
                Else
                    numero_ = td.abreviatura & " " & fel_serie & "-" & fel_numero
                End If
            End If

            Return numero_
    End Function

    Public ReadOnly Property numero_interno As String
        Get
            Return numero
        End Get
    End Property

    Public ReadOnly Property numero_completo_interno As String
        Get
            Return numero_completo(True)
        End Get
    End Property

    Public ReadOnly Property nombre_comercial() As String
        Get
            ' Inside this getter the local serie hides the serie property. The series' own nombre
            ' is used when it is non-empty; otherwise the company name from the session is used.
            Dim serie As New SerieVenta(serie_id)

            If Nz_string(serie.nombre) <> "" Then
                Return Nz_string(serie.nombre)
            Else
                Return Sesion.empresa.nombre
            End If
        End Get
    End Property

    Public ReadOnly Property codigo_proyecto() As String
        Get
            ' Aggregates the sale's project lines into one row: each code gets a leading space,
            ' and the list is joined with ", ", so codes A1 and B2 give " A1,  B2". A sale without
            ' project lines returns no row, which Nz_string normalises. descripcion_proyectos
            ' below does the same with descriptions.
            Return Nz_string(scalar(String.Format(
         "SELECT array_to_string(array_agg(COALESCE(' ' || proyectos.codigo, '')), ', ') AS proyectos_codigos " &
         "FROM lineas_ventas_proyectos l " &
         "JOIN proyectos ON l.proyecto = proyectos.id " &
         "WHERE l.venta = {0} GROUP BY l.venta", id)))
        End Get
    End Property

    Public ReadOnly Property descripcion_proyectos() As String
        Get
            Return Nz_string(scalar(String.Format(
         "SELECT array_to_string(array_agg(COALESCE(' ' || proyectos.descripcion, '')), ', ') AS proyectos_asociados " &
         "FROM lineas_ventas_proyectos l " &
         "JOIN proyectos ON l.proyecto = proyectos.id " &
         "WHERE l.venta = {0} GROUP BY l.venta", id)))
        End Get
    End Property

    ' TOTAL A PAGAR
    Public ReadOnly Property total_a_pagar() As Decimal
        Get
            ' What remains to collect at the till after the advance receipts already tied to this
            ' sale; both terms are in the sale's own currency.
            Return total - total_anticipos()
        End Get
    End Property

    ' TOTAL
    Public ReadOnly Property total() As Decimal Implements IAsociableConTransaccion.total
        Get
            ' Net of line discounts and returns. Each term is a separate query, so one read of
            ' total costs three round trips. por_asociar, total_iva and the other properties built
            ' on total repeat those queries.
            Return subtotal() - total_descuento() - total_devoluciones()
        End Get
    End Property

    'TOTAL QUETZALES
    Public ReadOnly Property total_quetzales() As Decimal
        Get
            ' Always the primary-currency figure, whatever es_dolarizada says; generar_lineas
            ' books this value.
            Return subtotal_quetzales() - total_descuento_quetzales() - total_devoluciones_quetzales()
        End Get
    End Property

    'TOTAL DOLARES
    Public ReadOnly Property total_dolares() As Decimal
        Get
            Return subtotal_dolares() - total_descuento_dolares() - total_devoluciones_dolares()
        End Get
    End Property

    Public ReadOnly Property total_impresion() As Decimal
        Get
            ' Sums the printing lines, not the sales lines. When this is non-zero,
            ' datos_impresion_detalle and template_fel print lineas_ventas_impresion instead of
            ' the raw detail; when the printing lines net to zero, the sale's own lines are
            ' printed.
            If es_dolarizada Then
                Return Nz_decimal(scalar(String.Format(
            "SELECT SUM((monto_dolares * cantidad) - descuento_dolares) " &
            "FROM lineas_ventas_impresion " &
            "WHERE venta = {0}", fix(id, True, False))))
            Else
                Return Nz_decimal(scalar(String.Format(
            "SELECT SUM((monto * cantidad) - descuento) " &
            "FROM lineas_ventas_impresion " &
            "WHERE venta = {0}", fix(id, True, False))))
            End If
        End Get
    End Property

    Private ReadOnly Property total_asociacion() As Decimal
        Get
            Return total - total_notas
        End Get
    End Property

    ReadOnly Property total_notas() As Decimal
        Get
            ' Credit-note lines are summed without regard to currency. For a dollar sale the sum
            ' is converted with deDolares at the sale's rate, so the result is always in the
            ' primary currency.
            Dim total As Decimal = Nz_decimal(scalar(String.Format(
            "SELECT   COALESCE(SUM(lineas_notas_ventas.monto), 0) AS total " &
            "FROM" & vbTab & "  lineas_notas_ventas " &
            "WHERE    venta = {0}", fix(id, True, False))))

            If es_dolarizada Then
                Return Moneda.deDolares(total, tasa_dolares, 2)
            End If

            Return total
        End Get
    End Property

    ''' <summary>
    ''' For bank matching, total_abonado counts as the amount already matched; por_asociar below is
    ''' the rest of total.
    ''' </summary>
    ReadOnly Property asociado() As Decimal Implements IAsociableConTransaccion.asociado
        Get
            Return total_abonado()
        End Get
    End Property

    ReadOnly Property por_asociar() As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            ' Both terms follow es_dolarizada, so the balance is in the sale's own currency.
            Return total - asociado
        End Get
    End Property

    Private ReadOnly Property titulo_asociacion() As String Implements IAsociableConTransaccion.titulo
        Get
            ' Title shown when matching bank transactions: the full number from numero_completo
            ' plus the customer name.
            Return String.Format("Venta No.{0} - {1}", numero_completo(), nombre)
        End Get
    End Property

    ReadOnly Property numero_y_fecha() As String
        Get
            ' Full number followed by the emission date as dd/MM/yyyy.
            Return numero_completo() & " " & fecha_emision.ToString("dd/MM/yyyy")
        End Get
    End Property

#End Region

#Region "Poliza"
    'Poliza
    Public ReadOnly Property total_debe() As Decimal Implements IPoliza.total_debe
        Get
            ' The sale's accounting entry lines are the lineas_partidas_ventas rows whose padre is
            ' this id. SUM over no rows gives NULL, which Nz_decimal normalises; total_haber and
            ' cantidad_lineas read the same rows.
            Return Nz_decimal(scalar("SELECT SUM(debe) FROM lineas_partidas_ventas WHERE padre=" & CStr(id)))
        End Get
    End Property
    Public ReadOnly Property total_haber() As Decimal Implements IPoliza.total_haber
        Get
            Return Nz_decimal(scalar("SELECT SUM(haber) FROM lineas_partidas_ventas WHERE padre=" & CStr(id)))
        End Get
    End Property
    Public ReadOnly Property saldo() As Decimal Implements IPoliza.saldo
        Get
            Return total_debe() - total_haber()
        End Get
    End Property
    Public ReadOnly Property cantidad_lineas() As Integer Implements IPoliza.cantidad_lineas
        Get
            Return Nz_integer(scalar("SELECT COUNT(id) FROM lineas_partidas_ventas WHERE padre=" & CStr(id)))
        End Get
    End Property
    ''' <summary>
    ''' Amount that would have to be added to the debit side to balance the entry. It is zero when
    ''' the entry balances or already has more debit, and otherwise haber minus debe: with debe 100
    ''' and haber 130 it returns 30.
    ''' </summary>
    Public ReadOnly Property diferencia_debe() As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim d, h As Decimal

            d = total_debe()
            h = total_haber()

            If d = h Then
                Return 0
            ElseIf d > h Then
                Return 0
            Else
                Return h - d
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirror of diferencia_debe: with debe 130 and haber 100 it returns 30, otherwise 0.
    ''' </summary>
    Public ReadOnly Property diferencia_haber() As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim d, h As Decimal

            d = total_debe()
            h = total_haber()

            If d = h Then
                Return 0
            ElseIf h > d Then
                Return 0
            Else
                Return d - h
            End If
        End Get
    End Property

    ' Titulo: String
    Public ReadOnly Property titulo_detalle() As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property

    Public ReadOnly Property lleva_iva() As Boolean
        Get
            ' Builds a TipoDocumento on each read. total_iva, its two currency variants and
            ' generar_contra_partida all consult it.
            Return New TipoDocumento(tipo_documento).lleva_iva
        End Get
    End Property

    Public ReadOnly Property total_iva() As Decimal
        Get
            If Not lleva_iva Then
                Return 0
            Else
                If libro_iva = LibroIva.Tipos.VentasExento Then
                    Return 0
                Else
                    ' VAT is extracted from a total that already includes it and rounded to cents
                    ' with banker's rounding: a total of 112 at iva 0.12 gives 0.12 × 112 / 1.12 =
                    ' 12.00. Documents whose type carries no VAT, and sales in the exempt book,
                    ' give 0.
                    Return Math.Round(iva * (total / (1 + iva)), 2, MidpointRounding.ToEven)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property total_iva_quetzales() As Decimal
        Get
            If Not lleva_iva Then
                Return 0
            Else
                If libro_iva = LibroIva.Tipos.VentasExento Then
                    Return 0
                Else
                    Return Math.Round(iva * (total_quetzales / (1 + iva)), 2, MidpointRounding.ToEven)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property total_iva_dolares() As Decimal
        Get
            If Not lleva_iva Then
                Return 0
            Else
                If libro_iva = LibroIva.Tipos.VentasExento Then
                    Return 0
                Else
                    Return Math.Round(iva * (total_dolares / (1 + iva)), 2, MidpointRounding.ToEven)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ref_cliente() As Contacto
        Get
            ' Only Integer.MinValue counts as no customer here; an id of 0 still produces a
            ' Contacto, whereas tiene_cliente requires a positive id.
            If idReferenciaContacto = Integer.MinValue Then
                Return Nothing
            End If

            Return New Contacto(idReferenciaContacto)
        End Get
    End Property

    Public ReadOnly Property ref_vendedor() As Vendedor
        Get
            Return New Vendedor(vendedor)
        End Get
    End Property

    Public ReadOnly Property total_pagos() As Decimal
        Get
            ' Everything is added in the primary currency. The dollar payment is converted at
            ' tasa_dolares to two decimals, so pago_efectivo, pago_tarjeta and pago_cheque must
            ' already be in the primary currency, even for a dollar sale.
            Return pago_efectivo + pago_tarjeta + pago_cheque + Moneda.deDolares(pago_dolares, tasa_dolares, 2)
        End Get
    End Property

    Public ReadOnly Property diferencia_pago() As Boolean
        Get
            ' True means the payments do not match what is due, in either direction. For a dollar
            ' sale the amount due is converted first, because total_pagos is always in the primary
            ' currency.
            If es_dolarizada Then
                Return validarPago(total_pagos, Moneda.deDolares(total_a_pagar, tasa_dolares, 2))
            End If
            Return validarPago(total_pagos, total_a_pagar)
        End Get
    End Property

    Public ReadOnly Property ref_retencion() As Retencion
        Get
            ' Never returns Nothing. Without a retention it builds a Retencion with the
            ' Integer.MinValue sentinel, so callers should test tiene_retencion rather than the
            ' reference; ref_retencion_isr works the same way.
            If Not tiene_retencion Then
                Return New Retencion(Integer.MinValue)
            Else
                Return New Retencion(retencion)
            End If
        End Get
    End Property

    Public ReadOnly Property tiene_retencion() As Boolean
        Get
            Return retencion > Integer.MinValue
        End Get
    End Property

    Public ReadOnly Property ref_retencion_isr() As Retencion
        Get
            If Not tiene_retencion_isr Then
                Return New Retencion(Integer.MinValue)
            Else
                Return New Retencion(retencion_isr)
            End If
        End Get
    End Property

    Public ReadOnly Property tiene_retencion_isr() As Boolean
        Get
            Return retencion_isr > Integer.MinValue
        End Get
    End Property

    Public ReadOnly Property tiene_transacciones() As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            Return tiene_transacciones_asociadas(id)
        End Get
    End Property

    Public ReadOnly Property transacciones_asociadas() As DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            ' mensaje_transacciones_asociadas reads these rows by position: column 0 as the
            ' internal number and column 1 as a date text.
            Return tabla(String.Format(My.Resources.qry_transacciones_asociadas_venta, fix(id, True, False)), "tabla")
        End Get
    End Property

    Public ReadOnly Property mensaje_transacciones_asociadas() As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            ' Builds one line per associated bank transaction, "number (dd/MM/yyyy)" followed by
            ' CRLF; delete puts this text in its error message. Date.Parse uses the current
            ' culture, so column 1 must be in a format that culture can read.
            Dim Str As String = String.Empty, fila As DataRow
            For Each fila In transacciones_asociadas.Rows
                Dim interno As String = Nz_string(fila.Item(0))
                Dim fecha As Date = Date.Parse(CStr(fila.Item(1)))
                Str += interno & " (" & fecha.ToString("dd/MM/yyyy") & ")" & vbCrLf
            Next

            Return Str
        End Get
    End Property

    ''' <summary>
    ''' The tipos_documento id under which asociar_con_transaccion knows this document (Nothing
    ''' where the kind has none and it is found by its name, IAsociableConTransaccion.tipodoc_nombre).
    ''' </summary>
    Private ReadOnly Property tipodoc_asociable As Integer? Implements IAsociableConTransaccion.tipodoc
        Get
            Return tipo_documento
        End Get
    End Property

    Public ReadOnly Property tiene_cliente As Boolean
        Get
            ' Requires a positive contact id, unlike ref_cliente, which only rejects
            ' Integer.MinValue.
            Return idReferenciaContacto > 0
        End Get
    End Property

    Public ReadOnly Property es_electronica As Boolean
        Get
            ' Loads the series on every read. delete and update already hold a series object and
            ' pass its es_electronica to certificada instead.
            Return ref_serie.es_electronica
        End Get
    End Property

    Public ReadOnly Property ref_serie As SerieVenta
        Get
            Return New SerieVenta(serie_id)
        End Get
    End Property

    Public Function certificada(es_electronica As Boolean) As Boolean
            ' Both conditions are needed: the sale must be on an electronic series and fel_uuid
            ' must be filled. A non-empty uuid on a non-electronic series still counts as not
            ' certified.
            If Not es_electronica Then Return False Else Return Not String.IsNullOrEmpty(fel_uuid)
    End Function

#End Region

#Region "Proyectos"
    Private Property monto_proyecto As Decimal
        Get
            If es_dolarizada Then
                Return monto_dolares
            Else
                Return monto
            End If
        End Get
        Set(value As Decimal)
            If es_dolarizada Then
                monto_dolares = value
            Else
                monto = value
            End If
        End Set
    End Property

    Private ReadOnly Property titulo_repartir_entre_proyectos() As String Implements IRepartibleEnProyectos.titulo
        Get
            ' Title of the project-distribution screen, built from numero_completo.
            Return "Proyectos Venta " & numero_completo()
        End Get
    End Property

    Public ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            ' Sums the project lines as stored, with no currency conversion. They are therefore
            ' taken to be in the sale's own currency, which por_asignar_a_proyectos assumes when
            ' it subtracts them from monto or monto_dolares.
            Return Nz_decimal(scalar(String.Format("SELECT SUM(monto) FROM lineas_ventas_proyectos WHERE venta = {0}", id)))
        End Get
    End Property

    Public ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            If es_dolarizada Then
                ' For a dollar sale, monto_dolares 1000 with 600 already assigned leaves 400. The
                ' primary-currency branch uses monto the same way.
                Return monto_dolares - total_asignado_a_proyectos
            Else
                Return monto - total_asignado_a_proyectos
            End If
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return Nz_integer(scalar("SELECT COUNT(id) FROM lineas_ventas_proyectos WHERE venta =" & CStr(id)))
        End Get
    End Property

    Public ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            ' Sales have no rubro choice in the project distribution: the default rubro is 0 and
            ' mostrar_rubros is False.
            Return 0
        End Get
    End Property

    Public ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return es_dolarizada
        End Get
    End Property

    Public ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Constantes"
    Shared Function FPrecioUnitario(ByVal es_dolares As Boolean) As String
        If es_dolares Then
            ' Builds the unit-price display format with the currency symbol and the configured
            ' number of decimals for sale unit prices. es_dolares only picks the symbol.
            Return Constantes.FMonedaDecimales("$", Sesion.parametros.decimales_precio_unitario_ventas)
        End If

        Return Constantes.FMonedaDecimales("Q", Sesion.parametros.decimales_precio_unitario_ventas)
    End Function

#End Region

#Region "Implements: IOperable, IBusinessObject"

    ''' <summary>
    ''' Deletes the row with none of delete's checks: no permission, closed-month, certification,
    ''' printing, receipt, note, retention or bank-transaction test.
    ''' </summary>
    Public Sub deleteIgnorandoMes()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ' DELETE
    Overloads Sub delete() Implements IOperable.delete, IBusinessObject.delete
        ' The guards run in this order, and the first one that fails stops the deletion. Most of
        ' them show a message and return normally without deleting. A closed month raises
        ' MesCerradoException, and associated bank transactions raise an Exception that lists
        ' them.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.EliminarVentas) Then
            MessageBox.Show("No tiene permiso para eliminar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException()
        End If

        ' Loads the series to learn whether it is electronic. A certified electronic invoice is
        ' never deleted here; the annulment path in update handles it instead.
        If certificada(ref_serie.es_electronica) Then
            MessageBox.Show("No se puede eliminar la venta porque es una factura electrónica.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If impresa Then
            MessageBox.Show("No se puede eliminar la venta porque ya fue impresa.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If tiene_lineas_recibo(id) Then
            MessageBox.Show("No se puede eliminar la venta porque tiene recibos asociados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If tiene_notas(id) Then
            MessageBox.Show("No se puede eliminar la venta porque tiene notas de crédito asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If tiene_retencion Then
            MessageBox.Show("No se puede eliminar la venta porque tiene retenciones de iva asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If tiene_retencion_isr Then
            MessageBox.Show("No se puede eliminar la venta porque tiene retenciones de ISR asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Here the message is the exception text, built from singular and numero plus one line per
        ' transaction from mensaje_transacciones_asociadas.
        If tiene_transacciones Then
            Throw New Exception(String.Format("No se puede eliminar {0} " & _
                                            "porque tiene las siguientes transacciones bancarias asociadas: " & vbCrLf & _
                                             mensaje_transacciones_asociadas, singular & " " & numero))
        End If

        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

#End Region

    ' INSERT
    Overloads Sub insert(Optional ByVal ignorarMes As Boolean = False)
        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException()
        End If

        ' With requerir_proyecto_en_ventas set, the sale needs project lines. lineas reads the
        ' saved lineas_ventas_proyectos rows for the current id, so a sale without an id yet, whose
        ' project lines can only be saved after it, is held to it on update.
        If Sesion.parametros.requerir_proyecto_en_ventas And id > 0 And lineas.Rows.Count = 0 Then
            Throw New Exception("Debe asignar la venta a algún proyecto, en el menú Editar -> Detalle Proyectos")
        End If

        Try
            c.Open()
            ' Inserts on the object's own connection, then copies the generated key from padmin
            ' into id so that later queries target the new row.
            padmin.insert(c, True)
            id = CInt(Me.padmin("id"))

            ' Only one of the two amounts is authoritative: a dollar sale derives monto from
            ' monto_dolares at tasa_dolares, and any other sale derives monto_dolares from monto.
            ' This runs after padmin.insert, so the derived amount reaches the row only when a
            ' later update saves it.
            If Me.es_dolarizada Then
                monto = Moneda.deDolares(monto_dolares, tasa_dolares, 2)
            Else
                monto_dolares = Moneda.aDolares(Me.monto, tasa_dolares, 2)
            End If

        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same checks and currency derivation as insert, but on the caller's connection, which is
    ''' neither opened nor closed here. crear_siguiente and generarParaContrato call it inside their
    ''' own transaction, so the header and its lines commit or roll back together.
    ''' </summary>
    Overloads Sub guardar(ByVal cn As NpgsqlConnection, Optional ByVal ignorarMes As Boolean = False) Implements IImportableXls.guardar
        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException()
        End If

        If Sesion.parametros.requerir_proyecto_en_ventas And id > 0 And lineas.Rows.Count = 0 Then
            Throw New Exception("Debe asignar la venta a algún proyecto, en el menú Editar -> Detalle Proyectos")
        End If

        padmin.insert(cn, False)
        id = CInt(Me.padmin("id"))

        If Me.es_dolarizada Then
            monto = Moneda.deDolares(monto_dolares, tasa_dolares, 2)
        Else
            monto_dolares = Moneda.aDolares(Me.monto, tasa_dolares, 2)
        End If
    End Sub

    ' UPDATE
    Overloads Sub update(ByVal c As NpgsqlConnection)
        ' Saves on the caller's connection with none of update(ignorarMes)'s checks, then
        ' re-derives the secondary amount in memory as insert does.
        padmin.update(c)

        id = CInt(Me.padmin("id"))

        If Me.es_dolarizada Then
            monto = Moneda.deDolares(monto_dolares, tasa_dolares, 2)
        Else
            monto_dolares = Moneda.aDolares(Me.monto, tasa_dolares, 2)
        End If
    End Sub

    Private Function campoProhibidoModificado() As Boolean
        ' The restriction applies only after certification; before that every field may change.
        If Not certificada(ref_serie.es_electronica) Then
            Return False

        End If
        ' Fields carried by the certified document. A change to any of them after certification is
        ' refused unless update is called with ignorarMes True.
        Dim campos_fel As String() = {
            "tipo_documento",
            "serie",
            "numero",
            "nit",
            "nombre",
            "direccion",
            "fecha_emision",
            "es_exportacion"
        }

        For Each c As String In New List(Of String)(campos_fel)
            If padmin.modificado(c) = True Then
                Return True
            End If
        Next

        ' Turning a certified, annulled sale back to active also counts as a forbidden change;
        ' inicial holds the loaded value and padmin the current one.
        If CBool(padmin.inicial("anulado")) And Not CBool(padmin("anulado")) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes a row to logs.ventas stamped with the server time and the database user. The VALUES
    ''' lists are positional, so they depend on that table's column order. An empty adicionales uses
    ''' the shorter list, which leaves the last column to its default.
    ''' </summary>
    Public Shared Sub log(descripcion As String, datos As String, Optional adicionales As String = "")
        If Not String.IsNullOrEmpty(adicionales) Then
            Query.non_query(String.Format("INSERT INTO logs.ventas VALUES(DEFAULT, NOW(), current_user, {0}, {1}, {2})", fix(descripcion, True, False), fix(datos, True, False), fix(adicionales, True, False)))
        Else
            Query.non_query(String.Format("INSERT INTO logs.ventas VALUES(DEFAULT, NOW(), current_user, {0}, {1})", fix(descripcion, True, False), fix(datos, True, False)))
        End If
    End Sub

    ''' <summary>
    ''' Save used by the project distribution: writes pending changes on a new connection, with no
    ''' month, certification or series checks and no currency re-derivation.
    ''' </summary>
    Overloads Sub update() Implements IRepartibleEnProyectos.update
        Using c As New NpgsqlConnection(ConString)
            c.Open()
            padmin.update(c)
            c.Close()
        End Using
    End Sub

    Overloads Sub update(Optional ByVal ignorarMes As Boolean = False)
        ' Nothing is checked or written when no property has changed since loading or the last
        ' reset.
        If Not padmin.dirty Then Return

        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException()
        End If

        ' Unlike insert and guardar, this test does not depend on id, and it runs even with
        ' ignorarMes True.
        If Sesion.parametros.requerir_proyecto_en_ventas And lineas.Rows.Count = 0 Then
            Throw New Exception("Debe asignar la venta a algún proyecto, en el menú Editar -> Detalle Proyectos")
        End If

        ' ignorarMes also lifts this check and the inactive-series check below. That is what lets
        ' certificarDigifact, certificarEcofactura, certificarCari and enviarCorreo save through
        ' update(True) after the sale has become certified.
        If Not ignorarMes And campoProhibidoModificado() Then
            Throw New Exception("No se puede modificar la venta porque es una factura electrónica y ya fue certificada. Los campos que no pueden cambiar son: tipo, serie, número, nit, nombre, dirección y monto.")
        End If

        Dim serie As SerieVenta = ref_serie
        If Not ignorarMes And serie.inactiva Then
            Throw New Exception("No se puede modificar la venta porque la serie está inactiva.")
        End If

        ' Consideramos anulación si cambió el campo anulado
        ' por true y la venta estaba vigente
        Dim anulacion As Boolean = (Not CBool(padmin.inicial("anulado")) And CBool(padmin("anulado")))

        ' Annulment is refused while credit notes refer to the sale; this check runs even with
        ' ignorarMes.
        If anulacion And tiene_notas(id) Then
            Throw New Exception("No se puede anular una venta con notas de crédito asociadas.")
        End If

        ' For a certified sale, the remote annulment is requested before the row is written. If
        ' anularFel throws, the exception is rewrapped and padmin.update never runs, so the
        ' database keeps the sale active. This branch does not re-read id or re-derive the
        ' secondary amount.
        If Me.certificada(serie.es_electronica) Then ' Es FEL

            Try
                If anulacion Then
                    Call anularFel()
                End If

                c.Open()
                padmin.update(c)

            Catch exfel As VentaFelException
                ' A VentaFelException from the annulment surfaces with this prefix; other
                ' exceptions pass through unchanged, and the connection is still closed.
                Throw New VentaFelException("No se pudo anular la factura: " & vbCrLf & exfel.Message)

            Finally
                c.Close()
            End Try

        Else ' No es FEL
            Try
                c.Open()
                padmin.update(c)

                Me.id = CInt(Me.padmin("id"))

                If Me.es_dolarizada Then
                    Me.monto = Moneda.deDolares(monto_dolares, tasa_dolares, 2)
                Else
                    Me.monto_dolares = Moneda.aDolares(Me.monto, tasa_dolares, 2)
                End If
            Finally
                c.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order and the first match wins. An empty identifier gives a blank Nit, "CF"
    ''' after cleaning gives Nit.CF(), and an export gives a foreign Nit without any remote call.
    ''' Only with a certifier configured is the identifier classified and, unless it is foreign,
    ''' sent to that certifier's lookup; the Cari setting uses validarNitFacturasGT. With no
    ''' certifier, or one not listed, the identifier is accepted as typed through New Nit(nit).
    ''' </summary>
    Public Shared Function validarNit(nit As String, es_exportacion As Boolean) As Nit
        If String.IsNullOrEmpty(nit) Then
            Return New Nit
        End If

        If DORSANIA.Nit.limpio(nit) = "CF" Then
            Return DORSANIA.Nit.CF()
        End If

        If es_exportacion Then
            Return DORSANIA.Nit.Extranjero(nit)
        End If

        If Sesion.certificadorConfigurado Then
            Dim tipo_nit_fel As DORSANIA.Nit.tipoIdFel = DORSANIA.Nit.identificar(nit)
            If tipo_nit_fel = DORSANIA.Nit.tipoIdFel.EXTRANJERO Then
                Return DORSANIA.Nit.Extranjero(nit)
            End If

            Select Case Sesion.parametros.certificador
                Case Fel.Certificadores.Digifact
                    Return validarNitDigifact(nit, tipo_nit_fel)
                Case Fel.Certificadores.Cari
                    Return validarNitFacturasGT(nit, tipo_nit_fel)
                Case Fel.Certificadores.Ecofactura
                    Return validarNitEcofactura(nit, tipo_nit_fel)
            End Select
        End If

        Return New Nit(nit)
    End Function

    ''' <summary>
    ''' Only NIT and CUI identifiers are looked up; any other type returns the Nit with just its
    ''' number and type. Lookup failures surface as VentaFelException.
    ''' </summary>
    Private Shared Function validarNitDigifact(id As String, tipoId As Nit.tipoIdFel) As Nit
        Dim par As ParametroGeneral = Sesion.parametros
        Dim nit As New Nit
        nit.nit = id
        nit.tipo = tipoId

        Dim urlReceptor As String

        urlReceptor = par.fel_url
        Select Case nit.tipo
            Case DORSANIA.Nit.tipoIdFel.NIT
                urlReceptor &= "/SHAREDINFO?NIT={0}&DATA1=SHARED_GETINFONITcom&DATA2=NIT|{1}&USERNAME={2}"
            Case DORSANIA.Nit.tipoIdFel.CUI
                urlReceptor &= "/SHAREDINFO?NIT={0}&DATA1=SHARED_GETINFOCUI&DATA2=CUI|{1}&USERNAME={2}"
            Case Else
                Return nit
        End Select
        Dim token As String = par.fel_app_token
        ' The issuer NIT loses its hyphens and is left-padded with zeros to 12 characters for the
        ' NIT slot, so "1234567-8" becomes "000012345678". The USERNAME slot gets the unpadded
        ' digits, and the receiver's identifier also loses its hyphens.
        Dim nitEmisor As String = Sesion.empresa.nit.Replace("-", "").PadLeft(12, "0"c)
        Dim usuarioEmisor As String = Sesion.empresa.nit.Replace("-", "")

        Dim url As String = String.Format(urlReceptor, nitEmisor, id.Replace("-", ""), usuarioEmisor)

        Try
            Dim client As New RestSharp.RestClient(url)

            Dim headers As New Dictionary(Of String, String) From {
                {"Authorization", token}
            }
            client.AddDefaultHeaders(headers)

            Dim request As New RestSharp.RestRequest(url, RestSharp.Method.GET)

            Dim response As RestSharp.IRestResponse = client.Execute(request)

            ' A transport failure, where no response arrived, is reported first; HTTP error
            ' statuses are handled below.
            If response.ResponseStatus = RestSharp.ResponseStatus.Error Then
                Throw New VentaFelException("Error al validar NIT/CUI: " & vbCrLf & response.ErrorMessage)
            End If

            If response.StatusCode <> Net.HttpStatusCode.OK Then
                ' A 406 status is read as an identifier that is not registered, with the wording
                ' chosen by identifier type. Any other non-200 status reports the code and the
                ' body.
                If response.StatusCode = Net.HttpStatusCode.NotAcceptable Then
                    Dim msg_no_acceptable As String
                    msg_no_acceptable = "Error al validar NIT/CUI del receptor"
                    If nit.tipo = DORSANIA.Nit.tipoIdFel.CUI Then
                        msg_no_acceptable = String.Format("El CUI {0} no está registrado en SAT.", nit.nit)
                    End If
                    If nit.tipo = DORSANIA.Nit.tipoIdFel.NIT Then
                        msg_no_acceptable = String.Format("El NIT {0} no está registrado en SAT.", nit.nit)
                    End If

                    Throw New VentaFelException(msg_no_acceptable)
                End If

                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.StatusCode.ToString() & vbCrLf & response.Content)
            End If

            ' The body is deserialised before IsSuccessful is checked; a malformed body throws
            ' SerializationException, which the handler at the end logs.
            Dim respuestaFEL As FELRespuestaDigifact = RestSharp.SimpleJson.DeserializeObject(response.Content, New FELRespuestaDigifact().GetType())

            If Not response.IsSuccessful Then
                Throw New VentaFelException("Error del certificador: " & vbCrLf & respuestaFEL.REQUEST_DATA(0).Mensaje)
            End If

            nit.nit = id
            ' The name comes from the first RESPONSE entry; an empty name is treated like an
            ' identifier that is not registered.
            nit.nombre = respuestaFEL.RESPONSE(0).NOMBRE
            If String.IsNullOrEmpty(nit.nombre) Then

                Dim msg_empty_name As String
                msg_empty_name = "Error al validar NIT/CUI del receptor"
                If nit.tipo = DORSANIA.Nit.tipoIdFel.CUI Then
                    msg_empty_name = String.Format("El CUI {0} no está registrado en SAT.", nit.nit)
                End If
                If nit.tipo = DORSANIA.Nit.tipoIdFel.NIT Then
                    msg_empty_name = String.Format("El NIT {0} no está registrado en SAT.", nit.nit)
                End If

                Throw New VentaFelException(msg_empty_name)
            End If

            Return nit

        Catch ex As Runtime.Serialization.SerializationException
            Call log("Error en la respuesta del certificador", ex.Message)
            Throw New VentaFelException("Error en la respuesta del certificador: " & vbCrLf & ex.Message)
        End Try
    End Function

    Private Shared Function validarNitEcofactura(id As String, tipoId As Nit.tipoIdFel) As Nit

        Dim rec As New EcofacturaReceptor.ReceptorInfoSoapPortClient()

        Dim qr As String = id
        ' CUI queries carry a "DPI" prefix, so "1234" is sent as "DPI1234"; NIT queries are sent
        ' as typed.
        If tipoId = DORSANIA.Nit.tipoIdFel.CUI Then
            qr = "DPI" & id
        End If


        Dim req As New EcofacturaReceptor.ExecuteRequest(Sesion.parametros.fel_cliente, Sesion.parametros.fel_usuario, Sesion.parametros.fel_clave, qr)
        Dim resp As EcofacturaReceptor.ExecuteResponse
        Try
            ' Only an unreachable endpoint is translated into a VentaFelException; other SOAP
            ' faults propagate as they are.
            resp = rec.Execute(req)
        Catch e As System.ServiceModel.EndpointNotFoundException
            Throw New VentaFelException(String.Format("Error al verificar NIT/CUI {0}" & vbCrLf & e.Message, id))
        End Try

        If String.IsNullOrEmpty(resp.Informacion) Then
            Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
        End If

        Dim dx As New XmlDocument
        dx.LoadXml(resp.Informacion)

        ' ChildNodes(1) is the root element when the reply starts with an XML declaration. A root
        ' named Errores means the lookup failed, and the whole reply text becomes the message.
        If dx.ChildNodes(1).Name = "Errores" Then
            Throw New VentaFelException("Error" & vbCrLf & resp.Informacion)
        End If

        Dim nit As New Nit

        ' Scans the children of every top-level node. A FALLECIDO flag of "SI" rejects the
        ' identifier, ID or NIT supplies the number, and NOMBRE supplies the name; later matches
        ' overwrite earlier ones. If no number element is present, nit.nit stays unset.
        For Each node As XmlNode In dx.ChildNodes
            If node.HasChildNodes Then
                For Each nodoHijo As XmlNode In node.ChildNodes
                    If nodoHijo.Name = "FALLECIDO" AndAlso nodoHijo.InnerText = "SI" Then
                        Throw New VentaFelException("El DPI aparece como fallecido, por lo que no puede utilizarse.")
                    End If

                    If nodoHijo.Name = "ID" Or nodoHijo.Name = "NIT" Then
                        nit.nit = nodoHijo.InnerText
                    End If

                    If nodoHijo.Name = "NOMBRE" Then
                        nit.nombre = nodoHijo.InnerText
                    End If
                Next

            End If
        Next

        ' tipo is copied only for NIT and CUI; other types keep the Nit's default type.
        If tipoId = DORSANIA.Nit.tipoIdFel.NIT Then
            nit.tipo = DORSANIA.Nit.tipoIdFel.NIT
        End If

        If tipoId = DORSANIA.Nit.tipoIdFel.CUI Then
            nit.tipo = DORSANIA.Nit.tipoIdFel.CUI
        End If

        Return nit
    End Function

    Private Shared Function validarNitFacturasGT(id As String, tipoId As Nit.tipoIdFel) As Nit
        ' Only NIT identifiers are looked up; anything else returns unverified with the given
        ' type.
        If tipoId <> DORSANIA.Nit.tipoIdFel.NIT Then
            Return New Nit(id) With {.tipo = tipoId}
        End If

        Dim par As DORSANIA.ParametroGeneral = Sesion.parametros
        Dim url As String = par.fel_url
        ' Appends the getNit endpoint whether or not fel_url ends with a slash.
        If Not url.EndsWith("/") Then
            url += "/getNit"
        Else
            url += "getNit"
        End If

        Dim client As New RestSharp.RestClient(url)
        client.Encoding = Encoding.UTF8
        Dim header = New Dictionary(Of String, String) From {
            {"empresa", par.fel_usuario}
        }
        client.AddDefaultHeaders(header)
        Dim request As New RestSharp.RestRequest(url, RestSharp.Method.POST)
        Dim tipo As String = "NIT"
        If tipoId <> DORSANIA.Nit.tipoIdFel.NIT Then
            tipo = "CUI"
        End If

        ' The body is a JSON object with tipo and valor; the empresa header set above carries
        ' fel_usuario.
        request.AddJsonBody(New Dictionary(Of String, String) From {{"tipo", tipo}, {"valor", id}})

        Try
            Dim response As RestSharp.IRestResponse = client.Execute(request)

            If response.ResponseStatus = RestSharp.ResponseStatus.Error Then
                Throw New VentaFelException("Error del certificador al validar NIT/CUI: " & vbCrLf & response.ErrorMessage)
            End If

            ' A 401 status reports the raw body. Other failing statuses are reported after
            ' deserialisation.
            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                Throw New VentaFelException("Error del certificador al validar NIT/CUI " & vbCrLf & response.Content)
            End If

            Dim jss As New JsonSerializerSettings()
            jss.MissingMemberHandling = MissingMemberHandling.Ignore

            ' Unknown JSON members are ignored. The name is taken from the first element of the
            ' returned list, so an empty list fails at o(0).
            Dim o As List(Of IdValidadoFacturasGT) = JsonConvert.DeserializeObject(Of List(Of IdValidadoFacturasGT))(response.Content, jss)

            If Not response.IsSuccessful Then
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
            End If

            Return New Nit() With {.nit = id, .tipo = tipoId, .nombre = o(0).tax_name}
        Catch ex As Runtime.Serialization.SerializationException
            Throw New VentaFelException("Error en la respuesta del certificador: " & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the Fel document from this sale, the series' cambiaria, donacion and receipt-phrase
    ''' settings, and the receiver's identifier type. It then wraps the document in the
    ''' certifier-specific template and certifies it; each certifier method saves the sale itself on
    ''' success. With no certifier configured, it throws before anything is sent.
    ''' </summary>
    Public Sub certificarFEL(tipoID As Nit.tipoIdFel)

        Dim serie As SerieVenta = ref_serie

        Select Case Sesion.parametros.certificador
            Case Fel.Certificadores.Digifact
                Me.certificarDigifact(New DigifactVenta(New Fel(Me, serie.cambiaria, serie.donacion, serie.frase_recibo, tipoID, True)))
            Case Fel.Certificadores.Ecofactura
                Me.certificarEcofactura(New EcofacturaVenta(New Fel(Me, serie.cambiaria, serie.donacion, serie.frase_recibo, tipoID, True)))
            Case Fel.Certificadores.Cari
                Me.certificarCari(New CariVenta(New Fel(Me, serie.cambiaria, serie.donacion, serie.frase_recibo, tipoID, False)))
            Case Else
                Throw New VentaFelException("Debe configurar un certificador en parámetros generales.")
        End Select

    End Sub
    Private Sub certificarDigifact(fel As DigifactVenta)

        Dim par As ParametroGeneral = Sesion.parametros
        ' The template text is escaped and trimmed before sending; the same string is logged below
        ' as the request.
        Dim datosSAT As String = DORSANIA.Fel.escape(fel.TransformText, False).Trim
        Dim url As String

        url = par.fel_url
        ' When fel_url contains "test", a fixed test username goes into the USERNAME slot;
        ' otherwise that slot gets the company NIT without hyphens. {1} is the padded issuer NIT
        ' and {2} the request type.
        If par.fel_url.Contains("test") Then
            url &= "/FelRequestV2?USERNAME=QUANEREL_TEST&NIT={1}&TIPO={2}&FORMAT=XML/"
        Else
            url &= "/FelRequestV2?USERNAME={0}&NIT={1}&TIPO={2}&FORMAT=XML/"
        End If

        Dim token As String = par.fel_app_token
        Dim nitEmisor As String = Sesion.empresa.nit.Replace("-", "").PadLeft(12, "0"c)
        Dim tipo As String
        tipo = "CERTIFICATE_DTE_XML_TOSIGN"

        Dim request_url As String = String.Format(url, Sesion.empresa.nit.Replace("-", ""), nitEmisor, tipo)

        Dim client As New RestSharp.RestClient(request_url)

        Dim headers As New Dictionary(Of String, String) From {
            {"Authorization", token},
            {"Content-Type", "application/xml"}
        }
        client.AddDefaultHeaders(headers)

        ' The request is logged before sending, so a failure still leaves a record of what was
        ' submitted.
        Call log("Solicitar FEL", request_url, datosSAT)

        Dim request As New RestSharp.RestRequest(request_url, RestSharp.Method.POST)
        request.AddParameter("application/xml", datosSAT, RestSharp.ParameterType.RequestBody)

        Try
            Dim response As RestSharp.IRestResponse = client.Execute(request)

            If response.ResponseStatus = RestSharp.ResponseStatus.Error Then
                Call log("Error al hacer request", response.ErrorMessage)
                Throw New VentaFelException("Error al solicitar certificación: " & vbCrLf & response.ErrorMessage)
            End If

            If response.StatusCode <> Net.HttpStatusCode.OK Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString & " " & response.StatusDescription)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.StatusCode.ToString() & vbCrLf & response.Content)
            End If

            Dim respuestaSAT As FELRespuestaSAT = RestSharp.SimpleJson.DeserializeObject(response.Content, New FELRespuestaSAT().GetType())

            If Not response.IsSuccessful Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString & " " & respuestaSAT.Mensaje, respuestaSAT.ResponseDATA1)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & respuestaSAT.Mensaje & vbCrLf & respuestaSAT.ResponseDATA1)
            End If

            ' ResponseDATA1 carries the certified XML in Base64; it is decoded and parsed to read
            ' the certifier's data.
            Dim respuestaDecoded = Encoding.UTF8.GetString(Convert.FromBase64String(respuestaSAT.ResponseDATA1))

            Dim xdoc As New XmlDocument
            xdoc.LoadXml(respuestaDecoded)

            Dim sb As New StringWriter
            XmlWriter.Create(sb)
            xdoc.Save(sb)

            Call log("Respuesta FEL obtenida con éxito", sb.ToString)

            ' Reaches the certifier block by position: the second top-level node, its first child
            ' twice, then that node's last child. This path assumes the reply always has this
            ' layout.
            Dim node As XmlNode = xdoc.ChildNodes(1).ChildNodes(0).ChildNodes(0).LastChild

            Me.fel_nit_certificador = node("dte:NITCertificador").InnerText.Trim
            Me.fel_nombre_certificador = node("dte:NombreCertificador").InnerText.Trim

            ' The authorization uuid, series and number come from the JSON envelope; the
            ' certifier's NIT, name and timestamp come from the XML.
            Me.fel_uuid = respuestaSAT.Autorizacion
            Me.fel_serie = respuestaSAT.Serie
            Me.fel_numero = respuestaSAT.NUMERO


            ' The certification time must match yyyy-MM-ddTHH:mm:ss exactly. fel_timestamp_emision
            ' is taken from the server clock, not from the reply.
            Me.fel_timestamp_certificador = DateTime.ParseExact(node("dte:FechaHoraCertificacion").InnerText.Trim, "yyyy-MM-ddTHH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            Me.fel_timestamp_emision = Servidor.now

            Call log("Venta certificada", Me.titulo(False))

            ' Saves with ignorarMes True. fel_uuid is now set, so the sale already counts as
            ' certified and would fail the normal checks; update takes its certified branch.
            Me.update(True)

        Catch ex As Runtime.Serialization.SerializationException
            Call log("Error en la respuesta del certificador", ex.Message)
            Throw New VentaFelException("Error en la respuesta del certificador: " & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub certificarEcofactura(fel As EcofacturaVenta)

        Dim datosSAT As String = DORSANIA.Fel.escape(fel.TransformText, False).Trim

        ' Logs the internal series and number, together with the client, user and issuer NIT,
        ' before sending; the escaped document goes in the third column.
        Call log("Solicitar FEL", String.Format("Venta: {0}-{1} Parámetros: {2}", fel.Fel.serieInterna, fel.Fel.numeroInterno, String.Join(" - ", Sesion.parametros.fel_cliente, Sesion.parametros.fel_usuario, Sesion.empresa.nit.Replace("-", ""))), datosSAT)

        Dim prov As New EcofacturaCertificar.DocumentoSoapPortClient

        Dim req As New EcofacturaCertificar.ExecuteRequest(Sesion.parametros.fel_cliente, Sesion.parametros.fel_usuario, Sesion.parametros.fel_clave, Sesion.empresa.nit.Replace("-", ""), datosSAT)
        Dim resp As EcofacturaCertificar.ExecuteResponse

        Try
            ' Only an unreachable endpoint becomes the connection message; other faults propagate.
            resp = prov.Execute(req)
        Catch e As ServiceModel.EndpointNotFoundException
            Call log("Error", String.Format("Venta: {0}-{1}", fel.Fel.serieInterna, fel.Fel.numeroInterno), e.Message)
            Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
        End Try

        If String.IsNullOrEmpty(resp.Respuesta) Then
            Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
        End If

        Dim dx As New XmlDocument
        dx.LoadXml(resp.Respuesta)

        ' Same Errores check as in validarNitEcofactura; the raw reply becomes the exception text.
        If dx.ChildNodes(1).Name = "Errores" Then
            Call log("Error", String.Format("Venta: {0}-{1}", fel.Fel.serieInterna, fel.Fel.numeroInterno), resp.Respuesta)
            Throw New VentaFelException("Error" & vbCrLf & resp.Respuesta)
        End If

        ' The authorization, series and number are attributes of the first DTE element.
        Dim dte As XmlNode = dx.GetElementsByTagName("DTE")(0)

        Me.fel_uuid = dte.Attributes("NumeroAutorizacion").Value
        Me.fel_serie = dte.Attributes("Serie").Value
        Me.fel_numero = dte.Attributes("Numero").Value

        Dim fe As DateTime
        Dim dtf As CultureInfo

        dtf = New CultureInfo("es-GT")

        ' The emission date is tried first with a four-digit year and seconds, then with a
        ' two-digit year and minutes only, both in the es-GT culture.
        Try
            fe = DateTime.ParseExact(dte.Attributes("FechaEmision").Value, "dd/MM/yyyy HH:mm:ss", dtf)
        Catch ex As FormatException
            fe = DateTime.ParseExact(dte.Attributes("FechaEmision").Value, "dd/MM/yy HH:mm", dtf)
        End Try

        ' Unlike the other certifiers, this one moves the sale's emission and accounting dates to
        ' the certifier's emission date, so the accounting month can change at certification.
        Me.fecha_emision = fe.Date
        Me.fecha_contable = Me.fecha_emision
        Me.fel_timestamp_emision = fe

        Me.fel_timestamp_certificador = DateTime.Parse(dte.Attributes("FechaCertificacion").Value)

        ' The certifier's NIT and name are fixed values here, not read from the reply.
        Me.fel_nit_certificador = "64281167"
        Me.fel_nombre_certificador = "OPERADORA ECONÓMICA, S.A."

        ' The Base64 Xml element is decoded only to be logged.
        Dim xml As String = Encoding.UTF8.GetString(Convert.FromBase64String(dx.GetElementsByTagName("Xml")(0).InnerText))

        Call log("FEL certificada", String.Format("Venta: {0}-{1} UID: {2}", Me.serie, Me.numero, Me.fel_uuid), xml)

        ' Uses ignorarMes True for the same reason as certificarDigifact: the filled fel_uuid
        ' already makes the sale certified.
        Me.update(True)

    End Sub
    Private Sub certificarCari(fel As CariVenta)
        Dim par As ParametroGeneral = Sesion.parametros
        Dim datosSAT As String = DORSANIA.Fel.escape(fel.TransformText, False).Trim

        Dim url As String = par.fel_url
        If Not url.EndsWith("/") Then
            url += "/"
        End If

        Dim url_request As String

        url_request = par.fel_url
        If Not url_request.EndsWith("/") Then
            url_request &= "/"
        End If

        ' Requests go to invoice/emitirdocumento/xml under fel_url, with a slash added if missing;
        ' fel_usuario travels in the empresa header.
        url_request &= "invoice/emitirdocumento/xml"

        Dim client As New RestSharp.RestClient(url_request)
        client.Encoding = Encoding.UTF8
        Dim header = New Dictionary(Of String, String) From {
            {"empresa", par.fel_usuario}
        }
        client.AddDefaultHeaders(header)

        Call log("Solicitar FEL", url_request, datosSAT)

        Dim request As New RestSharp.RestRequest(url_request, RestSharp.Method.POST)
        request.AddParameter("application/xml", datosSAT, RestSharp.ParameterType.RequestBody)

        ' Declared outside the Try so that the SerializationException handler can log the raw
        ' body.
        Dim content As String = ""

        Try
            Dim response As RestSharp.IRestResponse = client.Execute(request)

            If response.ResponseStatus = RestSharp.ResponseStatus.Error Then
                Call log("Error al hacer request", response.ErrorMessage)
                Throw New VentaFelException("Error al solicitar certificación: " & vbCrLf & response.ErrorMessage)
            End If

            content = response.Content

            ' A 401 status is reported with the raw body before any deserialisation.
            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString(), response.Content)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
            End If

            Dim respuestaSAT As FELAutorizacionFacturasGT = RestSharp.SimpleJson.DeserializeObject(response.Content, New FELAutorizacionFacturasGT().GetType())

            ' There are two failure levels: an HTTP failure reports the Errores text, and an HTTP
            ' success whose valid flag is false reports the whole body.
            If Not response.IsSuccessful Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString(), respuestaSAT.Errores)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & respuestaSAT.Errores)
            End If

            If Not respuestaSAT.valid Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString(), response.Content)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
            End If

            Call log("Autorizado, uuid interno", respuestaSAT.uuid)

            ' certifier and sat are dictionaries in the reply. The certifier's internal uuid is
            ' stored separately in fel_uuid_certificador, apart from the authorization uuid.
            Me.fel_nit_certificador = respuestaSAT.certifier.Item("tax_code")
            Me.fel_nombre_certificador = respuestaSAT.certifier.Item("name")

            ' Datos sat
            Me.fel_uuid = respuestaSAT.sat("authorization")
            Me.fel_serie = respuestaSAT.sat("serie")
            Me.fel_numero = respuestaSAT.sat("no")
            ' The certification date is parsed with the invariant culture and taken as local time.
            Me.fel_timestamp_certificador = DateTime.Parse(respuestaSAT.sat.Item("certification_date"), System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeLocal)
            Me.fel_timestamp_emision = Servidor.now

            Me.fel_uuid_certificador = respuestaSAT.uuid

            ' The certified XML is decoded and re-serialised only for the log.
            Dim xmlDecoded As String = Encoding.UTF8.GetString(Convert.FromBase64String(respuestaSAT.xml))

            Dim xdoc As New XmlDocument
            xdoc.LoadXml(xmlDecoded)

            Dim sb As New StringWriter
            XmlWriter.Create(sb)
            xdoc.Save(sb)

            Call log("Venta certificada", sb.ToString)

            Me.update(True)

        Catch ex As Runtime.Serialization.SerializationException
            Call log("Error en la respuesta del certificador", ex.Message, content)
            Throw New VentaFelException("Error en la respuesta del certificador: " & vbCrLf & ex.Message)
        End Try

    End Sub

#Region "anular"
    ''' <summary>
    ''' Dispatches on the same parameter as certificarFEL. update calls it before writing the
    ''' annulled row, inside a handler that rewraps VentaFelException.
    ''' </summary>
    Private Sub anularFel()
        Select Case Sesion.parametros.certificador
            Case Fel.Certificadores.Digifact
                Me.anularDigifact()
            Case Fel.Certificadores.Ecofactura
                anularEcofactura()
            Case Fel.Certificadores.Cari
                Me.anularCari()
            Case Else
                Throw New VentaFelException("Debe configurar un certificador en parámetros generales.")
        End Select
    End Sub

    ''' <summary>
    ''' Every failure, including HTTP and parsing errors, is rewrapped as a VentaFelException
    ''' carrying only the original message.
    ''' </summary>
    Private Sub anularDigifact()
        Dim par = Sesion.parametros
        Call log("Intentar anular factura", Me.titulo(False))
        Try

            Dim anular As New DigifactAnular(Me)
            Dim documento As String = anular.TransformText

            Dim url As String

            url = par.fel_url
            If par.fel_url.Contains("test") Then
                url += "/FelRequestV2?USERNAME=QUANEREL_TEST&NIT={1}&TIPO={2}&FORMAT=XML/"
            Else
                url += "/FelRequestV2?USERNAME={0}&NIT={1}&TIPO={2}&FORMAT=XML/"
            End If
            Dim nitEmisor As String = Sesion.empresa.nit.Replace("-", "").PadLeft(12, "0"c)
            Dim tipo As String

            tipo = "ANULAR_FEL_TOSIGN"

            Dim url_request As String = String.Format(url, Sesion.empresa.nit.Replace("-", ""), nitEmisor, tipo)
            Dim client As New RestSharp.RestClient(url_request)

            Dim headers As New Dictionary(Of String, String) From {
                {"Authorization", par.fel_app_token},
                {"Content-Type", "application/xml"}
            }

            client.AddDefaultHeaders(headers)

            Call log("Solicitar anular FEL", url_request, documento)

            Dim request As New RestSharp.RestRequest(url_request, RestSharp.Method.POST)

            request.AddParameter("application/xml", documento, RestSharp.ParameterType.RequestBody)

            Dim response As RestSharp.IRestResponse = client.Execute(request)

            Dim respuestaSAT As RespuestaSAT = RestSharp.SimpleJson.DeserializeObject(
                                            response.Content, New RespuestaSAT().GetType())

            ' Only IsSuccessful is checked. The reply is deserialised first, so a non-JSON error
            ' body surfaces as a deserialisation error.
            If Not response.IsSuccessful Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString(), respuestaSAT.ResponseDATA1)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & respuestaSAT.ResponseDATA1)
            End If

            ' Set before the reply is decoded. If decoding fails, the object is already marked
            ' annulled in memory while update skips the save.
            Me.anulado = True

            Dim respuestaDecoded = Encoding.UTF8.GetString(Convert.FromBase64String(respuestaSAT.ResponseDATA1))

            Dim xdoc As New XmlDocument
            xdoc.LoadXml(respuestaDecoded)

            Dim sb As New StringWriter
            XmlWriter.Create(sb)
            xdoc.Save(sb)

            Call log("Respuesta anular FEL obtenida con éxito", Me.numero_completo(), sb.ToString)

        Catch ex As Exception
            Throw New VentaFelException(ex.Message)
        End Try

    End Sub

    Private Sub anularEcofactura()
        Call log("Solicitar Anular FEL", String.Format("Venta: {0}-{1} Parámetros: {2}", Me.serie, Me.numero, String.Join(" - ", Sesion.parametros.fel_cliente, Sesion.parametros.fel_usuario, Sesion.empresa.nit.Replace("-", ""))), "")

        Dim srv As New EcofacturaAnular.AnulacionSoapPortClient
        ' Sends the authorization uuid with the fixed reason "ANULADO" and the issuer NIT without
        ' hyphens.
        Dim req As New EcofacturaAnular.ExecuteRequest(Sesion.parametros.fel_cliente, Sesion.parametros.fel_usuario, Sesion.parametros.fel_clave, Sesion.empresa.nit.Replace("-", ""), Me.fel_uuid, "ANULADO")
        Dim resp As EcofacturaAnular.ExecuteResponse

        Try
            resp = srv.Execute(req)
        Catch e As ServiceModel.EndpointNotFoundException
            Call log("Error al anular", String.Format("Venta: {0}-{1}", Me.serie, Me.numero), e.Message)
            Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
        End Try

        If String.IsNullOrEmpty(resp.Respuesta) Then
            Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
        End If

        Dim dx As New XmlDocument
        dx.LoadXml(resp.Respuesta)

        If dx.ChildNodes(1).Name = "Errores" Then
            Call log("Error al anular", String.Format("Venta: {0}-{1}", Me.serie, Me.numero), resp.Respuesta)
            Throw New VentaFelException("Error" & vbCrLf & resp.Respuesta)
        End If

        Dim dte As XmlNode = dx.GetElementsByTagName("DTE")(0)

        ' Records the certifier's annulment time. The caller has already set anulado, so it is not
        ' touched here.
        Me.fel_timestamp_anulacion = DateTime.Parse(dte.Attributes("FechaAnulacion").Value)

        Dim xml As String = Encoding.UTF8.GetString(Convert.FromBase64String(dx.GetElementsByTagName("Xml")(0).InnerText))

        Call log("FEL anulada", String.Format("Venta: {0}-{1} UID: {2}", Me.serie, Me.numero, Me.fel_uuid), xml)
    End Sub

    Private Sub anularCari()

        Dim par As ParametroGeneral = Sesion.parametros

        Call log("Intentar anular factura", Me.titulo(False))
        Try
            Dim anular As New CariAnular(Me)
            Dim documento As String = anular.TransformText.Trim

            Dim url As String = par.fel_url
            If Not url.EndsWith("/") Then
                url += "/"
            End If

            Dim request_url As String = url & "anularDTE"
            Dim client As New RestSharp.RestClient(request_url)

            Dim headers As New Dictionary(Of String, String) From {
                {"empresa", par.fel_usuario},
                {"Content-Type", "application/xml"}
            }

            client.AddDefaultHeaders(headers)

            Call log("Solicitar anular FEL", request_url, documento)

            Dim request As New RestSharp.RestRequest(request_url, RestSharp.Method.POST)

            request.AddParameter("application/xml", documento, RestSharp.ParameterType.RequestBody)
            Dim response As RestSharp.IRestResponse = client.Execute(request)

            ' A 500 status, or an HTML page in the body, counts as a certifier error before any
            ' JSON parsing.
            If response.StatusCode = Net.HttpStatusCode.InternalServerError Or response.Content.StartsWith("<!DOCTYPE") Then
                Call log("Error al solicitar FEL", response.StatusCode.ToString() + vbCrLf + response.StatusDescription, response.Content)
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.StatusDescription & vbCrLf & response.Content)
            End If

            Dim jss As New JsonSerializerSettings()
            jss.MissingMemberHandling = MissingMemberHandling.Ignore

            Dim respuesta As FELAnuladoCari = JsonConvert.DeserializeObject(Of FELAnuladoCari)(response.Content, jss)

            If Not response.IsSuccessful Then
                Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
            End If

            If Not respuesta.success Then

                ' The certifier's "already annulled" reply, matched by exact text, is accepted as
                ' success. A sale annulled remotely but not locally can therefore still be saved
                ' as annulled, stamped with the server clock.
                If respuesta.Errores = "El documento ya se encuentra anulado." Then
                    Me.anulado = True

                    Me.fel_timestamp_anulacion = Servidor.now

                    Call log("Anulada", Me.numero_completo(), "uuid del certificador: " & Me.fel_uuid_certificador)
                    Exit Sub

                Else
                    Call log("Error al anular FEL", response.StatusCode.ToString() + vbCrLf + response.StatusDescription, response.Content)
                    Throw New VentaFelException("Error del certificador: " & vbCrLf & respuesta.Errores)
                End If

            End If

            ' Normal success path; the annulment time comes from the server clock, not from the
            ' reply.
            Me.anulado = True
            Me.fel_timestamp_anulacion = Servidor.now
            Call log("Anulada", Me.numero_completo(), "")

        Catch ex As Exception
            Throw New VentaFelException(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Pre-discount line totals come from one resource query per currency. subtotal picks between
    ''' them by es_dolarizada, as do the discount and return pairs below.
    ''' </summary>
    Function subtotal_quetzales() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_venta, fix(id, True, False))))
    End Function

    Function subtotal_dolares() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_venta_dolarizada, fix(id, True, False))))
    End Function

    Function subtotal() As Decimal
        If Me.es_dolarizada Then
            Return subtotal_dolares()
        Else
            Return subtotal_quetzales()
        End If
    End Function

    Function total_descuento_quetzales() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_descuento_ventas, fix(id, True, False))))
    End Function

    Function total_descuento_dolares() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_descuento_ventas_dolarizadas, fix(id, True, False))))
    End Function

    Function total_descuento() As Decimal
        If Me.es_dolarizada Then
            Return total_descuento_dolares()
        Else
            Return total_descuento_quetzales()
        End If
    End Function


    Function total_devoluciones_quetzales() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_devoluciones_venta, fix(id, True, False))))
    End Function

    Function total_devoluciones_dolares() As Decimal
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_devoluciones_venta_dolarizada, fix(id, True, False))))
    End Function

    ''' <summary>
    ''' A dollar sale uses the dollar query; any other sale uses the primary-currency one.
    ''' </summary>
    Function total_devoluciones() As Decimal
        If Me.es_dolarizada Then
            Return total_devoluciones_dolares()
        End If

        Return total_devoluciones_quetzales()
    End Function

    Function total_anticipos() As Decimal
        If Me.es_dolarizada Then
            ' Advance receipts linked to this sale, in the sale's currency; total_a_pagar
            ' subtracts them.
            Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_anticipos_venta_dolarizada, fix(id, True, False))))
        Else
            Return Nz_decimal(scalar(String.Format(My.Resources.qry_total_anticipos_venta, fix(id, True, False))))
        End If
    End Function

#Region "Queries"

    ' Total de productos
    Function totalCantidadProductos() As Decimal
        ' A sale with no lines returns no row, which Nz_decimal normalises; GROUP BY venta
        ' otherwise keeps the result to one row. The counts below follow the same pattern.
        Return Nz_decimal(scalar("SELECT SUM(cantidad) FROM lineas_ventas " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    ' Total de lineas
    Function total_lineas() As Integer
        Return Nz_integer(scalar("SELECT COUNT(id) FROM lineas_ventas " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    ' Total de lineas de devoluciones
    Function total_lineas_devoluciones() As Integer
        Return Nz_integer(scalar("SELECT COUNT(id) FROM devoluciones_ventas " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    ' Total de lineas de entregas
    Function total_lineas_entregas() As Integer
        Return Nz_integer(scalar("SELECT COUNT(id) FROM entregas_ventas " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    Function total_lineas_anticipos() As Integer
        Return Nz_integer(scalar("SELECT COUNT(id) FROM recibos_caja " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    Function total_lineas_cotizaciones() As Integer
        Return Nz_integer(scalar("SELECT COUNT(id) FROM cotizaciones " & _
                             "WHERE venta = " & _
                                    fix(Me.id, True, False) & " GROUP BY venta"))
    End Function

    ' Listar ①
    Public Shared Function lista_caja(ByVal fecha As Date) As DataTable
        Return tabla(String.Format(My.Resources.qry_lista_caja, fix(fecha, True, False)), "tabla")
    End Function

    ' Listar ②
    Public Shared Function busqueda(ByVal buscar As String) As DataTable
        ' Single quotes are doubled before the text goes into the resource query, and Nothing
        ' becomes an empty search.
        Return tabla(String.Format(My.Resources.qry_busqueda_ventas, If(buscar, "").Replace("'", "''")), "tabla")
    End Function

    ' Listar ③
    Public Shared Function lista_recibo_caja(ByVal cliente As Integer, ByVal recibo As Integer) As DataTable
        Return tabla(String.Format(My.Resources.qry_lista_ventas_cbb, fix(cliente, True, False), fix(recibo, True, False)), "tabla")
    End Function

    ' Existencia de lineas en RECIBO_CAJA
    Public Shared Function tiene_lineas_recibo(ByVal venta As Integer) As Boolean
        ' True when cash receipts refer to the sale; delete refuses in that case.
        Return Nz_boolean(scalar(String.Format(My.Resources.qry_venta_tiene_lineas_recibo, fix(venta, True, False))))
    End Function
    ' Existencia de lineas en NOTAS
    Public Shared Function tiene_notas(ByVal venta As Integer) As Boolean
        Return Nz_boolean(scalar(sql_tiene_notas(venta)))
    End Function

    Private Shared Function sql_tiene_notas(ByVal venta As Integer) As String
        ' COUNT(...) > 0 always yields exactly one boolean row, so this also works for sales
        ' without notes.
        Return String.Format("SELECT COUNT(venta) > 0 " & _
                                    "FROM   lineas_notas_ventas " & _
                                    "WHERE  venta = {0} ", venta)
    End Function

    ' Existencia de lineas en entregas
    Public Shared Function tiene_entregas(ByVal venta As Integer) As Boolean
        Return Nz_boolean(scalar(String.Format(My.Resources.qry_venta_tiene_entregas, fix(venta, True, False))))
    End Function


    ' Encabezado para impresión
    Function datos_impresion_encabezado() As DataTable
        ' Builds a one-row header table for the print template. Rows.Add below fills the columns
        ' by position, so the column list and the value list must change together.
        Dim strType As Type = Type.GetType("System.String")
        Dim decType As Type = Type.GetType("System.Decimal")
        Dim boolType As Type = Type.GetType("System.Boolean")

        Dim dt As New DataTable
        dt.Columns.Add("id", decType)
        dt.Columns.Add("nombre_factura", strType)
        dt.Columns.Add("direccion_factura", strType)
        dt.Columns.Add("nit", strType)
        dt.Columns.Add("fecha", Type.GetType("System.DateTime"))
        dt.Columns.Add("subtotal", decType)
        dt.Columns.Add("total_descuento", decType)
        dt.Columns.Add("total", decType)
        dt.Columns.Add("total_letras", strType)
        dt.Columns.Add("observaciones", strType)
        dt.Columns.Add("telefono", strType)
        dt.Columns.Add("vendedor", strType)
        dt.Columns.Add("es_contado", boolType)
        dt.Columns.Add("es_credito", boolType)
        dt.Columns.Add("dias_credito", strType)
        dt.Columns.Add("anulado", boolType)
        dt.Columns.Add("es_efectivo", boolType)
        dt.Columns.Add("es_tarjeta", boolType)
        dt.Columns.Add("es_cheque", boolType)
        dt.Columns.Add("detalle_cheque", strType)
        dt.Columns.Add("notas", strType)
        dt.Columns.Add("serie", strType)
        dt.Columns.Add("numero", strType)
        dt.Columns.Add("entregada", boolType)
        dt.Columns.Add("anticipo", decType)
        dt.Columns.Add("total_cantidad", decType)
        dt.Columns.Add("tasa_dolares", decType)
        dt.Columns.Add("vuelto_efectivo", decType)
        dt.Columns.Add("vuelto_dolares", decType)

        ' Discounts and returns are printed as one negative figure: a discount of 10 and returns
        ' of 5 show as -15.
        Dim _descuento_factura As Decimal = total_descuento() + total_devoluciones()

        Dim notas As String = String.Empty
        If Not IsNothing(Me.ref_cliente) Then
            notas = Me.ref_cliente.notas
        End If


        ' The amount in words uses the primary currency's names in upper case, or DÓLAR and
        ' DÓLARES for a dollar sale.
        Dim MonedaPrimaria As String = Sesion.MonedaPrimaria.singular.ToUpper
        Dim MonedasPrimarias As String = Sesion.MonedaPrimaria.plural.ToUpper

        If Me.es_dolarizada Then
            MonedaPrimaria = "DÓLAR"
            MonedasPrimarias = "DÓLARES"
        End If

        ' vence decides contado (0) versus crédito (above 0), and each payment flag is true when
        ' its amount is positive.
        dt.Rows.Add(id, nombre, direccion, nit, fecha_emision, subtotal, _descuento_factura * (-1), total, _
                        spell_numero(total, MonedaPrimaria, MonedasPrimarias), concepto, telefono, ref_vendedor.nombre_abreviado, _
                        vence = 0, vence > 0, vence, anulado, _
                        pago_efectivo > 0, pago_tarjeta > 0, pago_cheque > 0, detalle_cheque, notas, _
                        serie, numero, entrega_inmediata, total_anticipos(), totalCantidadProductos(), _
                            tasa_dolares, vuelto_efectivo, vuelto_dolares)

        Return dt
    End Function

    ' Detalle para impresión
    Function datos_impresion_detalle(ByVal lineas As Integer) As DataTable
        ' Prints the printing lines when they net to a non-zero total, otherwise the sale's own
        ' lines, each in the sale's currency.
        Dim dt As DataTable

        If total_impresion <> 0 Then
            If Me.es_dolarizada Then
                dt = LineaVentaImpresion.lineasDolares(Me.id)
            Else
                dt = LineaVentaImpresion.lineas(Me.id)
            End If
        Else
            dt = LineaVenta.impresion(Me.id, Me.es_dolarizada)
        End If

        Dim total_lineas_fin As Integer = lineas

        ' lineas is the form's line capacity. More rows than that throw, and fewer are padded with
        ' empty rows so the form fills: 3 rows with lineas 10 get 7 blank rows.
        If dt.Rows.Count > total_lineas_fin Then
            Throw New Exception("La venta tiene más líneas que el máximo especificado en la serie.")
        End If

        For i As Integer = dt.Rows.Count To total_lineas_fin - 1
            dt.Rows.Add()
        Next

        Return dt
    End Function

    ' Lista de anticipos
    Public Function lista_anticipos() As DataTable
        Return tabla(String.Format(My.Resources.qry_anticipos_venta, fix(id, False, False)), "tabla")
    End Function

    ' Existencia de transacciones asociadas
    Shared Function tiene_transacciones_asociadas(ByVal venta As Integer) As Boolean
        ' True when bank transactions are matched to the sale; tiene_transacciones wraps this and
        ' delete refuses in that case.
        Return Nz_boolean(scalar(String.Format(My.Resources.qry_venta_tiene_transacciones, fix(venta, True, False))))
    End Function

    ' Lista de cotizaciones
    Public Function lista_cotizaciones() As DataTable
        Return tabla(String.Format(My.Resources.qry_cotizaciones_venta, fix(id, False, False)), "tabla")
    End Function

    ' Lista de notas de crédito
    Public Shared Function lista_notas(ByVal id_cliente As Integer) As DataTable
        ' Credit-note list for one customer, from a resource query.
        Return tabla(String.Format(My.Resources.qry_ventas_lista_notas, fix(id_cliente, True, False)), "tabla")
    End Function

#End Region

    ''' <summary>
    ''' Project distribution lines of this sale. insert, guardar and update test its row count
    ''' against requerir_proyecto_en_ventas, and crear_siguiente copies these lines.
    ''' </summary>
    Public Function lineas() As DataTable Implements IRepartibleEnProyectos.lineas
        Return tabla(String.Format(My.Resources.qry_lineas_ventas_proyectos, id), "tabla")
    End Function


#Region "Reportes"
    Shared Function ventas_por_dia(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        Dim p As New ParametroGeneral


        ' The costing setting chooses the query: last-purchase costing has its own query,
        ' otherwise the default one is used; both take the date range.
        If p.costeo_ultima_compra Then
            dt = tabla(String.Format(My.Resources.qry_ventas_por_factura_costeo_ultima_compra, fix(del, True, False), fix(al, True, False)), "tabla")

        Else
            dt = tabla(String.Format(My.Resources.qry_ventas_por_factura, fix(del, True, False), fix(al, True, False)), "tabla")

        End If


        Return dt
    End Function

    Shared Function ventas_por_dia_bodega(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        Dim criterio_id_bodegas As String = ""
        ' The warehouse filter is built only when ids were selected; otherwise the third
        ' placeholder is empty and all warehouses are included.
        If seleccion_ids.Count > 0 Then
            criterio_id_bodegas = Build_criterio(" AND ventas.bodega IN(", seleccion_ids, ")")
        End If

        Dim p As New ParametroGeneral

        If p.costeo_ultima_compra = True Then
            dt = tabla(String.Format(My.Resources.qry_ventas_por_dia_bodega_costeo_ultima_compra, fix(del, True, False), fix(al, True, False), criterio_id_bodegas), "tabla")

        Else
            dt = tabla(String.Format(My.Resources.qry_ventas_por_dia_bodega, fix(del, True, False), fix(al, True, False), criterio_id_bodegas), "tabla")

        End If


        Return dt
    End Function


    'Corte de caja general para el jefe de la empresa
    Shared Function corte_caja_general(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        ' Delegates to the corte_caja database function through corte_general with the start date.
        dt = tabla(corte_general(del), "tabla")

        Return dt
    End Function

    ' Corte de caja general
    Public Shared Function corte_general(ByVal del As Date) As String
        ' Returns all tills for the day; corte_usuario adds a cajero filter with the user
        ' converted to text.
        Return String.Format("SELECT * FROM corte_caja({0})", fix(del, True, False))
    End Function

    ' Corte de caja por usuario
    Public Shared Function corte_usuario(ByVal del As Date, usuario As Object) As String
        Return String.Format("SELECT * FROM corte_caja({0}) WHERE cajero={1}", fix(del, True, False), fix(CStr(usuario), True, False))
    End Function


    Shared Function ventas_productos_tilos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_ventas_productos_tilos, fix(del, True, False), fix(al, True, False)), "tabla")

        Return dt
    End Function

    'Ventas por cliente

    Shared Function clientes_por_venta(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        Dim p As New ParametroGeneral

        If p.costeo_ultima_compra = True Then
            dt = tabla(String.Format(My.Resources.qry_clientes_por_venta_costeo_ultima_compra, fix(del, True, False), fix(al, True, False)), "tabla")

        Else
            dt = tabla(String.Format(My.Resources.qry_clientes_por_venta, fix(del, True, False), fix(al, True, False)), "tabla")

        End If
        Return dt
    End Function


    'Ventas por origen
    Shared Function ventas_por_origen(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        Dim criterio_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            ' The category filter is built only when categories were selected; otherwise the
            ' placeholder stays empty.
            criterio_categorias = Build_criterio(" AND categoria IN(", seleccion_categorias, ")", True)
        End If

        dt = tabla(String.Format(My.Resources.qry_ventas_por_origen, fix(del, True, False), fix(al, True, False), criterio_categorias), "tabla")

        Return dt
    End Function

    'Control de entregas
    Shared Function control_entregas_cobros(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_ventas_entregas_recibos_depositos, fix(del, True, False), fix(al, True, False)), "tabla")

        Return dt
    End Function


    'Integración del módulo de ventas con Ekono, contpaq, etc

    Shared Function reporteDetalle(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        ' The third placeholder is left empty; reporteDetallePorBodega fills it with the warehouse
        ' filter.
        dt = tabla(String.Format(My.Resources.qry_ventas_detalladas, fix(del, True, False), fix(al, True, False), ""), "tabla")

        Return dt
    End Function

    Shared Function reporteDetallePorBodega(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        Dim criterio_id_bodegas As String = ""
        If seleccion_ids.Count > 0 Then
            criterio_id_bodegas = Build_criterio(" AND ventas.bodega IN(", seleccion_ids, ")")
        End If


        dt = tabla(String.Format(My.Resources.qry_ventas_detalladas, fix(del, True, False), fix(al, True, False), criterio_id_bodegas), "tabla")

        Return dt
    End Function

    'Cobros estimados de ventas
    Shared Function cobrosEstimados(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date,
    ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_cobros_estimados, fix(al, True, False)), "tabla")

        Return dt
    End Function

    'Control de pedidos
    Shared Function controlPedidos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date,
                                   ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_control_pedidos, fix(del, True, False), fix(al, True, False)), "tabla")

        Return dt
    End Function

    'Control de Cobros
    Shared Function control_cobros(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_control_ventas_cobros, fix(del, True, False), fix(al, True, False)), "tabla")

        Return dt
    End Function

    'Integracion de Cobros 
    Shared Function integracionCobros(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataSet
        Dim dt As DataTable
        Dim dt2 As DataTable
        Dim dt3 As DataTable
        Dim ds As DataSet = New DataSet("Datos")


        ' Builds three tables under the names the report expects. They are added in the order
        ' ResumenVentas, DetalleVentas, Cobrado, which differs from the order in which they are
        ' queried.
        dt = tabla(String.Format(My.Resources.qry_integracion_cobros_ventas, fix(del, True, False), fix(al, True, False)), "tabla")
        dt.TableName = "ResumenVentas"

        dt2 = tabla(String.Format(My.Resources.qry_integracion_cobros_cobros, fix(del, True, False), fix(al, True, False)), "tabla")
        dt2.TableName = "Cobrado"

        dt3 = tabla(String.Format(My.Resources.qry_integracion_cobros_ventas_detalle, fix(del, True, False), fix(al, True, False)), "tabla")
        dt3.TableName = "DetalleVentas"

        ds.Tables.Add(dt)
        ds.Tables.Add(dt3)
        ds.Tables.Add(dt2)


        Return ds
    End Function


    'Documentos sin sellos del SAT
    Shared Function documentos_sin_sellos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        ' Reads motor.documentos_sin_sellos directly, limited to the date range and to the two
        ' tipo_documento ids listed.
        dt = tabla(String.Format("select * from motor.documentos_sin_sellos where fecha between {0} and {1} and tipo_documento in (1,2)", fix(del, True, False), fix(al, True, False)), "tabla")

        Return dt
    End Function

    'Reporte de ventas por sello
    Shared Function por_sello(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim dt As DataTable

        dt = tabla(String.Format(My.Resources.qry_ventas_por_sello, fix(del, True, False), fix(al, True, False), ""), "tabla")

        Return dt
    End Function
#End Region

#Region "Impresión"
    ''' <summary>
    ''' The first row of SerieVenta.formatos holds, by position, the header template, the detail
    ''' template and the maximum number of lines. Reports and data sources are cleared first, so the
    ''' manager ends up with exactly this sale's two reports and the Datos and DatosDetalle sources.
    ''' </summary>
    Public Sub template_formato(ByVal ReportManager As ReportManager, ByVal Encabezado As InlineReportSlot, ByVal Detalle As InlineReportSlot)

        ReportManager.Reports.Clear()

        Dim formato As DataTable = SerieVenta.formatos(serie, tipo_documento)

        'Verificamos que se hayan encontrado formatos.
        If formato.Rows.Count = 0 Then
            Throw New Exception("No se encontraron formatos para la serie " & serie)
        End If

        Dim o As DataRow = formato.Rows(0)

        Dim sDocumento As String = Nz_string(o(0))

        If String.IsNullOrEmpty(sDocumento) Then
            Throw New Exception("No se encontró formato para la serie " & serie)
        End If

        Dim sDocumentoDetalle As String = Nz_string(o(1))

        If String.IsNullOrEmpty(sDocumentoDetalle) Then
            Throw New Exception("No se encontró formato de detalle para la serie " & serie)
        End If

        Dim lineas_fin As Integer = Nz_integer(o(2))

        Encabezado.DocumentStream = sDocumento
        Detalle.DocumentStream = sDocumentoDetalle

        Detalle.ReportName = "DetalleFactura"

        ReportManager.Reports.Add(Encabezado)
        ReportManager.Reports.Add(Detalle)

        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = datos_impresion_encabezado()
        ReportManager.DataSources("DatosDetalle") = datos_impresion_detalle(lineas_fin)
    End Sub

    ''' <summary>
    ''' Loads only the header template; no data source is attached here.
    ''' </summary>
    Public Sub cargarTemplateFel(Reporte As InlineReportSlot)
        Dim formato As DataTable = SerieVenta.formatos(serie, tipo_documento)

        'Verificamos que se hayan encontrado formatos.
        If formato.Rows.Count = 0 Then
            Throw New Exception("No se encontraron formatos para la serie " & serie)
        End If

        Dim sDocumento As String = Nz_string(formato.Rows(0)(0))
        If String.IsNullOrEmpty(sDocumento) Then
            Throw New Exception("No se encontró formato para la serie " & serie)
        End If

        Reporte.DocumentStream = sDocumento
    End Sub

    ''' <summary>
    ''' Sets up a single report bound to Datos. It is fed with the printing lines or the sale lines
    ''' by the same rule as datos_impresion_detalle, but without padding.
    ''' </summary>
    Public Sub template_fel(ByVal ReportManager As ReportManager, ByVal Reporte As InlineReportSlot)

        ReportManager.Reports.Clear()

        Dim formato As DataTable = SerieVenta.formatos(serie, tipo_documento)

        'Verificamos que se hayan encontrado formatos.
        If formato.Rows.Count = 0 Then
            Throw New Exception("No se encontraron formatos para la serie " & serie)
        End If

        Dim sDocumento As String = Nz_string(formato.Rows(0)(0))

        If String.IsNullOrEmpty(sDocumento) Then
            Throw New Exception("No se encontró formato para la serie " & serie)
        End If

        Reporte.DocumentStream = sDocumento

        ReportManager.Reports.Add(Reporte)

        ReportManager.DataSources.Clear()

        If total_impresion <> 0 Then
            If Not Me.es_dolarizada Then
                ReportManager.DataSources("Datos") = LineaVentaImpresion.lineas(Me.id)
            Else
                ReportManager.DataSources("Datos") = LineaVentaImpresion.lineasDolares(Me.id)
            End If
        Else
            ReportManager.DataSources("Datos") = LineaVenta.impresion(Me.id, Me.es_dolarizada)
        End If



    End Sub
#End Region

#Region "Funciones de caja"
    ' Validar diferencia en pago con p_total_pagos - p_total_facturar
    Shared Function validarPago(ByVal totalPagos As Decimal, ByVal totalPagar As Decimal) As Boolean
        ' Any non-zero difference counts, however small; there is no tolerance.
        Return Math.Abs(totalPagos - totalPagar) > 0
    End Function

    ' Total de efectivo de día
    Shared Function total_efectivo(ByVal fecha As Date, ByVal usuario As Object) As Decimal
        ' The user arrives as Object and is converted with CStr. total_tarjeta, total_cheque and
        ' total_pago_dolares follow the same pattern.
        Return Nz_decimal(scalar( _
                        String.Format(My.Resources.qry_caja_total_efectivo, _
                                        fix(fecha, True, False), _
                                        fix(CStr(usuario), True, False))))
    End Function

    ' Total de tarjeta del día
    Shared Function total_tarjeta(ByVal fecha As Date, ByVal usuario As Object) As Decimal
        Return Nz_decimal(scalar( _
                        String.Format(My.Resources.qry_caja_total_tarjeta, _
                                        fix(fecha, True, False), _
                                        fix(CStr(usuario), True, False))))
    End Function

    ' Total de cheque del día
    Shared Function total_cheque(ByVal fecha As Date, ByVal usuario As Object) As Decimal
        Return Nz_decimal(scalar( _
                        String.Format(My.Resources.qry_caja_total_cheque, _
                                        fix(fecha, True, False), _
                                        fix(CStr(usuario), True, False))))
    End Function


    Shared Function total_pago_dolares(ByVal fecha As Date, ByVal usuario As Object) As Decimal
        Return Nz_decimal(scalar( _
                        String.Format(My.Resources.qry_caja_total_dolares, _
                                        fix(fecha, True, False), _
                                        fix(CStr(usuario), True, False))))
    End Function
#End Region

#Region "Numeración"

    Private Shared Function siguiente_general(ByVal tipo As Object, ByVal serie As String) As String
        Return Nz_string(scalar(String.Format(My.Resources.qry_siguiente_venta_general, fix(CInt(tipo), True, False), fix(serie, True, False))))
    End Function

    Private Shared Function siguiente_hoy(ByVal tipo As Object, ByVal serie As String) As String
        Return Nz_string(scalar(String.Format(My.Resources.qry_siguiente_venta_hoy, fix(Servidor.fecha(), True, False), fix(CStr(tipo), True, False), fix(serie, True, False))))
    End Function

    ' SIGUIENTE
    Shared Function siguiente(ByVal fecha As Date, ByVal tipo As Object, ByVal serie As String) As String
        ' s starts empty, so the general query always runs. With no previous number the result is
        ' "000001"; otherwise inc_correl increments the last number returned for this type and
        ' series.
        Dim s As String = String.Empty

        If String.IsNullOrEmpty(s) Then
            s = siguiente_general(tipo, serie)
        End If

        If String.IsNullOrEmpty(s) Then
            Return "000001"
        Else
            s = inc_correl(s)
            Return s
        End If

    End Function

#End Region

#Region "Caja - Ventas"

    ' Saldo por pagar
    Public Function saldo_por_pagar(ByVal al As Date) As Decimal
        ' Balance owed on the sale as of al, from a resource query.
        Return Nz_decimal(scalar(String.Format(My.Resources.qry_saldo_por_pagar_venta, fix(al, True, False), fix(id, True, False))))
    End Function

    ''' <summary>
    ''' Proposes the amount to match. With esCero it is the whole por_asociar; otherwise it is the
    ''' smaller of por_asociar and what the transaction still has free. With por_asociar 500 and 300
    ''' free it proposes 300; with 200 free, it proposes 200.
    ''' </summary>
    Public Function nueva_linea(ByVal porAsociarTransaccion As Decimal, ByVal esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        Dim linea As New TransaccionVenta(Integer.MinValue)
        linea.venta = id
        If esCero Then
            linea.monto = por_asociar
            Return linea
        End If

        If por_asociar > porAsociarTransaccion Then
            linea.monto = porAsociarTransaccion
        Else
            linea.monto = por_asociar
        End If
        Return linea
    End Function

    Public Function linea(ByVal id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionVenta(id)
    End Function

    ''' <summary>
    ''' Returns monto minus the receivable totals linked to the sale. The LEFT JOIN makes a sale
    ''' without receivables return monto, and monto 1000 with receivables of 400 and 100 gives 500.
    ''' The dollar branch does the same with monto_dolares and total_dolares.
    ''' </summary>
    Function total_abonado() As Decimal
        If Me.es_dolarizada Then
            Return Nz_decimal(scalar(String.Format(
            "SELECT monto_dolares - COALESCE(SUM(cxc.total_dolares), 0::numeric) " &
            "FROM ventas LEFT JOIN cuentas_por_cobrar AS cxc ON ventas.id=cxc.venta " &
            "WHERE ventas.id={0} " &
            "GROUP BY ventas.monto_dolares, cxc.venta", id)))
        End If

        Return Nz_decimal(scalar(String.Format(
            "SELECT monto - COALESCE(SUM(cxc.total), 0::numeric) " &
            "FROM ventas LEFT JOIN cuentas_por_cobrar AS cxc ON ventas.id=cxc.venta " &
            "WHERE ventas.id={0} " &
            "GROUP BY ventas.monto, cxc.venta", id)))
    End Function

    ''' <summary>
    ''' Always the primary-currency version of total_abonado, whatever es_dolarizada says;
    ''' abonadoDolares below is the dollar version.
    ''' </summary>
    Public Function abonado() As Decimal
        Return Nz_decimal(scalar(String.Format(
            "SELECT monto - COALESCE(SUM(cxc.total), 0::numeric) " &
            "FROM ventas LEFT JOIN cuentas_por_cobrar AS cxc ON ventas.id=cxc.venta " &
            "WHERE ventas.id={0} " &
            "GROUP BY ventas.monto, cxc.venta", id)))
    End Function

    Function abonadoDolares() As Decimal
        Return Nz_decimal(scalar(String.Format(
            "SELECT monto_dolares - COALESCE(SUM(cxc.total_dolares), 0::numeric) " &
            "FROM ventas LEFT JOIN cuentas_por_cobrar AS cxc ON ventas.id=cxc.venta " &
            "WHERE ventas.id={0} " &
            "GROUP BY ventas.monto_dolares, cxc.venta", id)))
    End Function

#End Region

#Region "Descuento"
    ' Aplicar descuento en lineas de detalle impresión, venta de p_id
    Shared Sub aplicar_descuento_impresion(ByVal venta As Integer, ByVal descuento As Decimal, ByVal dolarizada As Boolean)
        ' descuento is a fraction applied to every printing line of the sale, replacing any
        ' previous discount: monto 25, cantidad 4 and descuento 0.1 give ROUND(100 × 0.1, 2) =
        ' 10.00. For a dollar sale, only the dollar column is updated.
        Dim sql As String

        If dolarizada Then
            sql = String.Format("UPDATE lineas_ventas_impresion SET descuento_dolares = " & _
                 "ROUND((monto_dolares * cantidad) * {0},2) WHERE venta = {1}", fix(descuento, True, False), fix(venta, True, False))
        Else
            sql = String.Format("UPDATE lineas_ventas_impresion SET descuento = " & _
                 "ROUND((monto * cantidad) * {0},2) WHERE venta = {1}", fix(descuento, True, False), fix(venta, True, False))
        End If

        non_query(sql)
    End Sub

    ' Aplicar descuento en lineas de detalle Factura, venta de p_id
    Shared Sub aplicar_descuento(ByVal venta As Integer, ByVal descuento As Decimal, ByVal dolarizada As Boolean)
        ' Same rule, applied to the sale's own lines rather than to the printing lines.
        Dim sql As String

        If dolarizada Then
            sql = String.Format("UPDATE lineas_ventas SET descuento_dolares = " & _
                 "ROUND((monto_dolares * cantidad) * {0},2) WHERE venta = {1}", fix(descuento, True, False), fix(venta, True, False))
        Else
            sql = String.Format("UPDATE lineas_ventas SET descuento = " & _
                 "ROUND((monto * cantidad) * {0},2) WHERE venta = {1}", fix(descuento, True, False), fix(venta, True, False))
        End If

        non_query(sql)
    End Sub

#End Region

#Region "Pagos"
    'Return monto / recibido
    'Si monto - recibo devuelve número positivo
    'Calculo si hubiese cuatro pagos.
    Function manejar_pagos(ByVal pago As Pago) As Decimal
        ' Gives the chosen method whatever the other three leave unpaid, and returns that amount.
        ' For a primary-currency sale with total_a_pagar 500, tarjeta 200 and no cheque or
        ' dollars, efectivo becomes 300. For the three local methods on a dollar sale,
        ' total_a_pagar is converted to the primary currency first. If the other methods already
        ' exceed the total, the result is negative.
        Select Case pago
            Case Pago.Efectivo
                If Me.es_dolarizada Then
                    pago_efectivo = Moneda.deDolares(Me.total_a_pagar, Me.tasa_dolares, 2) - (pago_tarjeta + pago_cheque) - Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2)
                Else
                    pago_efectivo = Me.total_a_pagar - pago_tarjeta - pago_cheque - (Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2))
                End If

                Return pago_efectivo

            Case Pago.Tarjeta
                If Me.es_dolarizada Then
                    pago_tarjeta = Moneda.deDolares(Me.total_a_pagar, Me.tasa_dolares, 2) - (pago_efectivo + pago_cheque) - Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2)
                Else
                    pago_tarjeta = Me.total_a_pagar - pago_efectivo - pago_cheque - (Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2))
                End If

                Return pago_tarjeta

            Case Pago.Cheque
                If Me.es_dolarizada Then
                    pago_cheque = Moneda.deDolares(Me.total_a_pagar, Me.tasa_dolares, 2) - (pago_tarjeta + pago_efectivo) - Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2)
                Else
                    pago_cheque = Me.total_a_pagar - pago_tarjeta - pago_efectivo - (Moneda.deDolares(pago_dolares, Me.tasa_dolares, 2))
                End If

                Return pago_cheque
            Case Pago.Dolares
                If Me.es_dolarizada Then
                    ' For a dollar sale, total_a_pagar is already in dollars, so only the local
                    ' payments are converted. Otherwise the local remainder is converted to
                    ' dollars.
                    pago_dolares = (Me.total_a_pagar - (Moneda.aDolares((pago_tarjeta + pago_cheque + pago_efectivo), Me.tasa_dolares, 2)))
                Else
                    pago_dolares = (Moneda.aDolares((Me.total_a_pagar - (pago_tarjeta + pago_cheque + pago_efectivo)), Me.tasa_dolares, 2))
                End If

                Return pago_dolares
            Case Else
                Return 0
        End Select
    End Function
#End Region

#Region "Asociar con anticipos y cotizaciones"
    ' Asociar anticipos
    Public Sub asociar_anticipos(ByVal lista As List(Of Integer))
        ' Links the listed advance receipts to this sale through a resource update; the list goes
        ' to Build_criterio as given, while the ReciboCaja overload returns early on an empty
        ' list.
        Dim criterio As String = Build_criterio("", lista, "")
        non_query(String.Format(My.Resources.qry_asociar_anticipos_venta, fix(id, True, False), criterio))
    End Sub

    ' Asociar anticipos
    Public Sub asociar_anticipos(ByVal recibos As List(Of ReciboCaja))
        If recibos.Count = 0 Then
            Return
        End If

        Dim ids As New List(Of Integer)
        For Each recibo As ReciboCaja In recibos
            Call ids.Add(recibo.id)
        Next

        Dim criterio As String = Build_criterio("", ids, "")

        non_query(String.Format(My.Resources.qry_asociar_anticipos_venta, fix(id, True, False), criterio))
    End Sub

    ' Asociar cotizaciones
    Public Sub asociar_cotizaciones(ByVal lista As List(Of Integer))
        Dim criterio As String = Build_criterio("", lista, "")
        ' Links quotations to the sale by the same mechanism.
        non_query(String.Format(My.Resources.qry_asociar_cotizaciones_venta, fix(id, True, False), criterio))
    End Sub

#End Region

#Region "Crea siguiente venta"
    ''' <summary>
    ''' Copies this sale's header into a new sale dated today, numbered by siguiente for the same
    ''' type and series, with concepto passed through subirMeses. Everything is written in one
    ''' transaction: the header through guardar and, with incluir_detalle, the sale lines, printing
    ''' lines, project lines and deliveries. Deliveries are moved rather than copied. Any failure
    ''' rolls the whole set back.
    ''' </summary>
    Sub crear_siguiente(ByVal incluir_detalle As Boolean)
        Dim nuevo As Venta

        nuevo = New Venta(Integer.MinValue)
        nuevo.serie = serie
        nuevo.serie_id = serie_id
        nuevo.numero = siguiente(fecha_emision, tipo_documento, serie)
        nuevo.tipo_documento = tipo_documento
        nuevo.fecha_emision = Date.Today
        nuevo.fecha_contable = Date.Today
        nuevo.fecha_operacion = Servidor.fecha()
        nuevo.usuario = ConnString.usuario
        nuevo.empresa = empresa
        nuevo.fiscal = fiscal
        nuevo.anulado = False
        nuevo.idReferenciaContacto = idReferenciaContacto
        nuevo.fiscal = True
        nuevo.comision = 0
        nuevo.comision_tarjeta = 0
        nuevo.descuento = 0
        nuevo.nombre = nombre
        nuevo.direccion = direccion
        nuevo.nit = nit
        nuevo.telefono = telefono
        nuevo.entrega_inmediata = entrega_inmediata
        nuevo.impresa = False

        nuevo.iva = iva
        nuevo.libro_iva = libro_iva
        nuevo.monto = monto
        nuevo.monto_dolares = monto_dolares
        nuevo.concepto = subirMeses(concepto)

        If incluir_detalle Then
            nuevo.monto = monto
        End If

        nuevo.origen = origen

        ' solicitante keeps its default unless this sale has a positive one.
        If solicitante > 0 Then
            nuevo.solicitante = solicitante
        End If

        nuevo.vence = vence
        nuevo.vendedor = vendedor
        nuevo.pago_cheque = pago_cheque
        nuevo.pago_efectivo = pago_efectivo
        nuevo.detalle_cheque = detalle_cheque
        nuevo.pago_tarjeta = pago_tarjeta
        nuevo.detalle_tarjeta = detalle_tarjeta
        nuevo.pago_dolares = pago_dolares
        nuevo.proveedor_tarjeta = proveedor_tarjeta

        nuevo.es_dolarizada = es_dolarizada

        nuevo.tasa_dolares = tasa_dolares

        nuevo.es_exportacion = es_exportacion

        nuevo.establecimiento = establecimiento
        nuevo.direccion_fiscal = direccion_fiscal

        Dim cn As New NpgsqlConnection(ConString)
        Dim tr As Npgsql.NpgsqlTransaction = Nothing

        Try
            cn.Open()
            ' The new sale's id is still Integer.MinValue when guardar runs, so guardar's
            ' project-line requirement does not apply; everything below is written inside this
            ' transaction on cn.
            tr = cn.BeginTransaction()

            'Se crea el documento
            nuevo.guardar(cn)

            'Crear las líneas de la venta, en Detalle y en Impresión
            If incluir_detalle Then
                Dim dr As Npgsql.NpgsqlDataReader

                dr = LineaVenta.reader_lineas(id, Me.es_dolarizada)

                'Se crean los items en los que estén definidos los subcampos
                Dim subcampos As New Dictionary(Of String, Integer)

                ' Maps each column name to its ordinal so that the loop below can read columns by
                ' name.
                For i As Integer = 0 To dr.FieldCount - 1
                    subcampos(dr.GetName(i)) = i
                Next


                Dim linea As LineaVenta

                While dr.Read
                    linea = New LineaVenta(Integer.MinValue)

                    linea.cantidad = dr.GetDecimal(subcampos("cantidad"))
                    linea.monto = dr.GetDecimal(subcampos("monto"))
                    linea.descuento = dr.GetDecimal(subcampos("descuento"))

                    linea.monto_dolares = dr.GetDecimal(subcampos("monto_dolares"))
                    linea.descuento_dolares = dr.GetDecimal(subcampos("descuento_dolares"))

                    linea.idRelacion = nuevo.id

                    ' A product id of 0 means a free-text line, so the description is copied
                    ' instead of the product.
                    If dr.GetInt32(subcampos("id_producto")) <> 0 Then
                        linea.producto = dr.GetInt32(subcampos("id_producto"))
                    Else
                        linea.descripcion = dr.GetString(subcampos("nombre"))
                    End If

                    ' The line is inserted with the original sale's fecha_contable, not the new
                    ' sale's.
                    linea.insert(cn, fecha_contable)
                End While

                dr.Close()

                Dim dr_lineas_impresion As Npgsql.NpgsqlDataReader = LineaVentaImpresion.reader_lineas(id, Me.es_dolarizada)

                'Se crean los items en los que estén definidos los subcampos
                Dim subcampos_impresion As New Dictionary(Of String, Integer)

                For i As Integer = 0 To dr_lineas_impresion.FieldCount - 1
                    subcampos_impresion(dr_lineas_impresion.GetName(i)) = i
                Next

                While dr_lineas_impresion.Read
                    Dim nlinea As New LineaVentaImpresion(Integer.MinValue)
                    nlinea.cantidad = dr_lineas_impresion.GetDecimal(subcampos_impresion("cantidad"))
                    nlinea.monto = dr_lineas_impresion.GetDecimal(subcampos_impresion("monto"))
                    nlinea.descuento = dr_lineas_impresion.GetDecimal(subcampos_impresion("descuento"))

                    ' monto_dolares and codigo go through the Nz_ helpers, so NULLs in those
                    ' columns are tolerated; the other columns are read with typed getters and
                    ' must not be NULL.
                    nlinea.monto_dolares = Nz_decimal(dr_lineas_impresion.GetValue(subcampos_impresion("monto_dolares")))
                    nlinea.descuento_dolares = dr_lineas_impresion.GetDecimal(subcampos_impresion("descuento_dolares"))

                    nlinea.idRelacion = nuevo.id
                    nlinea.codigo = Nz_string(dr_lineas_impresion.GetValue(subcampos_impresion("codigo")))
                    ' Printing descriptions pass through subirMeses, like concepto.
                    nlinea.descripcion = subirMeses(dr_lineas_impresion.GetString(subcampos_impresion("descripcion")))
                    nlinea.guardar(cn)
                End While

                dr_lineas_impresion.Close()


                ' Pasamos entregas al nuevo
                Dim dr_entregas As NpgsqlDataReader = EntregaVenta.lista_reader(id)
                ' Deliveries are reassigned to the new sale, not duplicated, so the original sale
                ' loses them.
                While dr_entregas.Read()
                    Dim entrega As New EntregaVenta(dr_entregas.GetInt32(0))
                    entrega.venta = nuevo.id
                    entrega.update(cn)
                End While
                dr_entregas.Close()

                'creamos las líneas del proyecto
                For Each row As DataRow In Me.lineas.Rows
                    Dim lineaProy As New LineaVentaProyecto(Integer.MinValue)
                    lineaProy.venta = nuevo.id
                    lineaProy.monto = Nz_decimal(row("monto"))
                    lineaProy.proyecto = Nz_integer(row("proyecto"))
                    lineaProy.guardar(cn)
                Next
            End If

            tr.Commit()

        Catch ex As Exception
            tr.Rollback()
            Throw
        Finally
            cn.Close()
        End Try
    End Sub
#End Region

#Region "Constructor"
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' padmin must exist before any setter runs, because every setter writes into it.
        padmin = New PropAdmin(Me, "ventas", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is set first so that cargar knows which row to load. Each column is then
                ' copied through its setter, which writes the same value back into padmin.
                Me.id = id
                padmin.cargar(c)
                Me.anulado = Convert.ToBoolean(padmin("anulado"))
                Me.apertura = Convert.ToBoolean(padmin("apertura"))
                Me.bodega = Convert.ToInt32(padmin("bodega"))
                Me.idReferenciaContacto = Convert.ToInt32(padmin("idReferenciaContacto"))
                Me.cobro_estimado = Convert.ToDateTime(padmin("cobro_estimado"))
                Me.comision = Convert.ToDecimal(padmin("comision"))
                Me.comision_tarjeta = Convert.ToDecimal(padmin("comision_tarjeta"))
                Me.concepto = Convert.ToString(padmin("concepto"))
                Me.descuento = Convert.ToDecimal(padmin("descuento"))
                Me.detalle_cheque = Convert.ToString(padmin("detalle_cheque"))
                Me.detalle_tarjeta = Convert.ToString(padmin("detalle_tarjeta"))
                Me.direccion = Convert.ToString(padmin("direccion"))
                Me.direccion_fiscal = Convert.ToString(padmin("direccion_fiscal"))
                Me.empresa = Convert.ToInt32(padmin("empresa"))
                Me.entrega_inmediata = Convert.ToBoolean(padmin("entrega_inmediata"))
                Me.enviada_por_correo = Convert.ToDateTime(padmin("enviada_por_correo"))
                Me.enviada_por_correo_usuario = Convert.ToString(padmin("enviada_por_correo_usuario"))
                Me.es_dolarizada = Convert.ToBoolean(padmin("es_dolarizada"))
                Me.es_exportacion = Convert.ToBoolean(padmin("es_exportacion"))
                Me.escenario = Convert.ToString(padmin("escenario"))
                Me.establecimiento = Convert.ToInt32(padmin("establecimiento"))
                Me.fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
                Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                Me.fel_nit_certificador = Convert.ToString(padmin("fel_nit_certificador"))
                Me.fel_nombre_certificador = Convert.ToString(padmin("fel_nombre_certificador"))
                Me.fel_numero = Convert.ToString(padmin("fel_numero"))
                Me.fel_serie = Convert.ToString(padmin("fel_serie"))
                Me.fel_timestamp_anulacion = Convert.ToDateTime(padmin("fel_timestamp_anulacion"))
                Me.fel_timestamp_certificador = Convert.ToDateTime(padmin("fel_timestamp_certificador"))
                Me.fel_timestamp_emision = Convert.ToDateTime(padmin("fel_timestamp_emision"))
                Me.fel_uuid = Convert.ToString(padmin("fel_uuid"))
                Me.fel_uuid_certificador = Convert.ToString(padmin("fel_uuid_certificador"))
                Me.fiscal = Convert.ToBoolean(padmin("fiscal"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.impresa = Convert.ToBoolean(padmin("impresa"))
                Me.iva = Convert.ToDecimal(padmin("iva"))
                Me.libro_iva = Convert.ToInt32(padmin("libro_iva"))
                Me.lista_precios = Convert.ToInt32(padmin("lista_precios"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
                Me.nit = Convert.ToString(padmin("nit"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.numero = Convert.ToString(padmin("numero"))
                Me.origen = Convert.ToInt32(padmin("origen"))
                Me.pago_cheque = Convert.ToDecimal(padmin("pago_cheque"))
                Me.pago_dolares = Convert.ToDecimal(padmin("pago_dolares"))
                Me.pago_efectivo = Convert.ToDecimal(padmin("pago_efectivo"))
                Me.pago_tarjeta = Convert.ToDecimal(padmin("pago_tarjeta"))
                Me.proveedor_tarjeta = Convert.ToString(padmin("proveedor_tarjeta"))
                Me.retencion = Convert.ToInt32(padmin("retencion"))
                Me.retencion_isr = Convert.ToInt32(padmin("retencion_isr"))
                Me.retenido = Convert.ToDecimal(padmin("retenido"))
                Me.rubro = Convert.ToInt32(padmin("rubro"))
                Me.serie = Convert.ToString(padmin("serie"))
                Me.serie_id = Convert.ToInt32(padmin("serie_id"))
                Me.solicitante = Convert.ToInt32(padmin("solicitante"))
                Me.tasa_dolares = Convert.ToDecimal(padmin("tasa_dolares"))
                Me.telefono = Convert.ToString(padmin("telefono"))
                ' Loaded after fiscal, so fiscal ends up derived from the document type; libro_iva
                ' was loaded while tipo_documento was still 0.
                Me.tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                Me.usuario = Convert.ToString(padmin("usuario"))
                Me.vence = Convert.ToInt32(padmin("vence"))
                Me.vendedor = Convert.ToInt32(padmin("vendedor"))
                Me.vuelto_dolares = Convert.ToDecimal(padmin("vuelto_dolares"))
                Me.vuelto_efectivo = Convert.ToDecimal(padmin("vuelto_efectivo"))

                ' Clears change tracking so the values just loaded do not count as edits;
                ' update(ignorarMes) then returns early until something changes.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        Else
            ' Defaults for a new sale. serie, numero, tipo_documento, libro_iva and every date
            ' except fecha_operacion are left for the caller to fill.
            Me.monto = 0
            Me.monto_dolares = 0
            Me.es_dolarizada = False
            Me.anulado = False
            Me.bodega = 0
            Me.vendedor = DORSANIA.Vendedor.Ninguno
            Me.usuario = ConnString.usuario
            Me.fiscal = True
            Me.apertura = False
            Me.comision = 0
            Me.pago_efectivo = 0
            Me.pago_cheque = 0
            Me.pago_tarjeta = 0
            Me.proveedor_tarjeta = ""
            Me.comision_tarjeta = 0
            Me.vuelto_efectivo = 0
            Me.vuelto_dolares = 0
            Me.descuento = 0
            Me.origen = OrigenesVentas.Mostrador
            Me.empresa = Sesion.empresa.id
            Me.pago_dolares = 0
            Me.impresa = False
            Me.fecha_operacion = Dal.Pg.Servidor.fecha(c)
            Me.lista_precios = 0
            Me.entrega_inmediata = True

            ' Starts from the session's VAT rate; a later calcularIva call or libro_iva assignment
            ' may replace it.
            Me.iva = Sesion.iva
            Me.es_exportacion = False

            Me.rubro = 0
            Me.retenido = 0
        End If
    End Sub

#End Region

#Region "Sql_Insert"
    Function sql_insert() As String
        Return padmin.sql_insert(True, False)
    End Function
#End Region

#Region "Obtener venta"
    Shared Function por_numero(ByVal serie As String, ByVal numero As String) As Venta
        Dim id As Integer = Nz_integer(scalar(String.Format(My.Resources.qry_venta_por_numero, fix(serie, True, False), fix(numero, True, False))))
        ' When no sale matches, the lookup yields 0 and the method returns Nothing.
        If id = 0 Then
            Return Nothing
        Else
            Return New Venta(id)
        End If
    End Function
#End Region

#Region "Libro Iva"
    Shared Function ultimoLibroIVA(ByVal serie As String) As Integer
        ' numero is compared as text, so zero-padded numbers such as those from siguiente sort
        ' correctly. A series with no sales, or a stored 0, falls back to the general parameter.
        Dim sql As String = "SELECT libro_iva FROM ventas WHERE serie={0} ORDER BY numero DESC LIMIT 1"

        Dim libro_iva As Integer = Nz_integer(scalar(String.Format(sql, fix(serie, True, False))))

        If libro_iva = 0 Then
            Return New ParametroGeneral().libro_iva_ventas
        End If

        Return libro_iva
    End Function
#End Region
#Region "Calcular Iva"
    'Actualiza el monto de iva con la tasa actual.
    Sub calcularIva()
        ' Precedence is receipts first, then the book, then exports, then the session rate. A
        ' small-taxpayer book therefore keeps 0.05 even on an export, because the Select returns
        ' before the export check.
        If tipo_documento = TiposDocumento.ReciboVenta Then
            iva = 0
            Return
        End If

        Select Case libro_iva
            Case LibroIva.Tipos.Ninguno, LibroIva.Tipos.VentasExento
                iva = 0
                Return
            Case LibroIva.Tipos.PequenoContribuyente
                iva = 0.05D
                Return
        End Select

        If es_exportacion Then
            iva = 0
            Return
        End If

        iva = Sesion.iva
    End Sub
#End Region

#Region "Detalle de impresión"
    Sub lineas_a_impresion()
        ' Appends one printing line per sale line, using the product's code and name or, for a
        ' free-text line, "--" and the line's own description. Existing printing lines are kept,
        ' so running this twice duplicates them.
        If total_lineas() = 0 Then
            Throw New Exception("La venta no tiene detalle.")
        End If

        Using cn As New NpgsqlConnection
            cn.ConnectionString = ConString
            cn.Open()

            Using t As NpgsqlTransaction = cn.BeginTransaction
                Dim cmd As NpgsqlCommand = cn.CreateCommand
                cmd.CommandText = String.Format(
                    "INSERT INTO lineas_ventas_impresion " &
                    "(venta, linea_venta, codigo, descripcion, cantidad, monto, descuento, monto_dolares, descuento_dolares) " &
                    "SELECT venta, lineas_ventas.id, COALESCE(productos.codigo, '--'), COALESCE(productos.nombre, lineas_ventas.descripcion), " &
                    "cantidad, monto, descuento, monto_dolares, descuento_dolares " &
                    "FROM lineas_ventas LEFT JOIN productos ON lineas_ventas.producto=productos.id " &
                    "WHERE venta={0}",
                                                fix(id, True, False))

                cmd.ExecuteNonQuery()
                t.Commit()
            End Using
        End Using
    End Sub

    Sub salidas_bodega_a_impresion()
        ' Appends the warehouse-exit lines of every project the sale is assigned to, dated up to
        ' fecha_emision, at the products' list prices and without discount. Products marked
        ' es_insumo are skipped.
        If lineas.Rows.Count = 0 Then
            Throw New Exception("La venta no tiene proyecto asignado.")
        End If

        Using cn As New NpgsqlConnection
            cn.ConnectionString = ConString
            cn.Open()

            Using t As NpgsqlTransaction = cn.BeginTransaction
                Dim cmd As NpgsqlCommand = cn.CreateCommand
                cmd.CommandText = String.Format(
                    "INSERT INTO lineas_ventas_impresion " &
                    "(venta, linea_salida_bodega, codigo, descripcion, cantidad, monto, descuento, monto_dolares, descuento_dolares) " &
                    "SELECT {0}, lineas_salida_bodega.id, productos.codigo, productos.nombre, " &
                    "lineas_salida_bodega.cantidad, productos.precio, 0, productos.precio_dolares, 0 " &
                    "FROM lineas_salida_bodega JOIN salidas_bodega ON lineas_salida_bodega.salida_bodega=salidas_bodega.id " &
                    "JOIN productos ON lineas_salida_bodega.producto=productos.id " &
                    "WHERE salidas_bodega.proyecto IN (SELECT DISTINCT proyecto FROM lineas_ventas_proyectos WHERE lineas_ventas_proyectos.venta={0}) " &
                    "AND salidas_bodega.fecha_emision <= {1} AND NOT productos.es_insumo",
                                                fix(id, True, False), fix(fecha_emision, True, False))

                cmd.ExecuteNonQuery()
                t.Commit()
            End Using
        End Using
    End Sub

    Sub hojas_trabajo_a_impresion()
        ' Appends the work sheets of the sale's projects up to fecha_emision, with hours as
        ' quantity and the price of the service's product.
        If lineas.Rows.Count = 0 Then
            Throw New Exception("La venta no tiene proyecto asignado.")
        End If

        Using cn As New NpgsqlConnection
            cn.ConnectionString = ConString
            cn.Open()

            Using t As NpgsqlTransaction = cn.BeginTransaction
                Dim cmd As NpgsqlCommand = cn.CreateCommand
                cmd.CommandText = String.Format(
                    "INSERT INTO lineas_ventas_impresion " &
                    "(venta, hoja_trabajo, codigo, descripcion, cantidad, monto, descuento, monto_dolares, descuento_dolares) " &
                    "SELECT {0}, hojas_trabajo.id, productos.codigo, productos.nombre, " &
                    "hojas_trabajo.horas, productos.precio, 0, productos.precio_dolares, 0 " &
                    "FROM hojas_trabajo JOIN (categorias_servicios JOIN productos ON categorias_servicios.servicio=productos.id) " &
                    "ON hojas_trabajo.servicio=categorias_servicios.id " &
                    "WHERE hojas_trabajo.proyecto IN (SELECT DISTINCT proyecto FROM lineas_ventas_proyectos WHERE lineas_ventas_proyectos.venta={0}) " &
                    "AND hojas_trabajo.fecha_emision <= {1} ",
                                                fix(id, True, False), fix(fecha_emision, True, False))

                cmd.ExecuteNonQuery()
                t.Commit()
            End Using
        End Using
    End Sub

    Sub subirOrdenLineaImpresion(idCampo)
        Dim sql As String

        ' Moves a printing line up through a database function; bajarOrdenLineaImpresion passes
        ' FALSE to move it down.
        sql = String.Format( _
            "SELECT cambiar_orden_linea_venta_impresion({0}, TRUE)", _
            fix(Nz_integer(idCampo), True, False))

        non_query(sql)
    End Sub

    Sub bajarOrdenLineaImpresion(idCampo)
        Dim sql As String

        sql = String.Format( _
            "SELECT cambiar_orden_linea_venta_impresion({0}, FALSE)", _
            fix(Nz_integer(idCampo), True, False))

        non_query(sql)
    End Sub
#End Region

#Region "Implements: IRepartibleEnProyectos"

    ''' <summary>
    ''' Returns an unsaved project line (Integer.MinValue); lineaProyecto below loads an existing
    ''' one by id.
    ''' </summary>
    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        Return New LineaVentaProyecto(Integer.MinValue)
    End Function

    Public Function lineaProyecto(ByVal id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return New LineaVentaProyecto(id_linea)
    End Function

#End Region

#Region "Implements: IEditableEspecial"

    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar

        ' Either till permission is enough. The form is built for the id argument, not for this
        ' instance.
        If Not (Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) Or Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral)) Then
            Throw New Exception("No tiene permitido editar Ventas (permisos de Caja o Caja General).")
        End If

        Return New EditarVentaOperacion(id, False)
    End Function
#End Region

#Region "Correo"
    ''' <summary>
    ''' The customer's collections e-mail is preferred over the general one; no customer gives an
    ''' empty string.
    ''' </summary>
    Function emailFEL() As String
        Dim contacto As Contacto = Me.ref_cliente

        If IsNothing(contacto) Then Return String.Empty

        If Not String.IsNullOrEmpty(contacto.email_contacto_cobros) Then
            Return contacto.email_contacto_cobros
        End If

        Return contacto.email
    End Function

    Sub enviarCorreo(destinatario As String)

        ' A missing or empty recipient raises FormatException before anything is built.
        If IsNothing(destinatario) Or String.IsNullOrEmpty(destinatario) Then
            Throw New Global.System.FormatException
        End If

        Using mail As New MailMessage

            ' Several recipients may be separated by semicolons, and each one is trimmed. An empty
            ' piece, such as the one after a trailing semicolon, makes MailAddress throw.
            If destinatario.Contains(";") Then
                Dim mails As String() = destinatario.Split(";"c)
                For Each dirElec As String In mails
                    mail.To.Add(New MailAddress(dirElec.Trim))
                Next
            Else
                mail.To.Add(New MailAddress(destinatario))
            End If

            ' The configured copy addresses are added as blind copies and split the same way.
            If Not String.IsNullOrEmpty(Sesion.parametros.smtp_cc) Then
                Dim cc As String = Sesion.parametros.smtp_cc
                If cc.Contains(";") Then
                    Dim mailsCC As String() = cc.Split(";"c)
                    For Each dirElec As String In mailsCC
                        mail.Bcc.Add(New MailAddress(dirElec.Trim))
                    Next
                Else
                    mail.Bcc.Add(New MailAddress(cc))
                End If
            End If

            mail.From = New MailAddress(Sesion.parametros.smtp_usuario)
            mail.Subject = Sesion.parametros.smtp_asunto
            mail.Body = Sesion.parametros.smtp_mensaje

            ' The attachment is the PDF that Fel.ventaPDF produces for this sale.
            mail.Attachments.Add(New Attachment(Fel.ventaPDF(Me)))

            Using smtpCliente As New SmtpClient
                smtpCliente.Host = Sesion.parametros.smtp_servidor


                smtpCliente.Port = Sesion.parametros.smtp_puerto
                smtpCliente.DeliveryMethod = SmtpDeliveryMethod.Network
                smtpCliente.UseDefaultCredentials = False
                smtpCliente.Credentials = New System.Net.NetworkCredential(Sesion.parametros.smtp_usuario, Sesion.parametros.smtp_password)
                smtpCliente.EnableSsl = True
                smtpCliente.Send(mail)
            End Using
        End Using

        ' Reached only when Send did not throw. The sending is recorded and saved with
        ' update(True), so the certified-document checks do not block it.
        Me.enviada_por_correo = Servidor.now
        Me.enviada_por_correo_usuario = ConnString.usuario
        Me.update(True)
    End Sub

#End Region


#Region "Implements: IIntegrable"
    ''' <summary>
    ''' Creates and saves an invoice for a contract. The series is the last one used for the
    ''' project, then for the customer, then anywhere. The customer supplies the name, NIT, address
    ''' and price list, and the parameters supply the book, origin, rate and due days. One
    ''' transaction writes the header, the contract's detail and printing lines, one project line
    ''' for the contract amount, and the contract's link to the sale; each step's error is rewrapped
    ''' with the step's name.
    ''' </summary>
    Public Shared Function generarParaContrato(idContrato As Integer, idProyecto As Integer, idCliente As Integer) As Venta
        Dim par As ParametroGeneral = Sesion.parametros

        Dim nueva As New Venta(Integer.MinValue)

        Dim id_serie As Integer = SerieVenta.ultimaDelProyecto(idProyecto)
        If id_serie = 0 Then id_serie = SerieVenta.ultimaDelCliente(idCliente)
        If id_serie = 0 Then id_serie = SerieVenta.ultimaUtilizada()
        Dim serie As New SerieVenta(id_serie)

        Dim cliente As New Contacto(idCliente)

        nueva.serie_id = serie.id
        nueva.serie = serie.serie

        nueva.tipo_documento = serie.tipo_documento
        nueva.libro_iva = par.libro_iva_ventas
        nueva.lista_precios = cliente.lista_precios
        nueva.origen = par.origen_venta
        nueva.empresa = Sesion.empresa.id
        nueva.es_dolarizada = False

        nueva.iva = TipoDocumento.iva(nueva.tipo_documento)
        nueva.tasa_dolares = par.tasa_dolares

        nueva.idReferenciaContacto = idCliente

        nueva.fecha_emision = Servidor.fecha()
        nueva.fecha_contable = nueva.fecha_emision
        nueva.fecha_operacion = nueva.fecha_emision
        nueva.usuario = ConnString.usuario
        nueva.bodega = serie.bodega

        nueva.establecimiento = Sesion.empresa.establecimiento
        nueva.direccion_fiscal = serie.direccion_fiscal
        ' The series' fiscal address is preferred, with the company's as the fallback.
        If String.IsNullOrEmpty(nueva.direccion_fiscal) Then
            nueva.direccion_fiscal = Sesion.empresa.direccion_fiscal
        End If

        nueva.nit = cliente.nit
        nueva.nombre = cliente.nombre_factura
        nueva.direccion = cliente.direccion_factura

        nueva.numero = Venta.siguiente(nueva.fecha_emision, nueva.tipo_documento, nueva.serie)
        nueva.vendedor = DORSANIA.Vendedor.Ninguno
        nueva.comision = 0
        nueva.vence = par.vencimiento

        Dim cn As New NpgsqlConnection(ConString)
        Dim tr As NpgsqlTransaction = Nothing

        Try
            Try
                cn.Open()
                tr = cn.BeginTransaction()

                'Se crea el documento
                nueva.guardar(cn)
            Catch ex As Exception
                Throw New Exception("Error al crear la venta:" & vbCrLf & ex.Message)
            End Try

            Dim contrato As New Contrato(idContrato)

            Try
                contrato.crearDetalle(cn, nueva.id)
                contrato.crearImpresion(cn, nueva.id)
            Catch ex As Exception
                Throw New Exception("Error al crear el detalle de la venta:" & vbCrLf & ex.Message)
            End Try

            Dim linea As New LineaVentaProyecto(Integer.MinValue)
            linea.venta = nueva.id
            linea.monto = contrato.monto
            linea.proyecto = idProyecto
            Try
                linea.guardar(cn)
            Catch ex As Exception
                Throw New Exception("Error al asociar proyecto a la venta:" & vbCrLf & ex.Message)
            End Try

            contrato.venta = nueva.id
            contrato.update(cn, True)

            tr.Commit()
        Catch
            ' tr is Nothing only if opening the connection or starting the transaction failed, in
            ' which case there is nothing to roll back.
            If tr IsNot Nothing Then tr.Rollback()
            Throw
        Finally
            cn.Close()
        End Try

        Return nueva

    End Function
#End Region

#Region "Detalle mínimo en la bitácora"
    ''' <summary>
    ''' Short text that identifies the sale in the audit log.
    ''' </summary>
    Function descripcion() As String Implements IBusinessObject.descripcion
        Return String.Format("la venta No.{0}-{1}", serie, numero)
    End Function
#End Region

#Region "Implements: IExportable"
    Public Property hijos() As List(Of IHijoImportableXls) Implements IImportableXls.hijos
        Get
            Return _hijosImportar
        End Get
        Set(value As List(Of IHijoImportableXls))
            _hijosImportar = value
        End Set
    End Property
    Private _hijosImportar As List(Of IHijoImportableXls)
#End Region

#Region "Implements: IImportable"
    Public Property crearReferenciaContacto As Boolean Implements IImportableXls.crearReferenciaContacto
    Public Property referenciaContacto As IReferenciaImportableXls Implements IImportableXls.referenciaContacto
#End Region

#Region "Implements: IPoliza"
    ''' <summary>
    ''' Entry lines of the sale from a resource query; new_linea below loads or creates a single
    ''' one.
    ''' </summary>
    Public Function reader_lineas() As NpgsqlDataReader Implements IPoliza.reader_lineas
        Return Query.reader(String.Format(My.Resources.qry_lineas_partida_venta, fix(id, True, False)))
    End Function

    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaVenta(id)
    End Function

    ''' <summary>
    ''' The debit goes to accounts receivable for a credit sale and to cash otherwise, for the
    ''' primary-currency total. generar_contra_partida then adds the credits, and the same line
    ''' object is reused for every entry.
    ''' </summary>
    Sub generar_lineas() Implements IPoliza.generar_lineas

        Dim asociaciones As New AsociacionGeneral

        Dim lp As New LineaPartidaVenta(Integer.MinValue)
        lp.padre = Me.id

        If Me.vence > 0 Then
            Me.insertar_linea(lp, asociaciones.cuentas_cobrar, Me.total_quetzales)
        Else
            Me.insertar_linea(lp, asociaciones.caja, Me.total_quetzales)
        End If

        Me.generar_contra_partida(lp)

    End Sub

    ''' <summary>
    ''' Builds the entry for a bank transaction matched to this sale; the lines hang from the
    ''' transaction (padre is its id), not from the sale.
    ''' </summary>
    Sub generar_lineas_banco(id_transaccion As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
        Dim tran As New Transaccion(id_transaccion)
        Dim lp As New LineaPartidaTransaccion(Integer.MinValue)
        lp.padre = id_transaccion

        Dim transaccion_venta As New TransaccionVenta(id_asociacion)

        Dim asociaciones As New AsociacionGeneral

        'Este escenario aplica aparición de diferencia de NC o dolares
        If transaccion_venta.monto < Me.total Then
            ' With a sale total of 1000 and a transaction of 950, 50 is debited to receivables.
            Me.insertar_linea(lp, asociaciones.cuentas_cobrar, Me.total - transaccion_venta.monto, 0)
        End If

        Me.generar_contra_partida(lp)
    End Sub


    Private Sub generar_contra_partida(linea As ILineaPoliza)
        Dim asociaciones As New AsociacionGeneral

        ' VAT payable is credited with total_iva_quetzales when the type carries VAT. The resource
        ' query then returns one row per income account, with the account in column 0 and the
        ' amount in column 1, and each amount is credited after banker's rounding.
        If Me.lleva_iva Then
            Me.insertar_linea(linea, asociaciones.iva_pagar, 0, Me.total_iva_quetzales)
        End If

        Dim dt_part As DataTable = Query.tabla(String.Format(My.Resources.qry_partida_ventas_generada, fix(id, True, False)), "tabla")

        For Each part_row As DataRow In dt_part.Rows
            Me.insertar_linea(linea, Nz_integer(part_row(0)), 0, Math.Round(Nz_decimal(part_row(1)), 2, MidpointRounding.ToEven))
        Next
    End Sub

    Private Sub insertar_linea(linea As ILineaPoliza, cuenta_contable As Integer, Optional debe As Decimal = 0, Optional haber As Decimal = 0)
        ' An unconfigured account (Integer.MinValue) skips the line without any message. Amounts
        ' are rounded to cents half-to-even: 2.345 becomes 2.34 and 2.355 becomes 2.36.
        If cuenta_contable = Integer.MinValue Then Return

        linea.debe = Math.Round(debe, 2, MidpointRounding.ToEven)
        linea.haber = Math.Round(haber, 2, MidpointRounding.ToEven)
        linea.cuenta_contable = cuenta_contable
        linea.insert()
    End Sub

#End Region

End Class
