Imports Npgsql

''' <summary>
''' This class holds the company-wide settings row of table parametros, with one property per
''' column. Creating an instance reads that row from the database, or inserts one with defaults if
''' loading raises Dal.Exception, so it needs a reachable database.
''' </summary>
Public Class ParametroGeneral

#Region "Propiedades"
  ''' <summary>
  ''' This tracks the column values for table public.parametros. It is created in Sub New, before
  ''' any setter runs.
  ''' </summary>
  Private padmin As Dal.Pg.PropAdmin
  ''' <summary>
  ''' Each instance has its own connection, created with the field and opened only for the length of
  ''' each database call. update(), delete() and the constructor each close it in a Finally block.
  ''' </summary>
  Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

  ''' <summary>
  ''' Every setting follows this pattern. The Dal.Prop column name, the padmin.item key in the
  ''' setter and the key read in Sub New must be the same string. The getter reads only the backing
  ''' field, so a value written straight into padmin is not visible through the property.
  ''' </summary>
  <Dal.Prop("activar_libros", "bool")>
  Public Property activar_libros As Boolean
    Get
      ' Reading a setting never touches the database. It returns the value from the last load or
      ' setter call on this instance, even if the stored row has changed since the instance was
      ' built.
      Return _activar_libros
    End Get
    Set(value As Boolean)
      ' padmin is written before the backing field, so if padmin.item throws, the exception leaves
      ' before _activar_libros changes. A failed set therefore never leaves the field ahead of
      ' padmin.
      padmin.item("activar_libros") = value
      _activar_libros = value
    End Set
  End Property
  ''' <summary>
  ''' Boolean backing fields start as False. On the insert path this one is also set to False
  ''' explicitly, so the field and padmin agree from the start.
  ''' </summary>
  Private _activar_libros As Boolean

  ''' <summary>
  ''' Across this class the second attribute argument pairs with the property type: bool with
  ''' Boolean, int4 with Integer, numeric with Decimal, and text or varchar with String. If one is
  ''' changed without the other, the Convert call in Sub New and the column type no longer match.
  ''' </summary>
  <Dal.Prop("activar_vehiculos", "bool")>
  Public Property activar_vehiculos As Boolean
    Get
      Return _activar_vehiculos
    End Get
    Set(value As Boolean)
      padmin.item("activar_vehiculos") = value
      _activar_vehiculos = value
    End Set
  End Property
  Private _activar_vehiculos As Boolean

  ''' <summary>
  ''' This is declared text, while campo_estandar_agregar_productos and carpeta_imagenes_documentos
  ''' are varchar. All three are read through Convert.ToString, so the difference matters only to
  ''' the column, not to this class.
  ''' </summary>
  <Dal.Prop("afiliacion_iva", "text")>
  Public Property afiliacion_iva As String
    Get
      Return _afiliacion_iva
    End Get
    Set(value As String)
      ' On the insert path this setter receives Fel.AfiliacionIVA.General, so that member has to
      ' be assignable to a String.
      padmin.item("afiliacion_iva") = value
      _afiliacion_iva = value
    End Set
  End Property
  Private _afiliacion_iva As String

  <Dal.Prop("agente_retenedor_iva", "bool")>
  Public Property agente_retenedor_iva As Boolean
    Get
      Return _agente_retenedor_iva
    End Get
    Set(value As Boolean)
      padmin.item("agente_retenedor_iva") = value
      _agente_retenedor_iva = value
    End Set
  End Property
  Private _agente_retenedor_iva As Boolean

  <Dal.Prop("campo_estandar_agregar_productos", "varchar")>
  Public Property campo_estandar_agregar_productos As String
    Get
      Return _campo_estandar_agregar_productos
    End Get
    Set(value As String)
      padmin.item("campo_estandar_agregar_productos") = value
      _campo_estandar_agregar_productos = value
    End Set
  End Property
  ''' <summary>
  ''' This setting gets no default on the insert path, so there it stays Nothing. After a successful
  ''' load it is at least an empty string. Code reading it should accept both.
  ''' </summary>
  Private _campo_estandar_agregar_productos As String

  <Dal.Prop("carpeta_imagenes_documentos", "varchar")>
  Public Property carpeta_imagenes_documentos As String
    Get
      Return _carpeta_imagenes_documentos
    End Get
    Set(value As String)
      padmin.item("carpeta_imagenes_documentos") = value
      _carpeta_imagenes_documentos = value
    End Set
  End Property
  Private _carpeta_imagenes_documentos As String

  ''' <summary>
  ''' On the insert path this receives a Fel.Certificadores member. It and afiliacion_iva are the
  ''' only String settings given a default there.
  ''' </summary>
  <Dal.Prop("certificador", "text")>
  Public Property certificador As String
    Get
      Return _certificador
    End Get
    Set(value As String)
      padmin.item("certificador") = value
      _certificador = value
    End Set
  End Property
  Private _certificador As String

  <Dal.Prop("costeo_ultima_compra", "bool")>
  Public Property costeo_ultima_compra As Boolean
    Get
      Return _costeo_ultima_compra
    End Get
    Set(value As Boolean)
      padmin.item("costeo_ultima_compra") = value
      _costeo_ultima_compra = value
    End Set
  End Property
  Private _costeo_ultima_compra As Boolean

  ''' <summary>
  ''' This is one of two Integer settings whose insert-path default is the literal 2. The other is
  ''' regimen_isr.
  ''' </summary>
  <Dal.Prop("decimales_precio_unitario_ventas", "int4")>
  Public Property decimales_precio_unitario_ventas As Integer
    Get
      Return _decimales_precio_unitario_ventas
    End Get
    Set(value As Integer)
      padmin.item("decimales_precio_unitario_ventas") = value
      _decimales_precio_unitario_ventas = value
    End Set
  End Property
  Private _decimales_precio_unitario_ventas As Integer

  <Dal.Prop("default_abierto", "bool")>
  Public Property default_abierto As Boolean
    Get
      Return _default_abierto
    End Get
    Set(value As Boolean)
      padmin.item("default_abierto") = value
      _default_abierto = value
    End Set
  End Property
  Private _default_abierto As Boolean

  <Dal.Prop("dia_limite_descuentos_proyectos", "int4")>
  Public Property dia_limite_descuentos_proyectos As Integer
    Get
      Return _dia_limite_descuentos_proyectos
    End Get
    Set(value As Integer)
      padmin.item("dia_limite_descuentos_proyectos") = value
      _dia_limite_descuentos_proyectos = value
    End Set
  End Property
  Private _dia_limite_descuentos_proyectos As Integer

  <Dal.Prop("es_sucursal", "bool")>
  Public Property es_sucursal As Boolean
    Get
      Return _es_sucursal
    End Get
    Set(value As Boolean)
      padmin.item("es_sucursal") = value
      _es_sucursal = value
    End Set
  End Property
  Private _es_sucursal As Boolean

  ''' <summary>
  ''' fel_app_token, fel_clave, fel_cliente, fel_url and fel_usuario follow the same text pattern.
  ''' None is checked for emptiness in this class, so code that uses them must handle an empty
  ''' string from a loaded row or Nothing after an insert.
  ''' </summary>
  <Dal.Prop("fel_app_token", "text")>
  Public Property fel_app_token As String
    Get
      Return _fel_app_token
    End Get
    Set(value As String)
      padmin.item("fel_app_token") = value
      _fel_app_token = value
    End Set
  End Property
  Private _fel_app_token As String

  <Dal.Prop("fel_clave", "text")>
  Public Property fel_clave As String
    Get
      Return _fel_clave
    End Get
    Set(value As String)
      padmin.item("fel_clave") = value
      _fel_clave = value
    End Set
  End Property
  Private _fel_clave As String

  <Dal.Prop("fel_cliente", "text")>
  Public Property fel_cliente As String
    Get
      Return _fel_cliente
    End Get
    Set(value As String)
      padmin.item("fel_cliente") = value
      _fel_cliente = value
    End Set
  End Property
  Private _fel_cliente As String

  <Dal.Prop("fel_url", "text")>
  Public Property fel_url As String
    Get
      Return _fel_url
    End Get
    Set(value As String)
      padmin.item("fel_url") = value
      _fel_url = value
    End Set
  End Property
  Private _fel_url As String

  <Dal.Prop("fel_usuario", "text")>
  Public Property fel_usuario As String
    Get
      Return _fel_usuario
    End Get
    Set(value As String)
      padmin.item("fel_usuario") = value
      _fel_usuario = value
    End Set
  End Property
  Private _fel_usuario As String

  ''' <summary>
  ''' Sub New assigns 1 here before the load, then overwrites it with the stored id when the row
  ''' loads.
  ''' </summary>
  <Dal.Prop("id", "int4", True, True, "parametros_id_seq")>
  Public Property id As Integer
    Get
      ' After construction this holds the stored id when the row loaded. On the insert path it
      ' holds the 1 assigned in Sub New, unless padmin.insert changes the property itself.
      Return _id
    End Get
    Set(value As Integer)
      ' Like every setter, this writes into padmin. The id = 1 in Sub New is therefore recorded
      ' there before cargar runs, and reset_modificado clears the changed state only at the end of
      ' either path.
      padmin.item("id") = value
      _id = value
    End Set
  End Property
  ''' <summary>
  ''' Only id's Dal.Prop carries two extra True flags and a sequence name. parametros_id_seq follows
  ''' PostgreSQL's table_column_seq naming for a serial column. How the flags are used is decided by
  ''' Dal.Prop and PropAdmin.
  ''' </summary>
  Private _id As Integer

  <Dal.Prop("imprimir_partidas_asociados_transaccion", "bool")>
  Public Property imprimir_partidas_asociados_transaccion As Boolean
    Get
      Return _imprimir_partidas_asociados_transaccion
    End Get
    Set(value As Boolean)
      padmin.item("imprimir_partidas_asociados_transaccion") = value
      _imprimir_partidas_asociados_transaccion = value
    End Set
  End Property
  Private _imprimir_partidas_asociados_transaccion As Boolean

  <Dal.Prop("libro_default_en_compras", "bool")>
  Public Property libro_default_en_compras As Boolean
    Get
      Return _libro_default_en_compras
    End Get
    Set(value As Boolean)
      padmin.item("libro_default_en_compras") = value
      _libro_default_en_compras = value
    End Set
  End Property
  Private _libro_default_en_compras As Boolean

  <Dal.Prop("libro_iva_ventas", "int4")>
  Public Property libro_iva_ventas As Integer
    Get
      Return _libro_iva_ventas
    End Get
    Set(value As Integer)
      padmin.item("libro_iva_ventas") = value
      _libro_iva_ventas = value
    End Set
  End Property
  Private _libro_iva_ventas As Integer

  ''' <summary>
  ''' On the insert path this Decimal receives LimitesDescuentoProductos.DESACTIVADO, so its numeric
  ''' value comes from that member and has to convert to Decimal.
  ''' </summary>
  <Dal.Prop("limite_descuento_porcentaje_catalogo", "numeric")>
  Public Property limite_descuento_porcentaje_catalogo As Decimal
    Get
      Return _limite_descuento_porcentaje_catalogo
    End Get
    Set(value As Decimal)
      padmin.item("limite_descuento_porcentaje_catalogo") = value
      _limite_descuento_porcentaje_catalogo = value
    End Set
  End Property
  Private _limite_descuento_porcentaje_catalogo As Decimal

  ''' <summary>
  ''' The Catch block sets this to an explicit 0, the same value the field starts with, so that the
  ''' key goes through the setter into padmin.
  ''' </summary>
  <Dal.Prop("lista_precios_general", "int4")>
  Public Property lista_precios_general As Integer
    Get
      Return _lista_precios_general
    End Get
    Set(value As Integer)
      padmin.item("lista_precios_general") = value
      _lista_precios_general = value
    End Set
  End Property
  Private _lista_precios_general As Integer

  <Dal.Prop("mostrar_administrativo_estados_financieros", "bool")>
  Public Property mostrar_administrativo_estados_financieros As Boolean
    Get
      Return _mostrar_administrativo_estados_financieros
    End Get
    Set(value As Boolean)
      padmin.item("mostrar_administrativo_estados_financieros") = value
      _mostrar_administrativo_estados_financieros = value
    End Set
  End Property
  Private _mostrar_administrativo_estados_financieros As Boolean

  <Dal.Prop("mostrar_observaciones_en_lugar_de_detalles_en_ventas", "bool")>
  Public Property mostrar_observaciones_en_lugar_de_detalles_en_ventas As Boolean
    Get
      Return _mostrar_observaciones_en_lugar_de_detalles_en_ventas
    End Get
    Set(value As Boolean)
      padmin.item("mostrar_observaciones_en_lugar_de_detalles_en_ventas") = value
      _mostrar_observaciones_en_lugar_de_detalles_en_ventas = value
    End Set
  End Property
  Private _mostrar_observaciones_en_lugar_de_detalles_en_ventas As Boolean

  <Dal.Prop("no_facturar_cobro_parcial_proyectos", "bool")>
  Public Property no_facturar_cobro_parcial_proyectos As Boolean
    Get
      Return _no_facturar_cobro_parcial_proyectos
    End Get
    Set(value As Boolean)
      padmin.item("no_facturar_cobro_parcial_proyectos") = value
      _no_facturar_cobro_parcial_proyectos = value
    End Set
  End Property
  Private _no_facturar_cobro_parcial_proyectos As Boolean

  ''' <summary>
  ''' On the insert path this Integer receives OrigenesVentas.Mostrador. Its stored number is
  ''' whatever that member converts to.
  ''' </summary>
  <Dal.Prop("origen_venta", "int4")>
  Public Property origen_venta As Integer
    Get
      Return _origen_venta
    End Get
    Set(value As Integer)
      padmin.item("origen_venta") = value
      _origen_venta = value
    End Set
  End Property
  Private _origen_venta As Integer

  ''' <summary>
  ''' pdf_fel_agrupar and pdf_fel_carpeta are text settings with no insert-path default.
  ''' </summary>
  <Dal.Prop("pdf_fel_agrupar", "text")>
  Public Property pdf_fel_agrupar As String
    Get
      Return _pdf_fel_agrupar
    End Get
    Set(value As String)
      padmin.item("pdf_fel_agrupar") = value
      _pdf_fel_agrupar = value
    End Set
  End Property
  Private _pdf_fel_agrupar As String

  <Dal.Prop("pdf_fel_carpeta", "text")>
  Public Property pdf_fel_carpeta As String
    Get
      Return _pdf_fel_carpeta
    End Get
    Set(value As String)
      padmin.item("pdf_fel_carpeta") = value
      _pdf_fel_carpeta = value
    End Set
  End Property
  Private _pdf_fel_carpeta As String

  <Dal.Prop("precios_en_dolares", "bool")>
  Public Property precios_en_dolares As Boolean
    Get
      Return _precios_en_dolares
    End Get
    Set(value As Boolean)
      padmin.item("precios_en_dolares") = value
      _precios_en_dolares = value
    End Set
  End Property
  Private _precios_en_dolares As Boolean

  <Dal.Prop("preferir_nombre_factura", "bool")>
  Public Property preferir_nombre_factura As Boolean
    Get
      Return _preferir_nombre_factura
    End Get
    Set(value As Boolean)
      padmin.item("preferir_nombre_factura") = value
      _preferir_nombre_factura = value
    End Set
  End Property
  Private _preferir_nombre_factura As Boolean

  ''' <summary>
  ''' This is the first of seven presupuesto_cotizacion_ Decimal settings. Like every property here
  ''' they are declared in alphabetical order, and Sub New reads them in the same order, which makes
  ''' a missing assignment easy to spot.
  ''' </summary>
  <Dal.Prop("presupuesto_cotizacion_aduanales", "numeric")>
  Public Property presupuesto_cotizacion_aduanales As Decimal
    Get
      Return _presupuesto_cotizacion_aduanales
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_aduanales") = value
      _presupuesto_cotizacion_aduanales = value
    End Set
  End Property
  Private _presupuesto_cotizacion_aduanales As Decimal

  <Dal.Prop("presupuesto_cotizacion_arancel", "numeric")>
  Public Property presupuesto_cotizacion_arancel As Decimal
    Get
      Return _presupuesto_cotizacion_arancel
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_arancel") = value
      _presupuesto_cotizacion_arancel = value
    End Set
  End Property
  Private _presupuesto_cotizacion_arancel As Decimal

  <Dal.Prop("presupuesto_cotizacion_cop", "numeric")>
  Public Property presupuesto_cotizacion_cop As Decimal
    Get
      Return _presupuesto_cotizacion_cop
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_cop") = value
      _presupuesto_cotizacion_cop = value
    End Set
  End Property
  Private _presupuesto_cotizacion_cop As Decimal

  <Dal.Prop("presupuesto_cotizacion_descuento", "numeric")>
  Public Property presupuesto_cotizacion_descuento As Decimal
    Get
      Return _presupuesto_cotizacion_descuento
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_descuento") = value
      _presupuesto_cotizacion_descuento = value
    End Set
  End Property
  Private _presupuesto_cotizacion_descuento As Decimal

  <Dal.Prop("presupuesto_cotizacion_envio", "numeric")>
  Public Property presupuesto_cotizacion_envio As Decimal
    Get
      Return _presupuesto_cotizacion_envio
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_envio") = value
      _presupuesto_cotizacion_envio = value
    End Set
  End Property
  Private _presupuesto_cotizacion_envio As Decimal

  <Dal.Prop("presupuesto_cotizacion_iva", "numeric")>
  Public Property presupuesto_cotizacion_iva As Decimal
    Get
      Return _presupuesto_cotizacion_iva
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_iva") = value
      _presupuesto_cotizacion_iva = value
    End Set
  End Property
  Private _presupuesto_cotizacion_iva As Decimal

  <Dal.Prop("presupuesto_cotizacion_margen", "numeric")>
  Public Property presupuesto_cotizacion_margen As Decimal
    Get
      Return _presupuesto_cotizacion_margen
    End Get
    Set(value As Decimal)
      padmin.item("presupuesto_cotizacion_margen") = value
      _presupuesto_cotizacion_margen = value
    End Set
  End Property
  Private _presupuesto_cotizacion_margen As Decimal

  ''' <summary>
  ''' On the insert path this is set to 2, a literal rather than a named constant.
  ''' </summary>
  <Dal.Prop("regimen_isr", "int4")>
  Public Property regimen_isr As Integer
    Get
      Return _regimen_isr
    End Get
    Set(value As Integer)
      padmin.item("regimen_isr") = value
      _regimen_isr = value
    End Set
  End Property
  Private _regimen_isr As Integer

  <Dal.Prop("requerir_cliente_en_ventas", "bool")>
  Public Property requerir_cliente_en_ventas As Boolean
    Get
      Return _requerir_cliente_en_ventas
    End Get
    Set(value As Boolean)
      padmin.item("requerir_cliente_en_ventas") = value
      _requerir_cliente_en_ventas = value
    End Set
  End Property
  Private _requerir_cliente_en_ventas As Boolean

  <Dal.Prop("requerir_detalle_en_contratos_proyectos", "bool")>
  Public Property requerir_detalle_en_contratos_proyectos As Boolean
    Get
      Return _requerir_detalle_en_contratos_proyectos
    End Get
    Set(value As Boolean)
      padmin.item("requerir_detalle_en_contratos_proyectos") = value
      _requerir_detalle_en_contratos_proyectos = value
    End Set
  End Property
  Private _requerir_detalle_en_contratos_proyectos As Boolean

  <Dal.Prop("requerir_existencias_al_vender", "bool")>
  Public Property requerir_existencias_al_vender As Boolean
    Get
      Return _requerir_existencias_al_vender
    End Get
    Set(value As Boolean)
      padmin.item("requerir_existencias_al_vender") = value
      _requerir_existencias_al_vender = value
    End Set
  End Property
  Private _requerir_existencias_al_vender As Boolean

  <Dal.Prop("requerir_proveedor_en_compras_credito", "bool")>
  Public Property requerir_proveedor_en_compras_credito As Boolean
    Get
      Return _requerir_proveedor_en_compras_credito
    End Get
    Set(value As Boolean)
      padmin.item("requerir_proveedor_en_compras_credito") = value
      _requerir_proveedor_en_compras_credito = value
    End Set
  End Property
  Private _requerir_proveedor_en_compras_credito As Boolean

  <Dal.Prop("requerir_proyecto_en_ventas", "bool")>
  Public Property requerir_proyecto_en_ventas As Boolean
    Get
      Return _requerir_proyecto_en_ventas
    End Get
    Set(value As Boolean)
      padmin.item("requerir_proyecto_en_ventas") = value
      _requerir_proyecto_en_ventas = value
    End Set
  End Property
  Private _requerir_proyecto_en_ventas As Boolean

  ''' <summary>
  ''' Each of the six rubro_ int4 settings gets an explicit 0 in the Catch block.
  ''' </summary>
  <Dal.Prop("rubro_boletas_sueldos", "int4")>
  Public Property rubro_boletas_sueldos As Integer
    Get
      Return _rubro_boletas_sueldos
    End Get
    Set(value As Integer)
      padmin.item("rubro_boletas_sueldos") = value
      _rubro_boletas_sueldos = value
    End Set
  End Property
  Private _rubro_boletas_sueldos As Integer

  <Dal.Prop("rubro_facturas_especiales", "int4")>
  Public Property rubro_facturas_especiales As Integer
    Get
      Return _rubro_facturas_especiales
    End Get
    Set(value As Integer)
      padmin.item("rubro_facturas_especiales") = value
      _rubro_facturas_especiales = value
    End Set
  End Property
  Private _rubro_facturas_especiales As Integer

  <Dal.Prop("rubro_gastos", "int4")>
  Public Property rubro_gastos As Integer
    Get
      Return _rubro_gastos
    End Get
    Set(value As Integer)
      padmin.item("rubro_gastos") = value
      _rubro_gastos = value
    End Set
  End Property
  Private _rubro_gastos As Integer

  <Dal.Prop("rubro_hojas", "int4")>
  Public Property rubro_hojas As Integer
    Get
      Return _rubro_hojas
    End Get
    Set(value As Integer)
      padmin.item("rubro_hojas") = value
      _rubro_hojas = value
    End Set
  End Property
  Private _rubro_hojas As Integer

  <Dal.Prop("rubro_retenciones", "int4")>
  Public Property rubro_retenciones As Integer
    Get
      Return _rubro_retenciones
    End Get
    Set(value As Integer)
      padmin.item("rubro_retenciones") = value
      _rubro_retenciones = value
    End Set
  End Property
  Private _rubro_retenciones As Integer

  <Dal.Prop("rubro_salidas", "int4")>
  Public Property rubro_salidas As Integer
    Get
      Return _rubro_salidas
    End Get
    Set(value As Integer)
      padmin.item("rubro_salidas") = value
      _rubro_salidas = value
    End Set
  End Property
  Private _rubro_salidas As Integer

  <Dal.Prop("serie_proyectos", "int4")>
  Public Property serie_proyectos As Integer
    Get
      Return _serie_proyectos
    End Get
    Set(value As Integer)
      padmin.item("serie_proyectos") = value
      _serie_proyectos = value
    End Set
  End Property
  Private _serie_proyectos As Integer

  ''' <summary>
  ''' The seven smtp_ settings get no insert-path default. smtp_puerto is the only Integer among
  ''' them, and the other six are text.
  ''' </summary>
  <Dal.Prop("smtp_asunto", "text")>
  Public Property smtp_asunto As String
    Get
      Return _smtp_asunto
    End Get
    Set(value As String)
      padmin.item("smtp_asunto") = value
      _smtp_asunto = value
    End Set
  End Property
  Private _smtp_asunto As String

  <Dal.Prop("smtp_cc", "text")>
  Public Property smtp_cc As String
    Get
      Return _smtp_cc
    End Get
    Set(value As String)
      padmin.item("smtp_cc") = value
      _smtp_cc = value
    End Set
  End Property
  Private _smtp_cc As String

  <Dal.Prop("smtp_mensaje", "text")>
  Public Property smtp_mensaje As String
    Get
      Return _smtp_mensaje
    End Get
    Set(value As String)
      padmin.item("smtp_mensaje") = value
      _smtp_mensaje = value
    End Set
  End Property
  Private _smtp_mensaje As String

  ''' <summary>
  ''' This is held as a plain String, both in the backing field and in padmin, like every other text
  ''' setting.
  ''' </summary>
  <Dal.Prop("smtp_password", "text")>
  Public Property smtp_password As String
    Get
      Return _smtp_password
    End Get
    Set(value As String)
      padmin.item("smtp_password") = value
      _smtp_password = value
    End Set
  End Property
  Private _smtp_password As String

  <Dal.Prop("smtp_puerto", "int4")>
  Public Property smtp_puerto As Integer
    Get
      Return _smtp_puerto
    End Get
    Set(value As Integer)
      padmin.item("smtp_puerto") = value
      _smtp_puerto = value
    End Set
  End Property
  Private _smtp_puerto As Integer

  <Dal.Prop("smtp_servidor", "text")>
  Public Property smtp_servidor As String
    Get
      Return _smtp_servidor
    End Get
    Set(value As String)
      padmin.item("smtp_servidor") = value
      _smtp_servidor = value
    End Set
  End Property
  Private _smtp_servidor As String

  <Dal.Prop("smtp_usuario", "text")>
  Public Property smtp_usuario As String
    Get
      Return _smtp_usuario
    End Get
    Set(value As String)
      padmin.item("smtp_usuario") = value
      _smtp_usuario = value
    End Set
  End Property
  Private _smtp_usuario As String

  <Dal.Prop("surtir_bodegas_en_detalle_compras", "bool")>
  Public Property surtir_bodegas_en_detalle_compras As Boolean
    Get
      Return _surtir_bodegas_en_detalle_compras
    End Get
    Set(value As Boolean)
      padmin.item("surtir_bodegas_en_detalle_compras") = value
      _surtir_bodegas_en_detalle_compras = value
    End Set
  End Property
  Private _surtir_bodegas_en_detalle_compras As Boolean

  <Dal.Prop("tarjeta_regalo", "bool")>
  Public Property tarjeta_regalo As Boolean
    Get
      Return _tarjeta_regalo
    End Get
    Set(value As Boolean)
      padmin.item("tarjeta_regalo") = value
      _tarjeta_regalo = value
    End Set
  End Property
  Private _tarjeta_regalo As Boolean

  ''' <summary>
  ''' On the insert path this is set to 8D. It is one of three Decimal settings given a default
  ''' there, with limite_descuento_porcentaje_catalogo and tasa_iva.
  ''' </summary>
  <Dal.Prop("tasa_dolares", "numeric")>
  Public Property tasa_dolares As Decimal
    Get
      Return _tasa_dolares
    End Get
    Set(value As Decimal)
      padmin.item("tasa_dolares") = value
      _tasa_dolares = value
    End Set
  End Property
  Private _tasa_dolares As Decimal

  <Dal.Prop("tasa_iva", "numeric")>
  Public Property tasa_iva As Decimal
    Get
      Return _tasa_iva
    End Get
    Set(value As Decimal)
      padmin.item("tasa_iva") = value
      _tasa_iva = value
    End Set
  End Property
  Private _tasa_iva As Decimal

  ''' <summary>
  ''' texto_nic and texto_niif are text settings with no insert-path default.
  ''' </summary>
  <Dal.Prop("texto_nic", "text")>
  Public Property texto_nic As String
    Get
      Return _texto_nic
    End Get
    Set(value As String)
      padmin.item("texto_nic") = value
      _texto_nic = value
    End Set
  End Property
  Private _texto_nic As String

  <Dal.Prop("texto_niif", "text")>
  Public Property texto_niif As String
    Get
      Return _texto_niif
    End Get
    Set(value As String)
      padmin.item("texto_niif") = value
      _texto_niif = value
    End Set
  End Property
  Private _texto_niif As String

  ''' <summary>
  ''' On the insert path this Integer receives TipoEntrega.Tipos.Inmediata. The value stored is that
  ''' member's Integer value.
  ''' </summary>
  <Dal.Prop("tipo_entrega", "int4")>
  Public Property tipo_entrega As Integer
    Get
      Return _tipo_entrega
    End Get
    Set(value As Integer)
      padmin.item("tipo_entrega") = value
      _tipo_entrega = value
    End Set
  End Property
  Private _tipo_entrega As Integer

  ''' <summary>
  ''' On the insert path this Integer receives TiposDocumento.FacturaVenta, converted to Integer.
  ''' </summary>
  <Dal.Prop("tipodoc_ventas", "int4")>
  Public Property tipodoc_ventas As Integer
    Get
      Return _tipodoc_ventas
    End Get
    Set(value As Integer)
      padmin.item("tipodoc_ventas") = value
      _tipodoc_ventas = value
    End Set
  End Property
  Private _tipodoc_ventas As Integer

  <Dal.Prop("usar_grupos_categorias", "bool")>
  Public Property usar_grupos_categorias As Boolean
    Get
      Return _usar_grupos_categorias
    End Get
    Set(value As Boolean)
      padmin.item("usar_grupos_categorias") = value
      _usar_grupos_categorias = value
    End Set
  End Property
  Private _usar_grupos_categorias As Boolean

  <Dal.Prop("usar_lector", "bool")>
  Public Property usar_lector As Boolean
    Get
      Return _usar_lector
    End Get
    Set(value As Boolean)
      padmin.item("usar_lector") = value
      _usar_lector = value
    End Set
  End Property
  Private _usar_lector As Boolean

  ''' <summary>
  ''' This is the last property in alphabetical order. Its assignment in Sub New is the last one
  ''' before reset_modificado.
  ''' </summary>
  <Dal.Prop("vencimiento", "int4")>
  Public Property vencimiento As Integer
    Get
      Return _vencimiento
    End Get
    Set(value As Integer)
      padmin.item("vencimiento") = value
      _vencimiento = value
    End Set
  End Property
  Private _vencimiento As Integer

