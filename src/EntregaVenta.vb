' Maps a row of the public entregas_ventas table to an object, loads it by id, saves it through a
' Dal.Pg.PropAdmin, and builds list, report and print tables. Property setters keep a private
' field and padmin's entry for the same column in step, and the constructor fills them from padmin
' after cargar. insert runs in one transaction: it adds the row, then adds one LineaEntregaVenta
' for each product of the related venta that still has an amount left to schedule. Shared
' functions format SQL stored in My.Resources with values passed through fix and return
' DataTables, a DataSet or a reader.
Imports Npgsql
Imports DORSANIA.Dal

''' <summary>
''' IOperable is implemented through numero, id, singular and delete.
''' </summary>
Public Class EntregaVenta : Implements IOperable

    ''' <summary>
    ''' Every mapped property follows one pattern: the Prop attribute gives the column and type, and
    ''' the setter writes padmin(column) and the backing field together. Values loaded by the
    ''' constructor and values set later are therefore both held by padmin.
    ''' </summary>
    <Prop("contacto", "int4", False)>
    Public Property contacto() As Integer
        Get
            Return _contacto
        End Get
        Set(value As Integer)
            padmin("contacto") = value
            _contacto = value
        End Set
    End Property
    <Prop("direccion", "varchar", False)>
    Public Property direccion() As String
        Get
            Return _direccion
        End Get
        Set(value As String)
            padmin("direccion") = value
            _direccion = value
        End Set
    End Property
    <Prop("empacada", "date", False)>
    Public Property empacada() As DateTime
        Get
            Return _empacada
        End Get
        Set(value As DateTime)
            padmin("empacada") = value
            _empacada = value
        End Set
    End Property
    <Prop("empacada_por", "varchar", False)>
    Public Property empacada_por() As String
        Get
            Return _empacada_por
        End Get
        Set(value As String)
            padmin("empacada_por") = value
            _empacada_por = value
        End Set
    End Property
    <Prop("entregado", "bool", False)>
    Public Property entregado() As Boolean
        Get
            Return _entregado
        End Get
        Set(value As Boolean)
            padmin("entregado") = value
            _entregado = value
        End Set
    End Property
    <Prop("fallida", "bool", False)>
    Public Property fallida() As Boolean
        Get
            Return _fallida
        End Get
        Set(value As Boolean)
            padmin("fallida") = value
            _fallida = value
        End Set
    End Property
    <Prop("fecha_entrega", "date", False)>
    Public Property fecha_entrega() As DateTime
        Get
            Return _fecha_entrega
        End Get
        Set(value As DateTime)
            padmin("fecha_entrega") = value
            _fecha_entrega = value
        End Set
    End Property
    <Prop("fecha_operacion", "date", False)>
    Public Property fecha_operacion() As DateTime
        Get
            Return _fecha_operacion
        End Get
        Set(value As DateTime)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property
    <Prop("firma", "varchar", False)>
    Public Property firma() As String
        Get
            Return _firma
        End Get
        Set(value As String)
            padmin("firma") = value
            _firma = value
        End Set
    End Property
    <Prop("guia", "varchar", False)>
    Public Property guia() As String
        Get
            Return _guia
        End Get
        Set(value As String)
            padmin("guia") = value
            _guia = value
        End Set
    End Property
    ''' <summary>
    ''' A PostgreSQL time column held as a TimeSpan. The constructor reads it with nz_time rather
    ''' than Convert, unlike the other columns.
    ''' </summary>
    <Prop("hora_entrega", "time", False)>
    Public Property hora_entrega() As TimeSpan
        Get
            Return _hora_entrega
        End Get
        Set(value As TimeSpan)
            padmin("hora_entrega") = value
            _hora_entrega = value
        End Set
    End Property
    <Prop("municipio", "int4", False)>
    Public Property municipio() As Integer
        Get
            Return _municipio
        End Get
        Set(value As Integer)
            padmin("municipio") = value
            _municipio = value
        End Set
    End Property
    <Prop("observaciones", "varchar", False)>
    Public Property observaciones() As String
        Get
            Return _observaciones
        End Get
        Set(value As String)
            padmin("observaciones") = value
            _observaciones = value
        End Set
    End Property
    <Prop("orden", "int4", False)>
    Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property
    <Prop("para", "varchar", False)>
    Public Property para() As String
        Get
            Return _para
        End Get
        Set(value As String)
            padmin("para") = value
            _para = value
        End Set
    End Property
    <Prop("repartidor", "int4", False)>
    Public Property repartidor() As Integer
        Get
            Return _repartidor
        End Get
        Set(value As Integer)
            padmin("repartidor") = value
            _repartidor = value
        End Set
    End Property
    <Prop("saludo", "text", False)>
    Public Property saludo() As String
        Get
            Return _saludo
        End Get
        Set(value As String)
            padmin("saludo") = value
            _saludo = value
        End Set
    End Property
    <Prop("telefono", "varchar", False)>
    Public Property telefono() As String
        Get
            Return _telefono
        End Get
        Set(value As String)
            padmin("telefono") = value
            _telefono = value
        End Set
    End Property
    <Prop("tipo", "int4", False)>
    Public Property tipo() As Integer
        Get
            Return _tipo
        End Get
        Set(value As Integer)
            padmin("tipo") = value
            _tipo = value
        End Set
    End Property
    <Prop("tipo_repartidor", "text", False)>
    Public Property tipo_repartidor() As String
        Get
            Return _tipo_repartidor
        End Get
        Set(value As String)
            padmin("tipo_repartidor") = value
            _tipo_repartidor = value
        End Set
    End Property
    <Prop("ubicacion", "varchar", False)>
    Public Property ubicacion() As String
        Get
            Return _ubicacion
        End Get
        Set(value As String)
            padmin("ubicacion") = value
            _ubicacion = value
        End Set
    End Property
    <Prop("usuario", "varchar", False)>
    Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    <Prop("venta", "int4", False)>
    Public Property venta() As Integer
        Get
            Return _venta
        End Get
        Set(value As Integer)
            padmin("venta") = value
            _venta = value
        End Set
    End Property

    ''' <summary>
    ''' Writes only when padmin reports changes, on the object's own connection. The overload that
    ''' takes a connection writes unconditionally on the caller's connection.
    ''' </summary>
    Sub update()
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' padmin and the connection c belong to this object. Each operation that uses c opens it and
    ''' closes it in Finally.
    ''' </summary>
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Dim _contacto As Integer
    Dim _direccion As String
    Dim _empacada As DateTime
    Dim _empacada_por As String
    Dim _entregado As Boolean
    Dim _fallida As Boolean
    Dim _fecha_entrega As DateTime
    Dim _fecha_operacion As DateTime
    Dim _firma As String
    Dim _guia As String
    Dim _hora_entrega As TimeSpan
    Dim _municipio As Integer
    Dim _observaciones As String
    Dim _orden As Integer
    Dim _para As String
    Dim _repartidor As Integer
    Dim _saludo As String
    Dim _telefono As String
    Dim _tipo As Integer
    Dim _tipo_repartidor As String
    Dim _ubicacion As String
    Dim _usuario As String
    Dim _venta As Integer
    ''' <summary>
    ''' _numero and _id back the IOperable properties declared after the constructor.
    ''' </summary>
    Dim _numero As String
    Dim _id As Integer

    ''' <summary>
    ''' Integer.MinValue means a new record with nothing loaded. Any other value is the id of the
    ''' row to read.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Dal.Pg.PropAdmin(Me, "entregas_ventas", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()

                ' Set before cargar so padmin holds the key the load runs with; it is set again
                ' from the loaded row below.
                Me.id = id
                padmin.cargar(c)

                ' Each value is copied through its setter, which also writes it back into padmin.
                ' String columns go through Convert.ToString and integers through Convert.ToInt32.
                contacto = Convert.ToInt32(padmin("contacto"))
                direccion = Convert.ToString(padmin("direccion"))
                empacada = Convert.ToDateTime(padmin("empacada"))
                empacada_por = Convert.ToString(padmin("empacada_por"))
                entregado = Convert.ToBoolean(padmin("entregado"))
                fallida = Convert.ToBoolean(padmin("fallida"))
                fecha_entrega = Convert.ToDateTime(padmin("fecha_entrega"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                firma = Convert.ToString(padmin("firma"))
                guia = Convert.ToString(padmin("guia"))
                hora_entrega = nz_time(padmin("hora_entrega"))
                Me.id = Convert.ToInt32(padmin("id"))
                municipio = Convert.ToInt32(padmin("municipio"))
                numero = Convert.ToString(padmin("numero"))
                observaciones = Convert.ToString(padmin("observaciones"))
                orden = Convert.ToInt32(padmin("orden"))
                para = Convert.ToString(padmin("para"))
                repartidor = Convert.ToInt32(padmin("repartidor"))
                saludo = Convert.ToString(padmin("saludo"))
                telefono = Convert.ToString(padmin("telefono"))
                tipo = Convert.ToInt32(padmin("tipo"))
                tipo_repartidor = Convert.ToString(padmin("tipo_repartidor"))
                ubicacion = Convert.ToString(padmin("ubicacion"))
                usuario = Convert.ToString(padmin("usuario"))
                venta = Convert.ToInt32(padmin("venta"))

                ' Called after the copies so those setter writes aren't left counted as changes by
                ' update.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' This Prop attribute gives only the column and type, without the flag the other columns pass.
    ''' </summary>
    <Dal.Prop("numero", "varchar")>
    Public Property numero() As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property
    ''' <summary>
    ''' Key column with its sequence name. insert reads the generated value back into this property.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "entregas_ventas_id_seq")>
    Public Property id() As Integer Implements IOperable.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Default property. True, for an unsaved record, gives the placeholder title with numero.
    ''' False loads the Venta by the venta id, so numero '0012' gives 'Entrega No.0012 Venta: '
    ''' followed by numero_completo(False).
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
        Get

            If nuevo_registro Then

                Return "< nueva entrega >: " & numero

            Else

                Dim v As New Venta(venta)
                Return "Entrega No." & numero & " Venta: " & v.numero_completo(False)

            End If
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function
    ''' <summary>
    ''' Heading for the detail view; numero '0012' gives 'Detalle Entrega No.0012'.
    ''' </summary>
    ReadOnly Property titulo_detalle() As String
        Get
            Return "Detalle Entrega No." & numero
        End Get
    End Property
    ''' <summary>
    ''' Text that IOperable users get for this kind of record.
    ''' </summary>
    ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return "la entrega de venta"
        End Get
    End Property
    Private ReadOnly Property tipo_operable As String
        Get
            Return "Entrega Venta"
        End Get
    End Property

    'sobrecargado para crear las lineas de la entrega
    Sub insert()

        ' The transaction covers the delivery row and all of its lines. Any exception rolls back
        ' both and is rethrown, and Finally closes the connection either way.
        Dim t As NpgsqlTransaction = Nothing

        Try

            c.Open()

            t = c.BeginTransaction

            'consulta y update del correlativo deben estar en la transaccion
            Dim cmd_tiempo_constaint As New NpgsqlCommand("SET CONSTRAINTS ALL DEFERRED", c)
            ' In PostgreSQL this makes constraints declared deferrable wait until commit, so the
            ' delivery row and its lines may be written in either order inside the transaction.
            cmd_tiempo_constaint.ExecuteNonQuery()

            ' Inserted on the open connection c, on which the transaction was begun. id is read
            ' back from padmin so the lines can point at it.
            padmin.insert(c, False)

            id = CInt(padmin("id"))

            'crear líneas  según items de la venta
            Dim lecturas_lineas_venta = LineaVenta.lista_productos(venta, Nothing)
            ' Reads the venta's product rows. The first column is taken as the product id, and
            ' rows whose id is 0 or less get no line.
            While lecturas_lineas_venta.Read

                Dim id_producto = nz_integer(lecturas_lineas_venta.GetValue(0))

                If id_producto > 0 Then

                    Dim productos = New Producto(id_producto)

                    'cantidad = lo que resta por programar de la venta
                    Dim cantidad_restante = productos.disponibles_programar_entrega(venta)

                    ' A product whose remaining amount is 0 or less gets no line; otherwise the
                    ' line takes the whole remaining amount.
                    If cantidad_restante > 0 Then

                        'crear la línea con productos y especificaciones
                        Dim linea As New LineaEntregaVenta(Integer.MinValue) With {
                            .producto = productos.id,
                            .cantidad = cantidad_restante,
                            .entrega = id
                        }

                        ' Given the connection c, on which the transaction was begun, so each line
                        ' commits or rolls back together with the delivery.
                        linea.insert(c)

                    End If

                End If

            End While

            t.Commit()

        Catch ex As Exception
            ' t is still Nothing when Open or BeginTransaction failed, so there is nothing to roll
            ' back. Throw rethrows the exception with its original stack.
            If t IsNot Nothing Then t.Rollback()
            Throw
        Finally
            c.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the row through padmin on the object's own connection and closes it even on error.
    ''' </summary>
    Sub delete() Implements IOperable.delete
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the insert SQL text built by padmin instead of running it.
    ''' </summary>
    Function sql_insert() As String
        Return padmin.sql_insert(True, False)
    End Function
    ''' <summary>
    ''' The parameter c shadows the field, so this writes on the caller's connection without opening
    ''' it, closing it or checking dirty.
    ''' </summary>
    Sub update(ByVal c As Npgsql.NpgsqlConnection)
        padmin.update(c)
    End Sub
    ''' <summary>
    ''' MAX over the varchar numero compares text, which matches numeric order only while all
    ''' numbers have the same width: '0100' sorts after '0099', but '999' sorts after '1000'. With
    ''' no rows, the seed '0000' is passed to inc_correl.
    ''' </summary>
    Shared Function siguiente() As String
        Dim correlativo = nz_string(Dal.Pg.Query.scalar("SELECT Max(numero) FROM entregas_ventas"))
        If String.IsNullOrEmpty(correlativo) Then correlativo = "0000"
        Return inc_correl(correlativo)
    End Function

    ''' <summary>
    ''' GROUP BY returns no row at all when the delivery has no lines, so scalar has no count to
    ''' return and the value goes through nz_integer.
    ''' </summary>
    Function total_lineas() As Integer
        Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_entregas_ventas " &
                            "WHERE entrega = " & fix(Me.id, True, False) &
                            " GROUP BY entrega"))
    End Function

    ''' <summary>
    ''' Looks up the venta id stored on the delivery with the given id.
    ''' </summary>
    Shared Function venta_origen(ByVal entrega As Integer) As Integer
        Return nz_integer(Dal.Pg.Query.scalar("SELECT venta FROM entregas_ventas WHERE id=" & fix(entrega, True, False)))
    End Function

    ''' <summary>
    ''' id_venta is untyped and goes through CInt, so a value that can't be converted throws before
    ''' any query runs. lista_reader formats the same resource but returns a reader instead of a
    ''' filled table.
    ''' </summary>
    Shared Function lista(ByVal id_venta) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lista_entregas, fix(CInt(id_venta), True, False)), "tabla")
    End Function
    Shared Function lista_reader(ByVal id_venta) As NpgsqlDataReader
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lista_entregas, fix(CInt(id_venta), True, False)))
    End Function

    ''' <summary>
    ''' fecha fills {0}, and tipo, converted with CInt, fills {1} of the resource query.
    ''' </summary>
    Shared Function lista_del_dia(ByVal fecha As Date, ByVal tipo As Object) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lista_entregas_del_dia,
                                       fix(fecha, True, False),
                                       fix(CInt(tipo), True, False)), "tabla")
    End Function

    Public Structure TipoRepartidor
        Public Shared NoAsignado As String = "no_asignado"
        Public Shared Decidir As String = "decidir"
        Public Shared Interno As String = "interno"
        Public Shared Externo As String = "externo"
    End Structure

    Public Const RepartidorNoAsignado As Integer = 0
    ''' <summary>
    ''' Each name shows its clase in parentheses. Rows are sorted by clase descending, then by name.
    ''' </summary>
    Shared Function listaRepartidores() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, nombre || ' (' || clase || ')' AS nombre FROM repartidores ORDER BY clase desc, nombre", "tabla")
    End Function

    ''' <summary>
    ''' Each distinct clase serves as both the id and, through initcap, the display name.
    ''' </summary>
    Shared Function tiposRepartidores() As DataTable
        Dim sql = "SELECT DISTINCT clase as id, initcap(clase) as nombre FROM repartidores ORDER BY clase desc"
        Return Dal.Pg.Query.tabla(sql, "tabla")
    End Function

    ''' <summary>
    ''' The first row has a NULL id, cast to varchar so the union column types agree, and stands for
    ''' no packer. It is sorted by nombre together with the users whose rol is 'pedidos.empaque'.
    ''' </summary>
    Shared Function listaEmpacadores() As DataTable
        Return Dal.Pg.Query.tabla("SELECT NULL::varchar AS id, '< no asignado >' AS nombre UNION ALL SELECT usuario as id, nombre FROM usuarios WHERE rol='pedidos.empaque' ORDER BY nombre", "tabla")
    End Function

    ''' <summary>
    ''' Has the same parameter list as the other report functions here. The resource query is
    ''' formatted with del only.
    ''' </summary>
    Shared Function boletas(seleccion_categorias As List(Of String),
                             del As Date,
                             al As Date,
                             seleccion_ids As List(Of Integer)) As DataTable

        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_entregas_domicilio,
                                     fix(del, True, False)), "tabla")

    End Function

    Shared Function entregas_programadas_por_producto(seleccion_categorias As List(Of String),
                                   del As Date,
                                   al As Date,
                                   seleccion_ids As List(Of Integer)) As DataTable

        ' An empty category list leaves sel_cat empty, so {2} adds no filter. Otherwise the
        ' categories are wrapped between ' AND categoria IN(' and ')'.
        Dim sel_cat = String.Empty
        If seleccion_categorias.Count > 0 Then sel_cat = build_criterio(" AND categoria IN(", seleccion_categorias, ")", True)

        Dim sql = String.Format(My.Resources.qry_entregas_programadas_por_producto,
                                     fix(del, True, False),
                                     fix(al, True, False),
                                     sel_cat)

        Return Dal.Pg.Query.tabla(sql, "tabla")

    End Function

    Shared Function entregas_programadas_por_dia(seleccion_categorias As List(Of String),
                                   del As Date,
                                   al As Date,
                                   seleccion_ids As List(Of Integer)) As DataSet

        ' Both queries return a table named 'tabla', so each is renamed before Add, because a
        ' DataSet can't hold two tables with the same name.
        Dim ds As New DataSet("Encabezado")

        Dim enca = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_entregas_programadas_por_dia, fix(del, True, False), fix(al, True, False)), "tabla")
        enca.TableName = "Encabezado"
        ds.Tables.Add(enca)

        Dim det = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_entregas_programadas_por_dia_detalle, fix(del, True, False), fix(al, True, False)), "tabla")
        det.TableName = "Detalle"
        ds.Tables.Add(det)

        Dim dtEncabezado As DataTable = ds.Tables("Encabezado")
        Dim dtDetalle As DataTable = ds.Tables("Detalle")

        ' Links each header id to the detail rows with the same entrega_venta. The final False
        ' creates no constraints, so detail rows without a header and repeated header ids don't
        ' throw.
        ds.Relations.Add(New DataRelation("DetalleEntrega", dtEncabezado.Columns("id"), dtDetalle.Columns("entrega_venta"), False))

        Return ds

    End Function

    Shared Function insumos_entregas_por_dia(seleccion_categorias As List(Of String),
                                   del As Date,
                                   al As Date,
                                   seleccion_ids As List(Of Integer)) As DataTable

        ' Uses the same category filter as entregas_programadas_por_producto, placed at {2} after
        ' the two dates.
        Dim sel_cat = String.Empty
        If seleccion_categorias.Count > 0 Then sel_cat = build_criterio(" AND categoria IN(", seleccion_categorias, ")", True)

        Dim sql = String.Format(My.Resources.qry_insumos_entregas_por_dia,
                                     fix(del, True, False),
                                     fix(al, True, False), sel_cat)

        Return Dal.Pg.Query.tabla(sql, "tabla")

    End Function

    ''' <summary>
    ''' Builds a one-row table for printing the delivery with its venta, customer and seller data.
    ''' Rows.Add fills columns by position, so the 24 values passed below must stay in the same
    ''' order as these 24 columns.
    ''' </summary>
    Public Function impresion() As DataTable

        Dim tString = System.Type.GetType("System.String")
        Dim tDecimal = System.Type.GetType("System.Decimal")

        Dim dt As New DataTable
        dt.Columns.Add("numero_entrega", tString)
        dt.Columns.Add("fecha_entrega", System.Type.GetType("System.DateTime"))
        dt.Columns.Add("hora_entrega", System.Type.GetType("System.TimeSpan"))
        dt.Columns.Add("tipo_entrega", System.Type.GetType("System.Int32"))
        dt.Columns.Add("direccion", tString)
        dt.Columns.Add("observaciones", tString)
        dt.Columns.Add("para", tString)
        dt.Columns.Add("firma", tString)
        dt.Columns.Add("fecha_venta", System.Type.GetType("System.DateTime"))
        dt.Columns.Add("fecha_cobro", System.Type.GetType("System.DateTime"))
        dt.Columns.Add("numero_venta", tString)
        dt.Columns.Add("serie_sat", tString)
        dt.Columns.Add("numero_sat", tString)
        dt.Columns.Add("nit", tString)
        dt.Columns.Add("nombre_factura", tString)
        dt.Columns.Add("observaciones_venta", tString)
        dt.Columns.Add("monto_factura", tDecimal)
        dt.Columns.Add("cliente", tString)
        dt.Columns.Add("vendedor", tString)
        dt.Columns.Add("telefono", tString)
        dt.Columns.Add("email", tString)
        dt.Columns.Add("observaciones_cobro", tString)
        dt.Columns.Add("direccion_cobro", tString)
        dt.Columns.Add("hecho_por", tString)

        ' Turns the login stored in usuario into a user id so that user's full name can fill
        ' hecho_por.
        Dim u As New Usuario(DORSANIA.Usuario.id_por_usuario(usuario))
        Dim vta As New Venta(venta)

        ' The defaults come from the venta. A reference contact replaces them, and a solicitante,
        ' checked last, replaces cliente and email again.
        Dim cliente As String = vta.nombre
        Dim telefono = vta.telefono
        Dim email = ""
        Dim direccion_cobro = ""
        Dim observaciones_cobro = ""

        ' Phone numbers are appended directly after the venta's telefono. With an empty venta
        ' phone, telefono '2222' and celular '5555' give '2222, 5555'. The billing address prefers
        ' direccion_completa_cobro with its observaciones; otherwise it uses direccion_completa
        ' and leaves the observaciones empty.
        If vta.idReferenciaContacto > 0 Then
            Dim contacto As New Contacto(vta.idReferenciaContacto)
            cliente = contacto.nombre_completo
            If Not String.IsNullOrEmpty(contacto.telefono) Then
                telefono &= contacto.telefono & ", "
            End If
            If Not String.IsNullOrEmpty(contacto.celular) Then
                telefono &= contacto.celular
            End If
            email = contacto.email
            If Not String.IsNullOrEmpty(contacto.direccion_completa_cobro) Then
                direccion_cobro = contacto.direccion_completa_cobro
                observaciones_cobro = contacto.observaciones_cobro
            Else
                direccion_cobro = contacto.direccion_completa
            End If
        End If

        ' The solicitante's numbers are appended after any already collected, and its email
        ' overwrites the reference contact's. The billing address still comes only from the
        ' reference contact.
        If vta.solicitante > 0 Then
            Dim solicita As New Contacto(vta.solicitante)
            cliente = solicita.nombre_completo
            If Not String.IsNullOrEmpty(solicita.telefono) Then
                telefono &= solicita.telefono & ", "
            End If
            If Not String.IsNullOrEmpty(solicita.celular) Then
                telefono &= solicita.celular
            End If
            email = solicita.email
        End If

        Dim vendedor = "< sin vendedor >"
        ' vendedor keeps '< sin vendedor >' when the venta has Vendedor.Ninguno; otherwise the
        ' seller's full name is loaded.
        If vta.vendedor <> DORSANIA.Vendedor.Ninguno Then vendedor = vta.ref_vendedor.nombre_completo

        ' fecha_cobro is fecha_emision plus vence days, so vence 30 gives a date 30 days after
        ' emission. numero_venta joins serie and numero with a space, and the FEL values pass
        ' through nz_string.
        dt.Rows.Add(numero,
                    fecha_entrega,
                    hora_entrega,
                    tipo,
                    direccion,
                    observaciones,
                    para,
                    firma,
                    vta.fecha_emision,
                    vta.fecha_emision.AddDays(vta.vence),
                    vta.serie & " " & vta.numero,
                    nz_string(vta.fel_serie),
                    nz_string(vta.fel_numero),
                    vta.nit,
                    vta.nombre,
                    vta.concepto,
                    vta.monto,
                    cliente, vendedor, telefono, email,
                    observaciones_cobro, direccion_cobro, u.nombre_completo)

        Return dt

    End Function
    ''' <summary>
    ''' Builds a one-row table with the card text and the delivery number, given in the same order
    ''' as the columns.
    ''' </summary>
    Public Function impresionTarjeta() As DataTable

        Dim tString = System.Type.GetType("System.String")

        Dim dt As New DataTable
        dt.Columns.Add("para", tString)
        dt.Columns.Add("saludo", tString)
        dt.Columns.Add("firma", tString)
        dt.Columns.Add("numero_entrega", tString)

        dt.Rows.Add(para, saludo, firma, numero)

        Return dt

    End Function

    ''' <summary>
    ''' Filters by seleccion_ids as repartidor ids on ev.repartidor, not by categories. The two
    ''' dates fill {0} and {1}, and the filter fills {2}, which stays empty when no ids are
    ''' selected.
    ''' </summary>
    Shared Function por_repartidor_por_dia(seleccion_categorias As List(Of String),
                                           del As Date,
                                           al As Date,
                                           seleccion_ids As List(Of Integer)) As DataTable

        Dim sel_cat As String = ""
        If seleccion_ids.Count > 0 Then sel_cat = build_criterio(" AND ev.repartidor IN(", seleccion_ids, ")")

        Dim pg As New ParametroGeneral()
        Dim costo = pg.costeo_ultima_compra

        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_repartidores_realizados,
                                     fix(del, True, False),
                                     fix(al, True, False),
                                     sel_cat), "tabla")

    End Function
    ''' <summary>
    ''' Built the same way as por_repartidor_por_dia, with the same id filter, but formats
    ''' qry_repartidores_pendientes.
    ''' </summary>
    Shared Function por_repartidor_pendientes(seleccion_categorias As List(Of String),
                                           del As Date,
                                           al As Date,
                                           seleccion_ids As List(Of Integer)) As DataTable

        Dim sel_cat As String = ""
        If seleccion_ids.Count > 0 Then sel_cat = build_criterio(" AND ev.repartidor IN(", seleccion_ids, ")")

        Dim pg As New ParametroGeneral()
        Dim costo = pg.costeo_ultima_compra

        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_repartidores_pendientes,
                                     fix(del, True, False),
                                     fix(al, True, False),
                                     sel_cat), "tabla")

    End Function
End Class
