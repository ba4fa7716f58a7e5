' Models a warehouse exit stored in the salidas_bodega table. Each persisted property setter
' writes its value both into the PropAdmin padmin and into a backing field, and padmin runs the
' actual load, insert, update and delete on the connection c. The constructor loads a row by id
' and then resets padmin's change tracking, so update writes only after later edits.
' insertar_y_llenar_lineas, insert, update and delete first require the month of fecha_emision to
' be open; insert, update and delete also refuse a closed project. Lines are built from the linked
' sale's products, either with the header in one transaction or later, and uncharged lines can be
' copied into a sale.
Imports DORSANIA.Dal
Imports Npgsql

Public Class SalidaBodega : Implements IOperable
    'Tipo de Cobro Simbolizan el modo en que se consume la mercancía en la salida
    Public Enum TipoCobro
        Ignorado = 0 'No aplica pues la salida esta anulada
        NoCobrada = 1 'En la salida es una muestra, un producto descartado, de un vendedor o contratista, etc...No muestra un valor por cobrar en el resumen de la venta, pero afecta el costo de ventas, y la diferencia de margen entre lo vendido y lo consumido
        PorCobrar = 2  'La mercancia se cobra con otro abono, y el opNum de esa salida se guarda en venta
        ''' <summary>
        ''' Chosen by tipo_cobro when no contact is set but a project is.
        ''' </summary>
        Proyecto = 3
        Cobrada = 4  'La mercancia se considera cobrada por absorcion entre existencias y despachos, sin embargo la diferencia se computa en el margen
    End Enum

    Private _numero As String
    <Prop("numero", "varchar")>
    Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            ' Every persisted setter follows this pattern: padmin holds the column value that gets
            ' written, and the field serves the getter.
            Me.padmin.Item("numero") = value
            _numero = value
        End Set
    End Property
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            ' With nuevo True and numero "0007" this gives "< nueva salida >: 0007"; otherwise
            ' "Salida No.0007".
            If nuevo Then
                Return "< nueva salida >: " + Me.numero
            Else
                Return "Salida No." + Me.numero
            End If
        End Get
    End Property


    Public ReadOnly Property tipo() As String
        Get
            Return "Salida de Bodega"
        End Get
    End Property

    Public ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return "la salida de bodega"
        End Get
    End Property
    Private _id As Integer
    ''' <summary>
    ''' The attribute names the sequence salidas_bodega_id_seq; after an insert the new id is read
    ''' back from padmin rather than computed here.
    ''' </summary>
    <Prop("id", "int4", True, True, "salidas_bodega_id_seq")>
    Property id As Integer Implements IOperable.id
        Get
            Return Me._id
        End Get
        Set(value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property


    Private _fecha_emision As Date
    <Prop("fecha_emision", "date")>
    Property fecha_emision As Date
        Get
            Return Me._fecha_emision
        End Get
        Set(value As Date)
            Me.padmin("fecha_emision") = value
            Me._fecha_emision = value
        End Set
    End Property


    Public padmin As Dal.Pg.PropAdmin

    ''' <summary>
    ''' One connection per instance, opened and closed by each method that uses it. Calls on the
    ''' same instance must not overlap, since opening an already open NpgsqlConnection throws.
    ''' </summary>
    Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)


    Public Sub insertar_y_llenar_lineas()

        ' Unlike insert, this path checks only the month and not whether the project is closed.
        If Not MesAbierto.permitido(Me.fecha_emision) Then
            Throw New MesCerradoException
        End If

        Dim trans As NpgsqlTransaction = Nothing


        Try
            c.Open()
            trans = c.BeginTransaction
            ' The header goes in first because each line stores Me.id as its salida_bodega, and
            ' that id exists only after the insert.
            padmin.insert(c, False)
            Me.id = padmin("id")

            llenar_lineas(c)
            trans.Commit()
        Catch ex As Exception
            ' The transaction may be Nothing if Open or BeginTransaction failed. In that case
            ' there is nothing to roll back, and the original exception is rethrown unchanged.
            If trans IsNot Nothing Then trans.Rollback()
            Throw
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' For each product of the linked sale with a positive id, asks Producto how many units are
    ''' available against that sale and inserts one LineaSalidaBodega for that amount on c. The
    ''' caller decides whether c carries a transaction.
    ''' </summary>
    Private Sub llenar_lineas(ByVal c As NpgsqlConnection)
        'Preparar la transaccion master para insertar la salida, las lineas 
        Dim reader As NpgsqlDataReader = LineaVenta.lista_productos(Me.venta, Nothing)
        ' The reader is closed in Finally so that a failed line insert does not leave it open.
        Try
        While reader.Read
            Dim id_producto As Integer = nz_integer(reader.GetValue(0))

            'Calculando las salidas a actualizar contra las compras

            If id_producto > 0 Then
                Dim disponibles As Decimal
                Dim prd As New Producto(id_producto)
                disponibles = prd.disponibles_salida(venta) 'VisualStudio no adivina la sobrecarga

                ' A zero or negative availability adds no line. For example, 3.5 available gives
                ' one line with cantidad 3.5.
                If disponibles > 0 Then 'no mostrando deficiencias hay aquí
                    'Insertando la salida
                    Dim linea As New LineaSalidaBodega(Integer.MinValue)
                    ' Integer.MinValue creates a new, unloaded line, the same convention this
                    ' class's constructor uses.
                    With linea
                        .producto = prd.id
                        .cantidad = disponibles
                        .salida_bodega = Me.id
                        .insert(c)
                    End With

                End If

            End If

        End While
        Finally
            reader.Close()
        End Try
    End Sub

    Public Sub insert()
        If Not MesAbierto.permitido(Me.fecha_emision) Then
            Throw New MesCerradoException
        End If
        If Not IsNothing(Me.ref_proyecto) AndAlso Me.ref_proyecto.cerrado Then
            Throw New ProyectoCerradoException("No se puede guardar porque el proyecto está cerrado.")
        End If

        Try
            c.Open()
            ' This single-row insert passes True, whereas insertar_y_llenar_lineas and insert(cn)
            ' pass False on a connection that carries other work.
            padmin.insert(c, True)
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When padmin reports no change, nothing is checked or written, so no month or project
        ' exception can come from an unmodified salida.
        If padmin.dirty Then
            If Not MesAbierto.permitido(Me.fecha_emision) Then
                Throw New MesCerradoException
            End If
            If Not IsNothing(Me.ref_proyecto) AndAlso Me.ref_proyecto.cerrado Then
                Throw New ProyectoCerradoException("No se puede guardar porque el proyecto está cerrado.")
            End If

            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(Me.fecha_emision) Then
            Throw New MesCerradoException
        End If
        If Not IsNothing(Me.ref_proyecto) AndAlso Me.ref_proyecto.cerrado Then
            Throw New ProyectoCerradoException("No se puede eliminar porque el proyecto está cerrado.")
        End If

        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Performs no month or project check and neither opens nor closes cn. The caller owns the
    ''' connection and any transaction around it.
    ''' </summary>
    Public Sub insert(ByVal cn As NpgsqlConnection)
        padmin.insert(cn, False)
        Me.id = padmin("id")
    End Sub


    'Carga de información
    Public Shared Function lineas(id As Integer) As DataTable
        ' Shared, so lines can be listed by id without loading the salida.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_salidas_bodega, Utilidades.fix(id, True, False)), "tabla")
    End Function

    Public Shared Function salidas_por_cobrar(ByVal cliente As Integer) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_salidas_bodega_por_cobrar, Utilidades.fix(cliente, True, False)), "tabla")
    End Function

    Public Shared Function lista_tipos_cobros() As DataTable
        Dim cobros As New DataTable
        cobros.Columns.Add("id", Type.GetType("System.Int32"))
        cobros.Columns.Add("nombre", Type.GetType("System.String"))
        ' Ignorado is left out, so a user can pick only the four active kinds. The ids are the
        ' enum values, in this display order.
        With cobros.Rows
            .Add(SalidaBodega.TipoCobro.NoCobrada, "No Cobrada")
            .Add(SalidaBodega.TipoCobro.PorCobrar, "Por Cobrar")
            .Add(SalidaBodega.TipoCobro.Cobrada, "Cobrada")
            .Add(SalidaBodega.TipoCobro.Proyecto, "Proyecto")
        End With
        Return cobros
    End Function

    Public Function lineas_impresion() As DataTable
        ' With last-purchase costing the query also receives fecha_emision; the other query
        ' receives only the id.
        If Sesion.parametros.costeo_ultima_compra Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_impresion_salida_bodega_ultima_compra, Utilidades.fix(id, True, False), Utilidades.fix(fecha_emision, True, False)), "tabla")
        Else
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_impresion_salida_bodega, Utilidades.fix(id, True, False)), "tabla")
        End If
    End Function

    Public Shared Function siguiente() As String
        Dim numero As String = nz_string(Dal.Pg.Query.scalar("SELECT Max(numero) FROM salidas_bodega"))
        ' With no salidas yet, numbering starts at "0001"; otherwise the highest stored numero is
        ' passed to inc_correl.
        If String.IsNullOrEmpty(numero) Then
            Return "0001"
        Else
            Return inc_correl(numero)
        End If
    End Function

    Public Shared Function por_numero(ByVal numero As String) As SalidaBodega
        Dim id As Integer = nz_integer(Dal.Pg.Query.scalar("SELECT id FROM salidas_bodega WHERE numero = " + Utilidades.fix(numero, True, False)))
        ' A lookup that gives 0 is treated as not found and returns Nothing instead of an empty
        ' object.
        If id = 0 Then
            Return Nothing
        Else
            Return New SalidaBodega(id)
        End If
    End Function

    Public Function total_lineas() As Integer
        ' Counts this salida's lines. With no lines, the grouped query yields no row, and the
        ' result is whatever nz_integer gives for that.
        Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_salida_bodega " _
                                              + "WHERE salida_bodega = " + Utilidades.fix(id, True, False) + " GROUP BY salida_bodega"))
    End Function

    Public Function insertar_lineas_venta(ByVal id_venta As Integer) As Boolean
        'recibe el id de la venta a donde se pasan las lineas no cobradas de la salida actual
        Dim reader As NpgsqlDataReader = Dal.Pg.Query.reader(String.Format(My.Resources.qry_productos_por_cobrar_salida, Utilidades.fix(id, True, False)))
        ' Returns False when the salida has no uncharged products, or when a database error rolls
        ' back the copy. Returns True once all rows are saved in one transaction on a separate
        ' connection.
        Try
        If Not reader.HasRows Then
            Return False
        Else
            Dim cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            Dim t As NpgsqlTransaction = Nothing
            Dim v As New Venta(id_venta)
            ' The price list of the target sale sets the prices of every copied line.
            Dim lista As Integer = v.lista_precios
            Try
                cn.Open()
                t = cn.BeginTransaction
                While reader.Read
                    Dim linea As New LineaVenta(Integer.MinValue)
                    With linea
                        .producto = reader.GetInt32(0)
                        .cantidad = reader.GetDecimal(1)
                        ' The line points both to the target sale and to this salida, which
                        ' records where the goods came from.
                        .idRelacion = id_venta
                        .salida_bodega = Me.id

                        'el usuario podrá modificarlos en la Venta como siempre
                        .monto = Producto.precio_actual(.producto, lista)

                        ' Discounts start at zero in both currencies, and the prices come from the
                        ' current list prices.
                        .descuento = 0

                        .monto_dolares = Producto.precio_actual_dolares(.producto, lista)
                        .descuento_dolares = 0

                        .guardar(cn)
                    End With
                End While
                t.Commit()
            Catch ex As NpgsqlException
                ' Only NpgsqlException is turned into False after a rollback. Any other exception
                ' propagates, with cn and the reader still closed by the Finally blocks.
                If t IsNot Nothing Then t.Rollback()
                Return False
            Finally
                cn.Close()
            End Try

            'todo salió bien

            Return True
        End If
        Finally
            ' Runs even on the early Return False, so the reader is always closed.
            reader.Close()
        End Try
    End Function


    Public Shared Function cantidad(ByVal producto As Integer, ByVal salida As Integer) As Decimal
        Return nz_decimal(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_cantidad_producto_salida, Utilidades.fix(producto, True, False), Utilidades.fix(salida, True, False))))
    End Function

    Public Sub borrar_lineas()
        ' Runs as its own statement, outside any transaction.
        Dal.Pg.Query.non_query("DELETE FROM lineas_salida_bodega WHERE salida_bodega = " + Utilidades.fix(id, True, False))
    End Sub

    ''' <summary>
    ''' Fills lines for an already saved salida. Unlike insertar_y_llenar_lineas, no transaction
    ''' wraps the inserts, so each line is stored as soon as it is inserted.
    ''' </summary>
    Public Sub llenar_lineas_venta()
        Try
            c.Open()
            Me.llenar_lineas(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function costos_salidas_general(ByVal seleccion_categorias As List(Of String), _
    ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable

        Dim param As New ParametroGeneral
        ' Reads the costing setting from a fresh ParametroGeneral rather than from
        ' Sesion.parametros, and both queries take only the date range.
        If param.costeo_ultima_compra Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_costos_salidas_ultima_compra, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        Else
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_costos_salidas, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        End If
    End Function

    ''' <summary>
    ''' Integer.MinValue marks "no sale". tipo_cobro and ref_venta rely on this default for salidas
    ''' that were never linked.
    ''' </summary>
    Private _venta As Integer = Integer.MinValue
    <Prop("venta", "int4")>
    Property venta As Integer
        Get
            Return Me._venta
        End Get
        Set(value As Integer)
            Me.padmin("venta") = value
            Me._venta = value
        End Set
    End Property


    Private _contacto As Integer = Integer.MinValue
    <Prop("contacto", "int4")>
    Property contacto As Integer
        Get
            Return Me._contacto
        End Get
        Set(value As Integer)
            Me.padmin("contacto") = value
            Me._contacto = value
        End Set
    End Property

    Public ReadOnly Property ref_contacto() As Contacto
        Get
            ' Each read builds a new Contacto. Ids below 1, including the Integer.MinValue
            ' default, give Nothing.
            If Me.contacto < 1 Then
                Return Nothing
            Else
                Return New Contacto(Me.contacto)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_proyecto() As Proyecto
        Get
            ' insert, update and delete read this twice, so each check builds its own Proyecto.
            If Me.proyecto < 1 Then
                Return Nothing
            Else
                Return New Proyecto(Me.proyecto)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_venta() As Venta
        Get
            If Me.venta < 1 Then
                Return Nothing
            Else
                Return New Venta(Me.venta)
            End If
        End Get
    End Property

    Private _fecha_operacion As Date
    <Prop("fecha_operacion", "date")>
    Property fecha_operacion As Date
        Get
            Return Me._fecha_operacion
        End Get
        Set(value As Date)
            Me.padmin("fecha_operacion") = value
            Me._fecha_operacion = value
        End Set
    End Property


    Private _bodega As Integer
    <Prop("bodega", "int4")>
    Property bodega As Integer
        Get
            Return Me._bodega
        End Get
        Set(value As Integer)
            Me.padmin("bodega") = value
            Me._bodega = value
        End Set
    End Property


    Private _usuario As String
    <Prop("usuario", "varchar")>
    Property usuario As String
        Get
            Return Me._usuario
        End Get
        Set(value As String)
            Me.padmin("usuario") = value
            Me._usuario = value
        End Set
    End Property

    Private _cobrada As Boolean 'dependerá más bien de los datos del proyecto o la bodega
    <Prop("cobrada", "bool")>
    Property cobrada As Boolean
        Get
            Return Me._cobrada
        End Get
        Set(value As Boolean)
            Me.padmin("cobrada") = value
            Me._cobrada = value
        End Set
    End Property

    Public ReadOnly Property tipo_cobro As TipoCobro
        Get
            ' Precedence is contact, then project, then sale. For example, contacto 15 with
            ' cobrada True gives PorCobrar even when a project is also set. With none set, the
            ' result is Ignorado. A contacto of 0 still counts as set here, although ref_contacto
            ' treats it as absent.
            If Me.contacto > Integer.MinValue Then
                'Cobrada o no cobrada de forma directa
                If Me.cobrada Then
                    Return TipoCobro.PorCobrar
                Else
                    Return TipoCobro.NoCobrada
                End If
            ElseIf Me.proyecto > Integer.MinValue Then
                Return TipoCobro.Proyecto
            ElseIf Me.venta > Integer.MinValue Then
                Return TipoCobro.Cobrada
            Else
                Return TipoCobro.Ignorado
            End If
        End Get
    End Property
    Public ReadOnly Property nombre_tipo_cobro As String
        Get
            Select Case Me.tipo_cobro
                Case TipoCobro.NoCobrada
                    Return "No Cobrada"
                Case TipoCobro.Cobrada
                    Return "Cobrada"
                Case TipoCobro.PorCobrar
                    Return "Por Cobrar"
                Case TipoCobro.Proyecto
                    Return "Proyecto"
                ' Ignorado lands here, matching its absence from lista_tipos_cobros.
                Case Else
                    Return "< no asignada >"
            End Select
        End Get
    End Property

    Private _descripcion As String
    <Prop("descripcion", "text")>
    Property descripcion As String
        Get
            Return Me._descripcion
        End Get
        Set(value As String)
            Me.padmin("descripcion") = value
            Me._descripcion = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue marks "no project", which tipo_cobro and ref_proyecto test. bodega and
    ''' rubro_proyecto default to 0 instead.
    ''' </summary>
    Private _proyecto As Integer = Integer.MinValue
    <Prop("proyecto", "int4")>
    Property proyecto As Integer
        Get
            Return Me._proyecto
        End Get
        Set(value As Integer)
            Me.padmin("proyecto") = value
            Me._proyecto = value
        End Set
    End Property

    Private _rubro_proyecto As Integer
    <Prop("rubro_proyecto", "int4")>
    Property rubro_proyecto As Integer
        Get
            Return Me._rubro_proyecto
        End Get
        Set(value As Integer)
            Me.padmin("rubro_proyecto") = value
            Me._rubro_proyecto = value
        End Set
    End Property

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        ' padmin must exist before any setter runs, because every setter writes into it.
        padmin = New Dal.Pg.PropAdmin(Me, "salidas_bodega", "public")

        ' The default Integer.MinValue builds an empty salida without touching the database.
        If id <> Integer.MinValue Then
            'Si se proporciona un id no nulo
            Try
                c.Open()

                ' The id is set before cargar so padmin knows which row to load.
                Me.id = id
                'cargando datos basicos
                padmin.cargar(c)

                'asignando valores de propiedades
                'se recomienda asignar en el mismo orden
                'en que se definieron las propiedades
                'para el caso de hacer validaciones entre propiedades
                venta = System.Convert.ToInt32(padmin("venta"))
                contacto = System.Convert.ToInt32(padmin("contacto"))
                fecha_operacion = System.Convert.ToDateTime(padmin("fecha_operacion"))
                bodega = System.Convert.ToInt32(padmin("bodega"))
                usuario = System.Convert.ToString(padmin("usuario"))
                numero = System.Convert.ToString(padmin("numero"))
                cobrada = System.Convert.ToBoolean(padmin("cobrada"))
                descripcion = System.Convert.ToString(padmin("descripcion"))
                proyecto = System.Convert.ToInt32(padmin("proyecto"))
                rubro_proyecto = System.Convert.ToInt32(padmin("rubro_proyecto"))

                fecha_emision = System.Convert.ToDateTime(padmin("fecha_emision"))

                ' The id is assigned again from the loaded row after the other properties.
                Me.id = System.Convert.ToInt32(padmin("id"))

                ' The setters above all wrote into padmin. Resetting here means update, which
                ' writes only when padmin.dirty, does not treat the loaded values as edits.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If

    End Sub
End Class