#End Region

#Region "Funciones"

  ''' <summary>
  ''' Nothing happens, and no connection is opened, unless padmin.dirty is set. The Finally closes c
  ''' even when Open or the write throws, and the exception still reaches the caller. The same
  ''' connection object is reopened on each call.
  ''' </summary>
  Public Sub update()
    ' Sub New ends with reset_modificado on both paths. On a fresh instance, dirty therefore
    ' reflects only what happened to padmin after construction.
    If padmin.dirty Then
      Try
        ' The Open is inside the Try, so the Finally closes c even if opening fails.
        c.Open()
        ' PropAdmin receives the open connection and performs the write. This class builds no SQL
        ' of its own and does not call reset_modificado afterwards, so whether dirty clears is
        ' left to padmin.update.
        padmin.update(c)

      Finally
        ' This leaves c closed between calls, the same state the constructor leaves it in.
        c.Close()

      End Try
    End If
  End Sub

  ''' <summary>
  ''' The delete is wrapped in an Open/Close like update(), but without a dirty check. The
  ''' properties keep their values afterwards.
  ''' </summary>
  Public Sub delete()

    Try
      ' As in update(), the Open sits inside the Try, so a failed Open still reaches the Finally.
      c.Open()

      ' Which row is removed is decided by padmin. This method passes only the connection.
      padmin.delete(c)

    Finally
      c.Close()

    End Try
  End Sub

  ''' <summary>
  ''' Unlike update and delete, this neither opens nor closes c. It relies on c already being open,
  ''' which holds when the constructor calls it.
  ''' </summary>
  Public Sub insert()
    ' The second argument is passed as True. This method neither checks dirty nor clears it, which
    ' is why Sub New calls reset_modificado right after insert().
    padmin.insert(c, True)
  End Sub

  ''' <summary>
  ''' Constructing an instance always goes to the database. It loads the settings row, or, if
  ''' loading raises Dal.Exception, assigns defaults and inserts a new row. Any other exception,
  ''' such as a failed c.Open() or a failed conversion, leaves the constructor, and no instance is
  ''' created.
  ''' </summary>
  Sub New()
    ' This must run before any property is assigned. Every setter writes through padmin and would
    ' throw NullReferenceException while padmin is still Nothing.
    padmin = New Dal.Pg.PropAdmin(Me, "parametros", "public")

    ' id is the only property assigned before padmin.cargar runs. On the insert path it still
    ' holds 1 when insert() is called.
    id = 1

    ' Everything from opening the connection to reset_modificado sits in one Try. The single
    ' Finally below is therefore the only place the constructor closes c.
    Try
      ' The Open is inside the Try so the Finally closes c on every path. The connection stays
      ' open through the Catch block so insert() can use it.
      c.Open()

      ' A Dal.Exception from here, or from any padmin.item read below, sends control to the
      ' defaults-and-insert path. That happens even if some properties were already assigned from
      ' the row.
      padmin.cargar(c)

      ' If a column comes back as DBNull, Convert.ToString gives an empty string.
      ' Convert.ToBoolean, ToInt32 and ToDecimal throw InvalidCastException instead, which is not
      ' a Dal.Exception, so it skips the defaults below and leaves the constructor. A value of
      ' Nothing converts to False, 0 or an empty string.
      activar_libros = Convert.ToBoolean(padmin.item("activar_libros"))
      ' Each line converts one padmin.item value to the property's type and assigns it through the
      ' setter. The converted value is written back into padmin under the same key.
      activar_vehiculos = Convert.ToBoolean(padmin.item("activar_vehiculos"))
      afiliacion_iva = Convert.ToString(padmin.item("afiliacion_iva"))
      agente_retenedor_iva = Convert.ToBoolean(padmin.item("agente_retenedor_iva"))
      campo_estandar_agregar_productos = Convert.ToString(padmin.item("campo_estandar_agregar_productos"))
      carpeta_imagenes_documentos = Convert.ToString(padmin.item("carpeta_imagenes_documentos"))
      certificador = Convert.ToString(padmin.item("certificador"))
      ' Convert.ToBoolean keeps a Boolean as it is and maps a nonzero number to True and 0 to
      ' False. It parses a string only when the string reads True or False, ignoring case. A
      ' string such as "t" throws FormatException, which is not a Dal.Exception and leaves the
      ' constructor.
      costeo_ultima_compra = Convert.ToBoolean(padmin.item("costeo_ultima_compra"))
      ' Convert.ToInt32 returns an Integer unchanged. From a Decimal or Double it rounds halves to
      ' the even neighbour, so 2.5 becomes 2 and 3.5 becomes 4, and a value beyond the Integer
      ' range throws OverflowException.
      decimales_precio_unitario_ventas = Convert.ToInt32(padmin.item("decimales_precio_unitario_ventas"))
      default_abierto = Convert.ToBoolean(padmin.item("default_abierto"))
      dia_limite_descuentos_proyectos = Convert.ToInt32(padmin.item("dia_limite_descuentos_proyectos"))
      es_sucursal = Convert.ToBoolean(padmin.item("es_sucursal"))
      fel_app_token = Convert.ToString(padmin.item("fel_app_token"))
      fel_clave = Convert.ToString(padmin.item("fel_clave"))
      fel_cliente = Convert.ToString(padmin.item("fel_cliente"))
      fel_url = Convert.ToString(padmin.item("fel_url"))
      fel_usuario = Convert.ToString(padmin.item("fel_usuario"))
      ' This replaces the 1 set before the load with the id stored in the row.
      id = Convert.ToInt32(padmin.item("id"))
      imprimir_partidas_asociados_transaccion = Convert.ToBoolean(padmin.item("imprimir_partidas_asociados_transaccion"))
      libro_default_en_compras = Convert.ToBoolean(padmin.item("libro_default_en_compras"))
      libro_iva_ventas = Convert.ToInt32(padmin.item("libro_iva_ventas"))
      ' Convert.ToDecimal keeps a Decimal as it is. A String is parsed with the current culture,
      ' so "0.12" can read as 0.12 on one machine and fail or read differently on another with a
      ' comma decimal separator.
      limite_descuento_porcentaje_catalogo = Convert.ToDecimal(padmin.item("limite_descuento_porcentaje_catalogo"))
      lista_precios_general = Convert.ToInt32(padmin.item("lista_precios_general"))
      mostrar_administrativo_estados_financieros = Convert.ToBoolean(padmin.item("mostrar_administrativo_estados_financieros"))
      mostrar_observaciones_en_lugar_de_detalles_en_ventas = Convert.ToBoolean(padmin.item("mostrar_observaciones_en_lugar_de_detalles_en_ventas"))
      no_facturar_cobro_parcial_proyectos = Convert.ToBoolean(padmin.item("no_facturar_cobro_parcial_proyectos"))
      origen_venta = Convert.ToInt32(padmin.item("origen_venta"))
      pdf_fel_agrupar = Convert.ToString(padmin.item("pdf_fel_agrupar"))
      pdf_fel_carpeta = Convert.ToString(padmin.item("pdf_fel_carpeta"))
      precios_en_dolares = Convert.ToBoolean(padmin.item("precios_en_dolares"))
      preferir_nombre_factura = Convert.ToBoolean(padmin.item("preferir_nombre_factura"))
      presupuesto_cotizacion_aduanales = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_aduanales"))
      presupuesto_cotizacion_arancel = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_arancel"))
      presupuesto_cotizacion_cop = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_cop"))
      presupuesto_cotizacion_descuento = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_descuento"))
      presupuesto_cotizacion_envio = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_envio"))
      presupuesto_cotizacion_iva = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_iva"))
      presupuesto_cotizacion_margen = Convert.ToDecimal(padmin.item("presupuesto_cotizacion_margen"))
      ' regimen_isr has no range check on load. Any stored Integer is accepted as it is, while the
      ' insert path writes 2.
      regimen_isr = Convert.ToInt32(padmin.item("regimen_isr"))
      requerir_cliente_en_ventas = Convert.ToBoolean(padmin.item("requerir_cliente_en_ventas"))
      requerir_detalle_en_contratos_proyectos = Convert.ToBoolean(padmin.item("requerir_detalle_en_contratos_proyectos"))
      requerir_existencias_al_vender = Convert.ToBoolean(padmin.item("requerir_existencias_al_vender"))
      requerir_proveedor_en_compras_credito = Convert.ToBoolean(padmin.item("requerir_proveedor_en_compras_credito"))
      requerir_proyecto_en_ventas = Convert.ToBoolean(padmin.item("requerir_proyecto_en_ventas"))
      rubro_boletas_sueldos = Convert.ToInt32(padmin.item("rubro_boletas_sueldos"))
      rubro_facturas_especiales = Convert.ToInt32(padmin.item("rubro_facturas_especiales"))
      rubro_gastos = Convert.ToInt32(padmin.item("rubro_gastos"))
      rubro_hojas = Convert.ToInt32(padmin.item("rubro_hojas"))
      rubro_retenciones = Convert.ToInt32(padmin.item("rubro_retenciones"))
      rubro_salidas = Convert.ToInt32(padmin.item("rubro_salidas"))
      serie_proyectos = Convert.ToInt32(padmin.item("serie_proyectos"))
      smtp_asunto = Convert.ToString(padmin.item("smtp_asunto"))
      smtp_cc = Convert.ToString(padmin.item("smtp_cc"))
      smtp_mensaje = Convert.ToString(padmin.item("smtp_mensaje"))
      smtp_password = Convert.ToString(padmin.item("smtp_password"))
      ' A stored port of 0 loads as 0 without complaint. Only DBNull or an unconvertible value
      ' makes this line throw.
      smtp_puerto = Convert.ToInt32(padmin.item("smtp_puerto"))
      smtp_servidor = Convert.ToString(padmin.item("smtp_servidor"))
      smtp_usuario = Convert.ToString(padmin.item("smtp_usuario"))
      surtir_bodegas_en_detalle_compras = Convert.ToBoolean(padmin.item("surtir_bodegas_en_detalle_compras"))
      tarjeta_regalo = Convert.ToBoolean(padmin.item("tarjeta_regalo"))
      tasa_dolares = Convert.ToDecimal(padmin.item("tasa_dolares"))
      tasa_iva = Convert.ToDecimal(padmin.item("tasa_iva"))
      texto_nic = Convert.ToString(padmin.item("texto_nic"))
      texto_niif = Convert.ToString(padmin.item("texto_niif"))
      tipo_entrega = Convert.ToInt32(padmin.item("tipo_entrega"))
      tipodoc_ventas = Convert.ToInt32(padmin.item("tipodoc_ventas"))
      usar_grupos_categorias = Convert.ToBoolean(padmin.item("usar_grupos_categorias"))
      usar_lector = Convert.ToBoolean(padmin.item("usar_lector"))
      ' When a column is added, its assignment belongs in this list before reset_modificado, plus
      ' a default in the Catch block if one is wanted. Without the assignment, the property keeps
      ' False, 0 or Nothing even when the row holds a value.
      vencimiento = Convert.ToInt32(padmin.item("vencimiento"))

      ' This must stay after the last assignment. Every setter above also writes into padmin, and
      ' update() decides whether to write from padmin.dirty.
      padmin.reset_modificado()

    Catch e As Dal.Exception
      ' No existe el registro
      activar_libros = False
      ' Defaults go through the setters, not the backing fields, because insert() calls
      ' padmin.insert and only the setters put values into padmin.
      afiliacion_iva = Fel.AfiliacionIVA.General
      agente_retenedor_iva = False
      ' This is the second String default. Every other String setting is left unassigned on this
      ' path.
      certificador = Fel.Certificadores.Digifact
      costeo_ultima_compra = False
      es_sucursal = False
      ' Among the Integer defaults, only this and regimen_isr are literal nonzero numbers. The
      ' rest are 0 or named constants.
      decimales_precio_unitario_ventas = 2
      imprimir_partidas_asociados_transaccion = False
      libro_default_en_compras = False
      ' This Decimal takes its value from a LimitesDescuentoProductos member rather than a
      ' literal.
      limite_descuento_porcentaje_catalogo = LimitesDescuentoProductos.DESACTIVADO
      lista_precios_general = 0
      ' This is the only Boolean setting whose insert-path default is True. Every other Boolean
      ' assigned here gets False.
      mostrar_administrativo_estados_financieros = True
      no_facturar_cobro_parcial_proyectos = False
      ' The Integer value stored for origen_venta is whatever OrigenesVentas.Mostrador converts
      ' to.
      origen_venta = OrigenesVentas.Mostrador
      precios_en_dolares = False
      preferir_nombre_factura = False
      regimen_isr = 2
      requerir_cliente_en_ventas = False
      requerir_detalle_en_contratos_proyectos = False
      requerir_existencias_al_vender = False
      requerir_proveedor_en_compras_credito = False
      requerir_proyecto_en_ventas = False
      ' These zeros equal the fields' starting values. Assigning them through the setters still
      ' records each key in padmin before insert().
      rubro_boletas_sueldos = 0
      rubro_facturas_especiales = 0
      rubro_gastos = 0
      rubro_hojas = 0
      rubro_retenciones = 0
      rubro_salidas = 0
      serie_proyectos = 0
      surtir_bodegas_en_detalle_compras = False
      tarjeta_regalo = False
      ' 8D is a Decimal literal, matching the numeric column and the Decimal property without a
      ' conversion.
      tasa_dolares = 8D
      ' The rate is given as a fraction: 0.12 is 12 percent, so a base of 100.00 gives 12.00.
      tasa_iva = 0.12D
      ' tipo_entrega gets the Integer value of TipoEntrega.Tipos.Inmediata.
      tipo_entrega = TipoEntrega.Tipos.Inmediata
      ' tipodoc_ventas gets the Integer value of TiposDocumento.FacturaVenta.
      tipodoc_ventas = TiposDocumento.FacturaVenta
      usar_grupos_categorias = False
      usar_lector = False
      ' This is the last default before insert(). If insert() throws, the exception leaves the
      ' Catch block and the constructor, reset_modificado does not run, the Finally still closes
      ' c, and no instance is created.
      vencimiento = 0

      ' c is still open here from the Open call at the top of the Try, and the Finally closes it
      ' afterwards. In this handler only the settings listed above have gone through their
      ' setters, plus id, which still holds 1. activar_vehiculos, default_abierto, the fel_,
      ' smtp_, pdf_fel_ and presupuesto_cotizacion_ settings and the other unlisted ones hold
      ' False, 0 or Nothing.
      insert()

      ' The same ordering rule as after the load applies: this follows insert() and every default
      ' assignment.
      padmin.reset_modificado()

    Finally
      ' This runs on success, after the insert path, and when an exception escapes. Closing an
      ' NpgsqlConnection that never opened does not throw.
      c.Close()

    End Try

  End Sub

#End Region

End Class
