''' <summary>
''' Represents one row of the contactos table and also holds the shared queries and reports about
''' contacts. Each mapped property setter copies its value into padmin, which issues the load,
''' insert, update and delete statements. The constructor loads a row when given an id, copies each
''' loaded column back through those same setters, and then calls reset_modificado. insert, update
''' and delete each open the per-instance connection c and close it in a Finally block, while
''' guardar writes through a connection the caller passes in. The Shared functions format SQL from
''' resource or inline text, passing values through Utilidades.fix, and return DataTables or
''' DataSets; unificar merges several contacts into one inside a single transaction.
''' </summary>
Public Class Contacto
    Implements IReferenciaImportableXls
    Implements IConImagen
    ''' <summary>
    ''' Backing field for id. A contact built without an id keeps the default 0 here until insert,
    ''' guardar or the loading constructor assigns the key.
    ''' </summary>
    Private _id As Integer
    ''' <summary>
    ''' The attribute gives the column name, the PostgreSQL type and the contactos_id_seq sequence.
    ''' It is the only mapped property in this class whose attribute passes True flags and a
    ''' sequence name.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "contactos_id_seq")>
    Public Property id As Integer Implements IConImagen.id, IReferenciaImportableXls.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            ' padmin is written before the field so that padmin's copy of the key always matches
            ' the property. The constructor relies on this: it assigns Me.id before padmin.cargar
            ' runs.
            padmin.propiedad("id") = value
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' Change tracker for table contactos in schema public, bound to this instance. Field
    ''' initializers run before the constructor body, so this object already exists when the
    ''' constructor's first assignment to Me.id reaches the setter.
    ''' </summary>
    Public padmin As New Dal.Pg.PropAdmin(Me, "contactos", "public")
    ''' <summary>
    ''' Connection owned by this instance. insert, update, delete and the loading constructor each
    ''' open it and close it in a Finally block, so it is closed again even when the database call
    ''' throws.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Public ReadOnly Property nombre_completo As String
        Get
            ' With no given names, the company alone becomes the display name; that value may
            ' itself be empty or Nothing.
            If String.IsNullOrEmpty(nombres) Then
                Return empresa
            Else
                ' Example: nombres "N", apellidos "A" and empresa "E" give "N A (E)"; with an
                ' empty empresa the result is just "N A".
                Dim txt = nombres & " " & apellidos
                If Not String.IsNullOrEmpty(empresa) Then
                    txt &= " (" & empresa & ")"
                End If
                Return txt
            End If
        End Get
    End Property
    ''' <summary>
    ''' dirección, zona, direccion 2 y municipio del contacto
    ''' </summary>
    Public ReadOnly Property direccion_completa As String
        Get
            Return concatenar_direccion(direccion, zona, direccion2, municipio)
        End Get
    End Property
    ''' <summary>
    ''' Same layout as direccion_completa, but built from the _envio set of columns.
    ''' </summary>
    Public ReadOnly Property direccion_completa_envio As String
        Get
            Return concatenar_direccion(direccion_envio, zona_envio, direccion2_envio, municipio_envio)
        End Get
    End Property
    ''' <summary>
    ''' Same layout again, built from the _cobro set of columns.
    ''' </summary>
    Public ReadOnly Property direccion_completa_cobro As String
        Get
            Return concatenar_direccion(direccion_cobro, zona_cobro, direccion2_cobro, municipio_cobro)
        End Get
    End Property
    ''' <summary>
    ''' This is a Default property, so an instance can be indexed directly, as contacto(True), to
    ''' get a window title. The flag only chooses the prefix.
    ''' </summary>
    Default ReadOnly Property titulo_form(ByVal nuevo As Boolean) As String
        Get
            ' Example: nuevo True with nombre_completo "N A" gives "< nuevo contacto >: N A";
            ' False gives "Contacto: N A".
            If nuevo Then
                Return "< nuevo contacto >: " & nombre_completo
            Else
                Return "Contacto: " & nombre_completo
            End If
        End Get
    End Property
    ReadOnly Property nombre_persona As String
        Get
            ' Unlike nombre_completo, this leaves out empresa and passes apellidos through
            ' Utilidades.nz_string before joining it with a space.
            Return nombres & " " & Utilidades.nz_string(apellidos)
        End Get
    End Property
    Public ReadOnly Property tiene_datos_de_cobro As Boolean
        Get
            ' Billing data counts as present as soon as nit is non-empty; nombre_factura,
            ' direccion_factura and telefono_factura are not checked here.
            Return Not String.IsNullOrEmpty(nit)
        End Get
    End Property
    Public ReadOnly Property tabla As String Implements IConImagen.tabla
        Get
            ' Fixed table name for the image interface; it is the same table that padmin maps.
            Return "contactos"
        End Get
    End Property
    Public ReadOnly Property labelText As String Implements IConImagen.labelText
        Get
            ' The label shown next to the image is the same display name as nombre_completo, so it
            ' falls back to the company when there are no given names.
            Return nombre_completo
        End Get
    End Property
    ''' <summary>
    ''' Import entry point from IReferenciaImportableXls. It inserts through the caller's
    ''' connection, so opening and closing that connection, and any transaction around it, are left
    ''' to the caller.
    ''' </summary>
    Public Sub guardar(cn As Npgsql.NpgsqlConnection) Implements IReferenciaImportableXls.guardar
        padmin.insert(cn, False)
        ' The key is read back from padmin after the insert so the object carries its new database
        ' id. Assigning it through the property also writes it back into padmin.
        id = padmin.propiedad("id")
    End Sub
    ''' <summary>
    ''' Builds a one-line address from four parts. zona and direccion2 are added only when
    ''' non-empty, each after a space, and zona is preceded by the word "Zona".
    ''' </summary>
    Private Function concatenar_direccion(ByVal direccion As String, ByVal zona As String, direccion2 As String, municipio As Integer) As String
        ' Example: direccion "Calle 1", zona "4", an empty direccion2 and municipio
        ' Integer.MinValue give "Calle 1 Zona 4". If direccion is Nothing, VB's & treats it as
        ' empty and the result starts with a space.
        Dim result = direccion
        If Not String.IsNullOrEmpty(zona) Then result &= " Zona " & zona
        If Not String.IsNullOrEmpty(direccion2) Then result &= " " & direccion2
        ' Integer.MinValue is the only value that skips the Municipio lookup. A contact created
        ' without an id keeps municipio at 0, so it still takes this branch.
        If municipio > Integer.MinValue Then
            Dim muni = New Municipio(municipio)
            ' Appends the Municipio object's municipio and departamento, separated by a comma,
            ' after a space.
            result &= " " & muni.municipio & ", " & muni.departamento
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns True as soon as any of the four billing values passed in differs from the stored
    ''' one, checking nit, then name, address and phone. Returns False only when all four match.
    ''' </summary>
    Public Function datos_cobro_actualizados(ByVal nit As String, ByVal nombre As String, ByVal direccion As String, ByVal telefono As String) As Boolean
        ' Me is required because the parameter nit hides the property. VB's string <> treats
        ' Nothing and "" as equal, so a stored Nothing compared with an empty argument counts as
        ' unchanged.
        If Me.nit <> nit Then Return True
        If nombre_factura <> nombre Then Return True
        If direccion_factura <> direccion Then Return True
        If telefono_factura <> telefono Then Return True
        Return False
    End Function
    Public Function sql_insert() As String
        ' Returns padmin's INSERT text without running it; nothing is written to the database
        ' here.
        Return padmin.sql_insert(True, False)
    End Function
    Public Shared Function por_nombres(ByVal nombres As String, apellidos As String, empresa As String, direccion As String) As Contacto
        ' qry_contacto_por_nombres receives name, surname, company and address as placeholders {0}
        ' to {3}, in that order, each passed through Utilidades.fix.
        Dim qry = String.Format(My.Resources.qry_contacto_por_nombres,
                                Utilidades.fix(nombres, True, False),
                                Utilidades.fix(apellidos, True, False),
                                Utilidades.fix(empresa, True, False),
                                Utilidades.fix(direccion, True, False))
        Dim id = Utilidades.nz_integer(Dal.Pg.Query.scalar(qry))
        ' A result that nz_integer turns into 0 means no match and returns Nothing. Otherwise the
        ' constructor loads the whole row, which is a second query.
        If id = 0 Then Return Nothing
        Return New Contacto(id)
    End Function
    ''' <summary>
    ''' si la persona tuvo contrato laboral entre dos fechas, devuelve el id del contrato
    ''' </summary>
    ''' <param name="idContacto"></param>
    ''' <param name="del"></param>
    ''' <param name="al"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function contratoVigente(ByVal idContacto As Integer, ByVal del As Date, al As Date) As Integer
        ' contratos_trabajo_vigentes is called with the two dates as {0} and {1}. The join keeps
        ' only the contracts it returns, and the WHERE clause limits them to the contact in {2}.
        Dim qryContrato = String.Format("SELECT c.id " & _
                                "FROM contratos_trabajo c " & _
                                "JOIN contratos_trabajo_vigentes({0}, {1}) v ON c.id=v.id " & _
                                "WHERE c.contacto={2}", _
                                Utilidades.fix(del, True, False), _
                                Utilidades.fix(al, True, False), _
                                Utilidades.fix(idContacto, True, False))
        ' The raw scalar goes through nz_integer, so callers test the result the same way
        ' por_nombres tests its own lookup against 0.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar(qryContrato))
    End Function
    ''' <summary>
    ''' Moves every reference from each contact in contactos to destino, then deletes those
    ''' contacts. Both steps run in one transaction on a dedicated connection.
    ''' </summary>
    Public Shared Sub unificar(ByVal contactos As List(Of Integer), ByVal destino As Integer)
        Dim sql As New System.Text.StringBuilder
        ' {1} appears twice in this template. Example: table compras, column proveedor, destino 7
        ' and cnt 5 give "UPDATE compras SET proveedor=7 WHERE proveedor=5;".
        Dim upd = "UPDATE {0} SET {1}={2} WHERE {1}={3};"
        ' Twenty-nine table and column pairs that store a contact id; ventas appears twice, for
        ' cliente and for solicitante. Rows in any table not listed here are not moved to destino.
        Dim referencias = New List(Of Tuple(Of String, String)) From {
            Tuple.Create(Of String, String)("asociaciones_empleados", "empleado"),
            Tuple.Create(Of String, String)("boletas_ausencias", "empleado"),
            Tuple.Create(Of String, String)("boletas_sueldos", "empleado"),
            Tuple.Create(Of String, String)("boletas_sueldos_anticipos", "empleado"),
            Tuple.Create(Of String, String)("compras", "proveedor"),
            Tuple.Create(Of String, String)("consignacion_devoluciones", "contacto"),
            Tuple.Create(Of String, String)("consignacion_recibos", "contacto"),
            Tuple.Create(Of String, String)("contratos_trabajo", "contacto"),
            Tuple.Create(Of String, String)("cotizaciones", "cliente"),
            Tuple.Create(Of String, String)("cotizaciones_campos", "contacto_dirigida_a"),
            Tuple.Create(Of String, String)("encargados_servicios", "contacto"),
            Tuple.Create(Of String, String)("entregas_ventas", "contacto"),
            Tuple.Create(Of String, String)("fondos_bancos", "contacto"),
            Tuple.Create(Of String, String)("hojas_trabajo", "cliente"),
            Tuple.Create(Of String, String)("mensajes_contactos", "id_asociado"),
            Tuple.Create(Of String, String)("notas_compras", "proveedor"),
            Tuple.Create(Of String, String)("notas_ventas", "cliente"),
            Tuple.Create(Of String, String)("oportunidades", "empresa"),
            Tuple.Create(Of String, String)("oportunidades_contactos", "contacto"),
            Tuple.Create(Of String, String)("ordenes_compra", "proveedor"),
            Tuple.Create(Of String, String)("prestamos_terceros", "contacto"),
            Tuple.Create(Of String, String)("prestamos_terceros_recibos", "contacto"),
            Tuple.Create(Of String, String)("productos_codigos_proveedores", "proveedor"),
            Tuple.Create(Of String, String)("proyectos", "cliente"),
            Tuple.Create(Of String, String)("recibos_caja", "cliente"),
            Tuple.Create(Of String, String)("retenciones", "contacto"),
            Tuple.Create(Of String, String)("salidas_bodega", "contacto"),
            Tuple.Create(Of String, String)("ventas", "cliente"),
            Tuple.Create(Of String, String)("ventas", "solicitante")
            }
        ' A new connection is opened because this method is Shared and cannot use the instance
        ' field c.
        Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            ' Updates and deletes share this transaction. If anything throws before Commit,
            ' disposing the uncommitted transaction rolls it back, so no contact is left
            ' half-merged.
            Using trn = cn.BeginTransaction
                sql.Clear()
                ' Example: contactos {5, 7, 9} with destino 7 queues 29 updates for 5 and 29 for
                ' 9, giving 58 statements sent as one batch; destino itself is skipped. A
                ' duplicated id only repeats statements that match no rows the second time.
                For Each cnt In contactos
                    If cnt <> destino Then
                        For Each ref In referencias
                            sql.Append(String.Format(upd, ref.Item1, ref.Item2, destino, cnt) & ";")
                        Next
                    End If
                Next
                ' The updates run before the delete so that no referencing row still holds an id
                ' that the next step removes.
                Using cm As New Npgsql.NpgsqlCommand(sql.ToString, cn, trn)
                    cm.ExecuteNonQuery()
                End Using
                ' Uses the same filter as the loop, so in the example only 5 and 9 are deleted and
                ' the destino row is kept.
                Dim borrar = contactos.Where(Function(x) x <> destino).ToList()
                ' The DELETE is skipped when contactos contains nothing but destino.
                If borrar.Count > 0 Then
                    Using cm As New Npgsql.NpgsqlCommand(String.Format("DELETE FROM contactos WHERE id IN {0}", _
                                                                       Utilidades.build_criterio("(", borrar, ")")), cn, trn)
                        cm.ExecuteNonQuery()
                    End Using
                End If
                ' Until this Commit, neither the reassignments nor the deletions are visible to
                ' other connections.
                trn.Commit()
            End Using
        End Using
    End Sub
    Public Function encargadoServicio() As EncargadoServicio
        ' Uses this instance's id, so it only finds a row once the contact has been loaded or
        ' inserted.
        Dim idES = Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT id FROM encargados_servicios WHERE contacto = " & Utilidades.fix(id, True, False)))
        ' Any id of 0 or less means the contact has no encargados_servicios row, and Nothing is
        ' returned.
        If idES <= 0 Then
            Return Nothing
        Else
            Return New EncargadoServicio(idES)
        End If
    End Function
    Public Shared Function lista() As DataTable
        ' Runs the qry_lista_contactos resource as is, with no placeholders filled.
        Return Dal.Pg.Query.tabla(My.Resources.qry_lista_contactos, "tabla")
    End Function
    Public Shared Function estado_cuenta(idsContactos As List(Of String), ByVal al As Date) As DataSet
        Dim ds = New DataSet("Encabezado")
        ' The string ids are joined with commas and placed unchanged into {0}. For example
        ' {"3","8"} becomes "3,8", and an empty list becomes an empty string. {1} is the cutoff
        ' date.
        Dim ids = String.Join(",", idsContactos)
        Dim tblDocs = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_estado_cuenta_contacto, ids, Utilidades.fix(al, True, False)), "tabla")
        ' Both queries return a table named "tabla", and a DataSet cannot hold two tables with the
        ' same name. Each table is therefore renamed before it is added, and the relation code
        ' below looks them up by these new names.
        tblDocs.TableName = "Encabezado"
        ds.Tables.Add(tblDocs)

        Dim tblDetalle = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_estado_cuenta_contacto_detalle, ids, Utilidades.fix(al, True, False)), "tabla")
        tblDetalle.TableName = "Detalle"
        ds.Tables.Add(tblDetalle)

        Dim tablePadre = ds.Tables("Encabezado")
        Dim tableHijo = ds.Tables("Detalle")
        ' Composite key: a detail row belongs to a header row only when both id and tipo match.
        Dim columnPadre(1) As DataColumn
        columnPadre(0) = tablePadre.Columns("id")
        columnPadre(1) = tablePadre.Columns("tipo")
        Dim columnHijo(1) As DataColumn
        columnHijo(0) = tableHijo.Columns("id")
        columnHijo(1) = tableHijo.Columns("tipo")
        ' Passing False for createConstraints adds no unique or foreign key constraint. Repeated
        ' header keys, or detail rows with no header, therefore do not throw when the relation is
        ' added.
        Dim relation = New DataRelation("Pagos", columnPadre, columnHijo, False)
        ds.Relations.Add(relation)
        Return ds
    End Function
    ''' <summary>
    ''' Same shape as estado_cuenta, but both queries take the contact list in {0} and the range del
    ''' and al in {1} and {2}.
    ''' </summary>
    Public Shared Function movimiento_cuenta(idsContactos As List(Of String), ByVal del As Date, ByVal al As Date) As DataSet
        Dim ds = New DataSet("Encabezado")
        Dim ids = String.Join(",", idsContactos)
        Dim tblDocs = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_movimiento_cuenta_cliente, ids, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        ' Renamed for the same reason as in estado_cuenta: both query results are named "tabla".
        tblDocs.TableName = "Encabezado"
        ds.Tables.Add(tblDocs)

        Dim tblDetalle = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_movimiento_cuenta_cliente_detalle, ids, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        tblDetalle.TableName = "Detalle"
        ds.Tables.Add(tblDetalle)

        Dim tablePadre = ds.Tables("Encabezado")
        Dim tableHijo = ds.Tables("Detalle")
        Dim columnPadre(1) As DataColumn
        columnPadre(0) = tablePadre.Columns("id")
        columnPadre(1) = tablePadre.Columns("tipo")
        Dim columnHijo(1) As DataColumn
        columnHijo(0) = tableHijo.Columns("id")
        columnHijo(1) = tableHijo.Columns("tipo")
        ' Same composite (id, tipo) relation, also named "Pagos" and also without constraints.
        Dim relation = New DataRelation("Pagos", columnPadre, columnHijo, False)
        ds.Relations.Add(relation)
        Return ds
    End Function
    Public Shared Function documentos_asociables(ByVal contacto As Integer, del As Date, ByVal al As Date) As DataTable
        ' Placeholders are the contact, then del, then al, in that order.
        Dim tblDocs = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_documentos_historial_contacto, Utilidades.fix(contacto, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        tblDocs.Rows.Add("< todos >")
        Return tblDocs
    End Function
    Public Shared Function documentos_asociados(ByVal contacto As Integer, del As Date, ByVal al As Date, ByVal permitidoSueldos As Boolean) As DataTable
        Dim tblDocs As DataTable
        ' The flag only chooses between the two history queries. Both take contact, del and al as
        ' {0}, {1} and {2}.
        If Not permitidoSueldos Then
            tblDocs = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_historial_contacto, Utilidades.fix(contacto, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        Else
            tblDocs = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_historial_contacto_con_sueldos, Utilidades.fix(contacto, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
        End If
        Return tblDocs
    End Function
    Public Shared Function lista_anticipos(ByVal contacto As Integer, ByVal deSueldos As Boolean) As DataTable
        Dim tbl As DataTable
        ' The flag chooses between the qry_anticipos_cliente and qry_anticipos_empleado resources;
        ' both receive only the contact, in {0}.
        If Not deSueldos Then
            tbl = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_anticipos_cliente, Utilidades.fix(contacto, True, False)), "tabla")
        Else
            tbl = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_anticipos_empleado, Utilidades.fix(contacto, True, False)), "tabla")
        End If
        Return tbl
    End Function
    Public Shared Function estado_prestamos(ByVal contacto As Integer, ByVal fecha As Date) As DataTable
        ' Here the date goes into {0} and the contact into {1}. The argument order must match the
        ' placeholders in qry_contacto_estado_prestamos.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_contacto_estado_prestamos, Utilidades.fix(fecha, True, False), Utilidades.fix(contacto, True, False)), "tabla")
    End Function
    Public Shared Function movimiento_prestamos(ByVal contacto As Integer, ByVal del As Date, al As Date) As DataTable
        ' del and al fill {0} and {1}, and the contact fills {2}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_contacto_movimiento_prestamos, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(contacto, True, False)), "tabla")
    End Function
    Public Shared Function estado_proyectos(ByVal contacto As Integer, ByVal fecha As Date) As DataTable
        ' Unlike estado_prestamos, the contact fills {0} and the date fills {1}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_contacto_estado_proyectos, Utilidades.fix(contacto, True, False), Utilidades.fix(fecha, True, False)), "tabla")
    End Function
    Public Shared Function movimiento_proyectos(ByVal contacto As Integer, del As Date, al As Date) As DataTable
        ' The contact fills {0}, followed by the range del and al in {1} and {2}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_contacto_movimiento_proyectos, Utilidades.fix(contacto, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function listaProveedoresConsignacion() As DataTable
        ' DISTINCT collapses the one row per consignment receipt produced by the join. COALESCE
        ' falls back to nombre_factura when nombre_cliente returns NULL, and the ORDER BY repeats
        ' the same expression so the list is sorted by the name it shows.
        Return Dal.Pg.Query.tabla("SELECT DISTINCT contactos.id, COALESCE(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), contactos.nombre_factura) AS nombre " & _
                               "FROM contactos " & _
                               "JOIN consignacion_recibos ON contactos.id=consignacion_recibos.contacto " & _
                               "ORDER BY COALESCE(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), contactos.nombre_factura)", "tabla")
    End Function
    Public Shared Function id_por_nit(nit As String) As Integer
        Dim qry As String = "" & _
            "SELECT contactos.id " & _
            "FROM   contactos " & _
            "WHERE  nit={0}"
        ' The nit passes through Utilidades.fix before being placed into {0}, and the scalar
        ' result passes through nz_integer.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format(qry, Utilidades.fix(nit, True, False))))
    End Function
    Public Shared Function listaEmpleados() As DataTable
        ' Same name expression as listaProveedoresConsignacion, but keeps only contacts that
        ' appear in encargados_servicios.
        Return Dal.Pg.Query.tabla("SELECT DISTINCT contactos.id, COALESCE(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), contactos.nombre_factura) AS nombre " & _
                                  "FROM contactos " & _
                                  "JOIN encargados_servicios ON contactos.id = encargados_servicios.contacto " & _
                                  "ORDER BY COALESCE(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), contactos.nombre_factura)", "tabla")
    End Function
    ''' <summary>
    ''' The report functions from here on share one parameter list: categories, del, al and selected
    ''' ids. This one runs qry_listado_contactos with no placeholders filled.
    ''' </summary>
    Public Shared Function reporte(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_listado_contactos, "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Only al is used, as the cutoff date in {0}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar, Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_detallado(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_detallado, Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_entre_fechas(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' del and al fill {0} and {1}, and {2} receives the date returned by
        ' Dal.Pg.Servidor.fecha.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_entre_fechas, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(Dal.Pg.Servidor.fecha, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_detallado_fec_venc(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Runs the same qry_cuentas_por_cobrar_detallado query as cuentas_por_cobrar_detallado,
        ' with al in {0}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_detallado, _
                                        Utilidades.fix(al, _
                                        True, _
                                        False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_detallado_fec_venc_dol(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Dollar version of the detailed query, again with only al in {0}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_detallado_dolares, _
                                        Utilidades.fix(al, _
                                        True, _
                                        False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_integrado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataSet
        Dim ds = New DataSet("Encabezado")
        ' The query texts come from cuentas_por_cobrar_integrado_datos and
        ' cuentas_por_cobrar_integrado_detalle, both cut off at al.
        Dim tbl = Dal.Pg.Query.tabla(cuentas_por_cobrar_integrado_datos(al), "tabla")
        tbl.TableName = "Encabezado"
        ds.Tables.Add(tbl)
        Dim tblDetalle = Dal.Pg.Query.tabla(cuentas_por_cobrar_integrado_detalle(al), "tabla")
        tblDetalle.TableName = "Detalle"
        ds.Tables.Add(tblDetalle)

        Dim tablePadre = ds.Tables("Encabezado")
        Dim tableHijo = ds.Tables("Detalle")
        Dim columnPadre = tablePadre.Columns("venta")
        Dim columnHijo = tableHijo.Columns("venta")
        ' Single-column relation on venta, again without constraints, so detail rows without a
        ' matching header do not throw.
        Dim relation = New DataRelation("PagosVentas", columnPadre, columnHijo, False)
        ds.Relations.Add(relation)
        Return ds
    End Function
    Public Shared Function cuentas_por_cobrar_dolares(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Dollar version of cuentas_por_cobrar, cut off at al in {0}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_dolares, Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_dolares_detallado(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_detallado_dolares, Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_dolares_integrado(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataSet
        Dim ds = New DataSet("Encabezado")
        ' Dollar version of cuentas_por_cobrar_integrado. Its queries are formatted inline here
        ' instead of through helper functions.
        Dim tbl = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_integrado_dolares, Utilidades.fix(al, True, False)), "tabla")
        tbl.TableName = "Encabezado"
        ds.Tables.Add(tbl)
        Dim tblDetalle = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_integrado_detalle_dolares, Utilidades.fix(al, True, False)), "tabla")
        tblDetalle.TableName = "Detalle"
        ds.Tables.Add(tblDetalle)

        Dim tablePadre = ds.Tables("Encabezado")
        Dim tableHijo = ds.Tables("Detalle")
        Dim columnPadre = tablePadre.Columns("venta")
        Dim columnHijo = tableHijo.Columns("venta")
        Dim relation = New DataRelation("PagosVentas", columnPadre, columnHijo, False)
        ds.Relations.Add(relation)
        Return ds
    End Function
    Public Shared Function cuentas_por_cobrar_ruta(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Grouping by route comes from the qry_cuentas_por_cobrar_ruta resource; only al is
        ' passed, in {0}.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_ruta, Utilidades.fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_vendedor(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' An empty id list produces an empty criterion, so the query runs with no vendor filter.
        If seleccion_ids.Count > 0 Then
            ' build_criterio receives the opening " AND cuentas.id_vendedor IN (" and the closing
            ' ") " to place around the ids. The result fills {1} of the query.
            Dim cri = Utilidades.build_criterio(" AND cuentas.id_vendedor IN (", seleccion_ids, ") ")
            Return Dal.Pg.Query.tabla(cuentas_por_cobrar_vendedor_datos(al, cri), "tabla")
        Else
            Return Dal.Pg.Query.tabla(cuentas_por_cobrar_vendedor_datos(al, ""), "tabla")
        End If
    End Function
    Public Shared Function cuentas_por_cobrar_vendedor_detallado(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Same filter rule as cuentas_por_cobrar_vendedor, applied to the detailed query.
        If seleccion_ids.Count > 0 Then
            Dim cri = Utilidades.build_criterio(" AND cuentas.id_vendedor IN (", seleccion_ids, ") ")
            Return Dal.Pg.Query.tabla(cuentas_por_cobrar_vendedor_detallado_datos(al, cri), "tabla")
        Else
            Return Dal.Pg.Query.tabla(cuentas_por_cobrar_vendedor_detallado_datos(al, ""), "tabla")
        End If
    End Function
    Public Shared Function cuentas_por_cobrar_vendedor_integrado(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataSet
        Dim ds = New DataSet("Encabezado")
        Dim cri = String.Empty
        ' The header query filters on cuentas.id_vendedor.
        If seleccion_ids.Count > 0 Then cri = Utilidades.build_criterio(" AND cuentas.id_vendedor IN (", seleccion_ids, ") ")
        Dim tbl = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_por_vendedor_integrado, Utilidades.fix(al, True, False), cri), "tabla")
        tbl.TableName = "Encabezado"
        ds.Tables.Add(tbl)
        Dim criterio = String.Empty
        ' The detail query filters on ventas.vendedor, so the same ids need a second criterion
        ' built for that column.
        If seleccion_ids.Count > 0 Then criterio = Utilidades.build_criterio(" AND ventas.vendedor IN (", seleccion_ids, ") ")
        Dim tblDetalle = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_por_vendedor_integrado_detalle, Utilidades.fix(al, True, False), criterio), "tabla")
        tblDetalle.TableName = "Detalle"
        ds.Tables.Add(tblDetalle)
        Dim tablePadre = ds.Tables("Encabezado")
        Dim tableHijo = ds.Tables("Detalle")

        Dim columnPadre = tablePadre.Columns("venta")
        Dim columnHijo = tableHijo.Columns("venta")
        ' Links headers and details on venta. With both filters built from the same ids, details
        ' stay within the headers they belong to.
        Dim relation = New DataRelation("PagosVentas", columnPadre, columnHijo, False)
        ds.Relations.Add(relation)
        Return ds
    End Function
    Public Shared Function entregas_domicilio(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' del is the value passed, and it fills the single date placeholder of
        ' qry_entregas_domicilio.
        Dim qry = entregas_domicilio_datos(del)
        Return Dal.Pg.Query.tabla(qry, "tabla")
    End Function
    Public Shared Function cuentas_por_cobrar_integrado_datos(ByVal fecha As Date) As String
        ' Returns only the SQL text; cuentas_por_cobrar_integrado runs it.
        Return String.Format(My.Resources.qry_cuentas_por_cobrar_integrado, Utilidades.fix(fecha, True, False))
    End Function
    Public Shared Function cuentas_por_cobrar_integrado_detalle(ByVal fecha As Date) As String
        Return String.Format(My.Resources.qry_cuentas_por_cobrar_integrado_detalle, Utilidades.fix(fecha, True, False))
    End Function
    Public Shared Function entregas_domicilio_datos(ByVal al As Date) As String
        ' The parameter named al receives whatever date the caller passes; entregas_domicilio
        ' passes its del.
        Return String.Format(My.Resources.qry_entregas_domicilio, Utilidades.fix(al, True, False))
    End Function
    Public Shared Function cuentas_por_cobrar_vendedor_datos(ByVal fecha As Date, criterio As String) As String
        ' criterio is inserted into {1} exactly as given, so it must be empty or start with " AND
        ' ".
        Return String.Format(My.Resources.qry_cuentas_por_cobrar_por_vendedor, Utilidades.fix(fecha, True, False), criterio)
    End Function
    Public Shared Function cuentas_por_cobrar_vendedor_detallado_datos(ByVal fecha As Date, criterio As String) As String
        ' Detailed counterpart of cuentas_por_cobrar_vendedor_datos, with the same {0} date and
        ' {1} criterion.
        Return String.Format(My.Resources.qry_cuentas_por_cobrar_por_vendedor_detallado, Utilidades.fix(fecha, True, False), criterio)
    End Function
    Public Shared Function liquidacionConsignacion(ByVal idContacto As Integer, del As Date, al As Date, bodegas As List(Of Integer)) As DataTable
        Dim cri = String.Empty
        Dim criSal = String.Empty
        ' One list of warehouses filters both sales and stock outputs. An empty list leaves both
        ' criteria empty, and every warehouse is included.
        If bodegas.Count > 0 Then
            cri = Utilidades.build_criterio(" AND ventas.bodega IN (", bodegas, ") ")
            criSal = Utilidades.build_criterio(" AND salidas.bodega IN (", bodegas, ") ")
        End If
        ' {0} and {1} are the dates, {2} is the integer idContacto placed directly without fix,
        ' and {3} and {4} are the sales and output criteria.
        Dim qry = String.Format(My.Resources.qry_liquidacion_consignacion_proveedor,
                                Utilidades.fix(del, True, False),
                                Utilidades.fix(al, True, False),
                                idContacto,
                                cri,
                                criSal
                                )
        Return Dal.Pg.Query.tabla(qry, "tabla")
    End Function
    Public Shared Function reporteMesCumple(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' The selected ids are wrapped in parentheses and placed into {0} of qry_clientes_cumple.
        Dim cri As String = Utilidades.build_criterio(" (", seleccion_ids, ") ")
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_clientes_cumple, cri), "tabla")
    End Function
    Public Shared Function reporteIndemnizaciones(seleccion_categorias As List(Of String), ByVal del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' {0} is used twice: calculo_prestaciones runs as of al, and only the rows whose fin
        ' equals al are kept.
        Dim qry = String.Format("SELECT * FROM calculo_prestaciones({0}) WHERE fin={0}",
            Utilidades.fix(al, True, False))
        Return Dal.Pg.Query.tabla(qry, "tabla")
    End Function

    ''' <summary>
    ''' Each mapped property below has the same shape: Dal.Prop gives the column and its type, and
    ''' the setter writes padmin first and the field second. Any assignment, including those made by
    ''' the constructor, therefore reaches padmin.
    ''' </summary>
    <Dal.Prop("apellidos", "varchar", False, False, "")>
    Public Property apellidos As String
        Get
            Return _apellidos
        End Get
        Set(value As String)
            padmin.propiedad("apellidos") = value
            _apellidos = value
        End Set
    End Property
    Private _apellidos As String

    ''' <summary>
    ''' An int4 column held as Integer, so a new contact carries 0 here until it is set.
    ''' </summary>
    <Dal.Prop("banco", "int4", False, False, "")>
    Public Property banco As Integer
        Get
            Return _banco
        End Get
        Set(value As Integer)
            padmin.propiedad("banco") = value
            _banco = value
        End Set
    End Property
    Private _banco As Integer

    <Dal.Prop("celular", "varchar", False, False, "")>
    Public Property celular As String
        Get
            Return _celular
        End Get
        Set(value As String)
            padmin.propiedad("celular") = value
            _celular = value
        End Set
    End Property
    Private _celular As String

    <Dal.Prop("codigo", "varchar", False, False, "")>
    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(value As String)
            padmin.propiedad("codigo") = value
            _codigo = value
        End Set
    End Property
    Private _codigo As String

    <Dal.Prop("codigo_igss", "varchar", False, False, "")>
    Public Property codigo_igss As String
        Get
            Return _codigo_igss
        End Get
        Set(value As String)
            padmin.propiedad("codigo_igss") = value
            _codigo_igss = value
        End Set
    End Property
    Private _codigo_igss As String

    <Dal.Prop("codigo_ocupacion", "varchar", False, False, "")>
    Public Property codigo_ocupacion As String
        Get
            Return _codigo_ocupacion
        End Get
        Set(value As String)
            padmin.propiedad("codigo_ocupacion") = value
            _codigo_ocupacion = value
        End Set
    End Property
    Private _codigo_ocupacion As String

    <Dal.Prop("cuenta_bancaria", "varchar", False, False, "")>
    Public Property cuenta_bancaria As String
        Get
            Return _cuenta_bancaria
        End Get
        Set(value As String)
            padmin.propiedad("cuenta_bancaria") = value
            _cuenta_bancaria = value
        End Set
    End Property
    Private _cuenta_bancaria As String

    <Dal.Prop("cuenta_es_ahorro", "bool", False, False, "")>
    Public Property cuenta_es_ahorro As Boolean
        Get
            Return _cuenta_es_ahorro
        End Get
        Set(value As Boolean)
            padmin.propiedad("cuenta_es_ahorro") = value
            _cuenta_es_ahorro = value
        End Set
    End Property
    Private _cuenta_es_ahorro As Boolean

    ''' <summary>
    ''' First part of direccion_completa; concatenar_direccion appends zona, direccion2 and the
    ''' municipality after it.
    ''' </summary>
    <Dal.Prop("direccion", "varchar", False, False, "")>
    Public Property direccion As String
        Get
            Return _direccion
        End Get
        Set(value As String)
            padmin.propiedad("direccion") = value
            _direccion = value
        End Set
    End Property
    Private _direccion As String

    <Dal.Prop("direccion2", "varchar", False, False, "")>
    Public Property direccion2 As String
        Get
            Return _direccion2
        End Get
        Set(value As String)
            padmin.propiedad("direccion2") = value
            _direccion2 = value
        End Set
    End Property
    Private _direccion2 As String

    <Dal.Prop("direccion2_cobro", "varchar", False, False, "")>
    Public Property direccion2_cobro As String
        Get
            Return _direccion2_cobro
        End Get
        Set(value As String)
            padmin.propiedad("direccion2_cobro") = value
            _direccion2_cobro = value
        End Set
    End Property
    Private _direccion2_cobro As String

    <Dal.Prop("direccion2_envio", "varchar", False, False, "")>
    Public Property direccion2_envio As String
        Get
            Return _direccion2_envio
        End Get
        Set(value As String)
            padmin.propiedad("direccion2_envio") = value
            _direccion2_envio = value
        End Set
    End Property
    Private _direccion2_envio As String

    <Dal.Prop("direccion_cobro", "varchar", False, False, "")>
    Public Property direccion_cobro As String
        Get
            Return _direccion_cobro
        End Get
        Set(value As String)
            padmin.propiedad("direccion_cobro") = value
            _direccion_cobro = value
        End Set
    End Property
    Private _direccion_cobro As String

    <Dal.Prop("direccion_envio", "varchar", False, False, "")>
    Public Property direccion_envio As String
        Get
            Return _direccion_envio
        End Get
        Set(value As String)
            padmin.propiedad("direccion_envio") = value
            _direccion_envio = value
        End Set
    End Property
    Private _direccion_envio As String

    ''' <summary>
    ''' One of the four stored values that datos_cobro_actualizados compares against.
    ''' </summary>
    <Dal.Prop("direccion_factura", "varchar", False, False, "")>
    Public Property direccion_factura As String
        Get
            Return _direccion_factura
        End Get
        Set(value As String)
            padmin.propiedad("direccion_factura") = value
            _direccion_factura = value
        End Set
    End Property
    Private _direccion_factura As String

    <Dal.Prop("dpi", "varchar", False, False, "")>
    Public Property dpi As String
        Get
            Return _dpi
        End Get
        Set(value As String)
            padmin.propiedad("dpi") = value
            _dpi = value
        End Set
    End Property
    Private _dpi As String

    <Dal.Prop("email", "varchar", False, False, "")>
    Public Property email As String
        Get
            Return _email
        End Get
        Set(value As String)
            padmin.propiedad("email") = value
            _email = value
        End Set
    End Property
    Private _email As String

    <Dal.Prop("email_alterno", "varchar", False, False, "")>
    Public Property email_alterno As String
        Get
            Return _email_alterno
        End Get
        Set(value As String)
            padmin.propiedad("email_alterno") = value
            _email_alterno = value
        End Set
    End Property
    Private _email_alterno As String

    <Dal.Prop("email_contacto_cobros", "text", False, False, "")>
    Public Property email_contacto_cobros As String
        Get
            Return _email_contacto_cobros
        End Get
        Set(value As String)
            padmin.propiedad("email_contacto_cobros") = value
            _email_contacto_cobros = value
        End Set
    End Property
    Private _email_contacto_cobros As String

    ''' <summary>
    ''' Used by nombre_completo, both as the whole display name when nombres is empty and as the
    ''' parenthesised suffix otherwise.
    ''' </summary>
    <Dal.Prop("empresa", "varchar", False, False, "")>
    Public Property empresa As String
        Get
            Return _empresa
        End Get
        Set(value As String)
            padmin.propiedad("empresa") = value
            _empresa = value
        End Set
    End Property
    Private _empresa As String

    <Dal.Prop("estado_civil", "varchar", False, False, "")>
    Public Property estado_civil As String
        Get
            Return _estado_civil
        End Get
        Set(value As String)
            padmin.propiedad("estado_civil") = value
            _estado_civil = value
        End Set
    End Property
    Private _estado_civil As String

    <Dal.Prop("fax", "varchar", False, False, "")>
    Public Property fax As String
        Get
            Return _fax
        End Get
        Set(value As String)
            padmin.propiedad("fax") = value
            _fax = value
        End Set
    End Property
    Private _fax As String

    <Dal.Prop("idioma", "varchar", False, False, "")>
    Public Property idioma As String
        Get
            Return _idioma
        End Get
        Set(value As String)
            padmin.propiedad("idioma") = value
            _idioma = value
        End Set
    End Property
    Private _idioma As String

    <Dal.Prop("igss_apellido_casada", "text", False, False, "")>
    Public Property igss_apellido_casada As String
        Get
            Return _igss_apellido_casada
        End Get
        Set(value As String)
            padmin.propiedad("igss_apellido_casada") = value
            _igss_apellido_casada = value
        End Set
    End Property
    Private _igss_apellido_casada As String

    <Dal.Prop("igss_codigo_actividad", "text", False, False, "")>
    Public Property igss_codigo_actividad As String
        Get
            Return _igss_codigo_actividad
        End Get
        Set(value As String)
            padmin.propiedad("igss_codigo_actividad") = value
            _igss_codigo_actividad = value
        End Set
    End Property
    Private _igss_codigo_actividad As String

    <Dal.Prop("igss_primer_apellido", "text", False, False, "")>
    Public Property igss_primer_apellido As String
        Get
            Return _igss_primer_apellido
        End Get
        Set(value As String)
            padmin.propiedad("igss_primer_apellido") = value
            _igss_primer_apellido = value
        End Set
    End Property
    Private _igss_primer_apellido As String

    <Dal.Prop("igss_primer_nombre", "text", False, False, "")>
    Public Property igss_primer_nombre As String
        Get
            Return _igss_primer_nombre
        End Get
        Set(value As String)
            padmin.propiedad("igss_primer_nombre") = value
            _igss_primer_nombre = value
        End Set
    End Property
    Private _igss_primer_nombre As String

    <Dal.Prop("igss_segundo_apellido", "text", False, False, "")>
    Public Property igss_segundo_apellido As String
        Get
            Return _igss_segundo_apellido
        End Get
        Set(value As String)
            padmin.propiedad("igss_segundo_apellido") = value
            _igss_segundo_apellido = value
        End Set
    End Property
    Private _igss_segundo_apellido As String

    <Dal.Prop("igss_segundo_nombre", "text", False, False, "")>
    Public Property igss_segundo_nombre As String
        Get
            Return _igss_segundo_nombre
        End Get
        Set(value As String)
            padmin.propiedad("igss_segundo_nombre") = value
            _igss_segundo_nombre = value
        End Set
    End Property
    Private _igss_segundo_nombre As String

    <Dal.Prop("igss_tiempo_contrato_parcial", "bool", False, False, "")>
    Public Property igss_tiempo_contrato_parcial As Boolean
        Get
            Return _igss_tiempo_contrato_parcial
        End Get
        Set(value As Boolean)
            padmin.propiedad("igss_tiempo_contrato_parcial") = value
            _igss_tiempo_contrato_parcial = value
        End Set
    End Property
    Private _igss_tiempo_contrato_parcial As Boolean

    <Dal.Prop("igss_trabajador_temporal", "bool", False, False, "")>
    Public Property igss_trabajador_temporal As Boolean
        Get
            Return _igss_trabajador_temporal
        End Get
        Set(value As Boolean)
            padmin.propiedad("igss_trabajador_temporal") = value
            _igss_trabajador_temporal = value
        End Set
    End Property
    Private _igss_trabajador_temporal As Boolean

    <Dal.Prop("lista_precios", "int4", False, False, "")>
    Public Property lista_precios As Integer
        Get
            Return _lista_precios
        End Get
        Set(value As Integer)
            padmin.propiedad("lista_precios") = value
            _lista_precios = value
        End Set
    End Property
    Private _lista_precios As Integer

    ''' <summary>
    ''' concatenar_direccion treats Integer.MinValue here as "no municipality"; any other value
    ''' builds a Municipio.
    ''' </summary>
    <Dal.Prop("municipio", "int4", False, False, "")>
    Public Property municipio As Integer
        Get
            Return _municipio
        End Get
        Set(value As Integer)
            padmin.propiedad("municipio") = value
            _municipio = value
        End Set
    End Property
    Private _municipio As Integer

    <Dal.Prop("municipio_cobro", "int4", False, False, "")>
    Public Property municipio_cobro As Integer
        Get
            Return _municipio_cobro
        End Get
        Set(value As Integer)
            padmin.propiedad("municipio_cobro") = value
            _municipio_cobro = value
        End Set
    End Property
    Private _municipio_cobro As Integer

    <Dal.Prop("municipio_dpi", "int4", False, False, "")>
    Public Property municipio_dpi As Integer
        Get
            Return _municipio_dpi
        End Get
        Set(value As Integer)
            padmin.propiedad("municipio_dpi") = value
            _municipio_dpi = value
        End Set
    End Property
    Private _municipio_dpi As Integer

    <Dal.Prop("municipio_envio", "int4", False, False, "")>
    Public Property municipio_envio As Integer
        Get
            Return _municipio_envio
        End Get
        Set(value As Integer)
            padmin.propiedad("municipio_envio") = value
            _municipio_envio = value
        End Set
    End Property
    Private _municipio_envio As Integer

    ''' <summary>
    ''' Loaded with Convert.ToDateTime in the constructor. A new contact keeps Date's default value.
    ''' </summary>
    <Dal.Prop("nacimiento", "date", False, False, "")>
    Public Property nacimiento As Date
        Get
            Return _nacimiento
        End Get
        Set(value As Date)
            padmin.propiedad("nacimiento") = value
            _nacimiento = value
        End Set
    End Property
    Private _nacimiento As Date

    <Dal.Prop("nacionalidad", "varchar", False, False, "")>
    Public Property nacionalidad As String
        Get
            Return _nacionalidad
        End Get
        Set(value As String)
            padmin.propiedad("nacionalidad") = value
            _nacionalidad = value
        End Set
    End Property
    Private _nacionalidad As String

    ''' <summary>
    ''' Read by tiene_datos_de_cobro and datos_cobro_actualizados; id_por_nit searches the same
    ''' column.
    ''' </summary>
    <Dal.Prop("nit", "varchar", False, False, "")>
    Public Property nit As String
        Get
            Return _nit
        End Get
        Set(value As String)
            padmin.propiedad("nit") = value
            _nit = value
        End Set
    End Property
    Private _nit As String

    <Dal.Prop("nivel_academico", "varchar", False, False, "")>
    Public Property nivel_academico As String
        Get
            Return _nivel_academico
        End Get
        Set(value As String)
            padmin.propiedad("nivel_academico") = value
            _nivel_academico = value
        End Set
    End Property
    Private _nivel_academico As String

    <Dal.Prop("nombre_contacto_cobros", "text", False, False, "")>
    Public Property nombre_contacto_cobros As String
        Get
            Return _nombre_contacto_cobros
        End Get
        Set(value As String)
            padmin.propiedad("nombre_contacto_cobros") = value
            _nombre_contacto_cobros = value
        End Set
    End Property
    Private _nombre_contacto_cobros As String

    ''' <summary>
    ''' Compared with the nombre argument in datos_cobro_actualizados.
    ''' </summary>
    <Dal.Prop("nombre_factura", "varchar", False, False, "")>
    Public Property nombre_factura As String
        Get
            Return _nombre_factura
        End Get
        Set(value As String)
            padmin.propiedad("nombre_factura") = value
            _nombre_factura = value
        End Set
    End Property
    Private _nombre_factura As String

    ''' <summary>
    ''' Whether this is empty decides which branch nombre_completo takes.
    ''' </summary>
    <Dal.Prop("nombres", "varchar", False, False, "")>
    Public Property nombres As String
        Get
            Return _nombres
        End Get
        Set(value As String)
            padmin.propiedad("nombres") = value
            _nombres = value
        End Set
    End Property
    Private _nombres As String

    <Dal.Prop("notas", "text", False, False, "")>
    Public Property notas As String
        Get
            Return _notas
        End Get
        Set(value As String)
            padmin.propiedad("notas") = value
            _notas = value
        End Set
    End Property
    Private _notas As String

    <Dal.Prop("observaciones_cobro", "text", False, False, "")>
    Public Property observaciones_cobro As String
        Get
            Return _observaciones_cobro
        End Get
        Set(value As String)
            padmin.propiedad("observaciones_cobro") = value
            _observaciones_cobro = value
        End Set
    End Property
    Private _observaciones_cobro As String

    <Dal.Prop("observaciones_envios", "text", False, False, "")>
    Public Property observaciones_envios As String
        Get
            Return _observaciones_envios
        End Get
        Set(value As String)
            padmin.propiedad("observaciones_envios") = value
            _observaciones_envios = value
        End Set
    End Property
    Private _observaciones_envios As String

    <Dal.Prop("pueblo_pertenencia", "varchar", False, False, "")>
    Public Property pueblo_pertenencia As String
        Get
            Return _pueblo_pertenencia
        End Get
        Set(value As String)
            padmin.propiedad("pueblo_pertenencia") = value
            _pueblo_pertenencia = value
        End Set
    End Property
    Private _pueblo_pertenencia As String

    <Dal.Prop("segmento", "varchar", False, False, "")>
    Public Property segmento As String
        Get
            Return _segmento
        End Get
        Set(value As String)
            padmin.propiedad("segmento") = value
            _segmento = value
        End Set
    End Property
    Private _segmento As String

    ''' <summary>
    ''' bpchar column mapped to a String property.
    ''' </summary>
    <Dal.Prop("sexo", "bpchar", False, False, "")>
    Public Property sexo As String
        Get
            Return _sexo
        End Get
        Set(value As String)
            padmin.propiedad("sexo") = value
            _sexo = value
        End Set
    End Property
    Private _sexo As String

    <Dal.Prop("telefono", "varchar", False, False, "")>
    Public Property telefono As String
        Get
            Return _telefono
        End Get
        Set(value As String)
            padmin.propiedad("telefono") = value
            _telefono = value
        End Set
    End Property
    Private _telefono As String

    <Dal.Prop("telefono_contacto_cobros", "text", False, False, "")>
    Public Property telefono_contacto_cobros As String
        Get
            Return _telefono_contacto_cobros
        End Get
        Set(value As String)
            padmin.propiedad("telefono_contacto_cobros") = value
            _telefono_contacto_cobros = value
        End Set
    End Property
    Private _telefono_contacto_cobros As String

    ''' <summary>
    ''' The last of the four values checked by datos_cobro_actualizados.
    ''' </summary>
    <Dal.Prop("telefono_factura", "varchar", False, False, "")>
    Public Property telefono_factura As String
        Get
            Return _telefono_factura
        End Get
        Set(value As String)
            padmin.propiedad("telefono_factura") = value
            _telefono_factura = value
        End Set
    End Property
    Private _telefono_factura As String

    <Dal.Prop("titulo", "varchar", False, False, "")>
    Public Property titulo As String
        Get
            Return _titulo
        End Get
        Set(value As String)
            padmin.propiedad("titulo") = value
            _titulo = value
        End Set
    End Property
    Private _titulo As String

    <Dal.Prop("titulo_obtenido", "varchar", False, False, "")>
    Public Property titulo_obtenido As String
        Get
            Return _titulo_obtenido
        End Get
        Set(value As String)
            padmin.propiedad("titulo_obtenido") = value
            _titulo_obtenido = value
        End Set
    End Property
    Private _titulo_obtenido As String

    <Dal.Prop("ultima_actualizacion", "date", False, False, "")>
    Public Property ultima_actualizacion As Date
        Get
            Return _ultima_actualizacion
        End Get
        Set(value As Date)
            padmin.propiedad("ultima_actualizacion") = value
            _ultima_actualizacion = value
        End Set
    End Property
    Private _ultima_actualizacion As Date

    ''' <summary>
    ''' Integer column that defaults to 0 on a new contact.
    ''' </summary>
    <Dal.Prop("vendedor", "int4", False, False, "")>
    Public Property vendedor As Integer
        Get
            Return _vendedor
        End Get
        Set(value As Integer)
            padmin.propiedad("vendedor") = value
            _vendedor = value
        End Set
    End Property
    Private _vendedor As Integer

    ''' <summary>
    ''' Added to direccion_completa after "Zona" only when non-empty.
    ''' </summary>
    <Dal.Prop("zona", "varchar", False, False, "")>
    Public Property zona As String
        Get
            Return _zona
        End Get
        Set(value As String)
            padmin.propiedad("zona") = value
            _zona = value
        End Set
    End Property
    Private _zona As String

    <Dal.Prop("zona_cobro", "varchar", False, False, "")>
    Public Property zona_cobro As String
        Get
            Return _zona_cobro
        End Get
        Set(value As String)
            padmin.propiedad("zona_cobro") = value
            _zona_cobro = value
        End Set
    End Property
    Private _zona_cobro As String

    <Dal.Prop("zona_envio", "varchar", False, False, "")>
    Public Property zona_envio As String
        Get
            Return _zona_envio
        End Get
        Set(value As String)
            padmin.propiedad("zona_envio") = value
            _zona_envio = value
        End Set
    End Property
    Private _zona_envio As String

    Public Sub insert()
        Try
            c.Open()
            ' Uses the instance connection c, unlike guardar, which takes the caller's connection.
            padmin.insert(c, True)
            ' Reads the key back from padmin so the object holds the id that the insert produced.
            id = padmin.propiedad("id")
        Finally
            ' Closes c whether or not the insert succeeded.
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Returns without opening c when padmin reports no pending change. The constructor calls
        ' reset_modificado after its loading assignments, which also pass through padmin.
        If Not padmin.dirty Then Return
        Try
            c.Open()
            ' padmin decides which values go into the UPDATE; this method only supplies the open
            ' connection.
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        Try
            c.Open()
            ' The row removed is the one whose key padmin holds, which the id setter keeps in
            ' step.
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The Integer.MinValue default means "new contact": no connection is opened and every field
    ''' keeps its type default.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key must reach padmin through the setter before cargar, so that padmin knows
                ' which row to load.
                Me.id = id
                ' After cargar, each column's value is read with padmin.propiedad and converted to
                ' the property's type.
                padmin.cargar(c)
                ''''''''''''''''''''''''
                'propiedades
                ''''''''''''''''''''''''
                apellidos = Convert.ToString(padmin.propiedad("apellidos"))
                banco = Convert.ToInt32(padmin.propiedad("banco"))
                celular = Convert.ToString(padmin.propiedad("celular"))
                codigo = Convert.ToString(padmin.propiedad("codigo"))
                codigo_igss = Convert.ToString(padmin.propiedad("codigo_igss"))
                codigo_ocupacion = Convert.ToString(padmin.propiedad("codigo_ocupacion"))
                cuenta_bancaria = Convert.ToString(padmin.propiedad("cuenta_bancaria"))
                cuenta_es_ahorro = Convert.ToBoolean(padmin.propiedad("cuenta_es_ahorro"))
                direccion = Convert.ToString(padmin.propiedad("direccion"))
                direccion2 = Convert.ToString(padmin.propiedad("direccion2"))
                direccion2_cobro = Convert.ToString(padmin.propiedad("direccion2_cobro"))
                direccion2_envio = Convert.ToString(padmin.propiedad("direccion2_envio"))
                direccion_cobro = Convert.ToString(padmin.propiedad("direccion_cobro"))
                direccion_envio = Convert.ToString(padmin.propiedad("direccion_envio"))
                direccion_factura = Convert.ToString(padmin.propiedad("direccion_factura"))
                dpi = Convert.ToString(padmin.propiedad("dpi"))
                email = Convert.ToString(padmin.propiedad("email"))
                email_alterno = Convert.ToString(padmin.propiedad("email_alterno"))
                email_contacto_cobros = Convert.ToString(padmin.propiedad("email_contacto_cobros"))
                empresa = Convert.ToString(padmin.propiedad("empresa"))
                estado_civil = Convert.ToString(padmin.propiedad("estado_civil"))
                fax = Convert.ToString(padmin.propiedad("fax"))
                ' The id is reassigned from the loaded value, replacing the one passed in.
                Me.id = Convert.ToInt32(padmin.propiedad("id"))
                idioma = Convert.ToString(padmin.propiedad("idioma"))
                igss_apellido_casada = Convert.ToString(padmin.propiedad("igss_apellido_casada"))
                igss_codigo_actividad = Convert.ToString(padmin.propiedad("igss_codigo_actividad"))
                igss_primer_apellido = Convert.ToString(padmin.propiedad("igss_primer_apellido"))
                igss_primer_nombre = Convert.ToString(padmin.propiedad("igss_primer_nombre"))
                igss_segundo_apellido = Convert.ToString(padmin.propiedad("igss_segundo_apellido"))
                igss_segundo_nombre = Convert.ToString(padmin.propiedad("igss_segundo_nombre"))
                igss_tiempo_contrato_parcial = Convert.ToBoolean(padmin.propiedad("igss_tiempo_contrato_parcial"))
                igss_trabajador_temporal = Convert.ToBoolean(padmin.propiedad("igss_trabajador_temporal"))
                lista_precios = Convert.ToInt32(padmin.propiedad("lista_precios"))
                municipio = Convert.ToInt32(padmin.propiedad("municipio"))
                municipio_cobro = Convert.ToInt32(padmin.propiedad("municipio_cobro"))
                municipio_dpi = Convert.ToInt32(padmin.propiedad("municipio_dpi"))
                municipio_envio = Convert.ToInt32(padmin.propiedad("municipio_envio"))
                ' Date columns are converted with Convert.ToDateTime; string columns use
                ' Convert.ToString and integer columns Convert.ToInt32.
                nacimiento = Convert.ToDateTime(padmin.propiedad("nacimiento"))
                nacionalidad = Convert.ToString(padmin.propiedad("nacionalidad"))
                nit = Convert.ToString(padmin.propiedad("nit"))
                nivel_academico = Convert.ToString(padmin.propiedad("nivel_academico"))
                nombre_contacto_cobros = Convert.ToString(padmin.propiedad("nombre_contacto_cobros"))
                nombre_factura = Convert.ToString(padmin.propiedad("nombre_factura"))
                nombres = Convert.ToString(padmin.propiedad("nombres"))
                notas = Convert.ToString(padmin.propiedad("notas"))
                observaciones_cobro = Convert.ToString(padmin.propiedad("observaciones_cobro"))
                observaciones_envios = Convert.ToString(padmin.propiedad("observaciones_envios"))
                pueblo_pertenencia = Convert.ToString(padmin.propiedad("pueblo_pertenencia"))
                segmento = Convert.ToString(padmin.propiedad("segmento"))
                sexo = Convert.ToString(padmin.propiedad("sexo"))
                telefono = Convert.ToString(padmin.propiedad("telefono"))
                telefono_contacto_cobros = Convert.ToString(padmin.propiedad("telefono_contacto_cobros"))
                telefono_factura = Convert.ToString(padmin.propiedad("telefono_factura"))
                titulo = Convert.ToString(padmin.propiedad("titulo"))
                titulo_obtenido = Convert.ToString(padmin.propiedad("titulo_obtenido"))
                ultima_actualizacion = Convert.ToDateTime(padmin.propiedad("ultima_actualizacion"))
                vendedor = Convert.ToInt32(padmin.propiedad("vendedor"))
                zona = Convert.ToString(padmin.propiedad("zona"))
                zona_cobro = Convert.ToString(padmin.propiedad("zona_cobro"))
                zona_envio = Convert.ToString(padmin.propiedad("zona_envio"))
                ' Called last because every assignment above passed through the setters and also
                ' wrote into padmin.
                padmin.reset_modificado()
            Finally
                ' Closes c even when loading or a conversion throws, so a failed constructor
                ' leaves no open connection behind.
                c.Close()
            End Try
        End If
    End Sub

End Class
