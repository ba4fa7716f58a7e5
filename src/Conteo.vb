' Represents one stock count kept in the conteos table, with its lines in lineas_conteos, and
' turns the count's differences into inventory adjustments. Each property setter writes both a
' backing field and the PropAdmin built in the constructor, so padmin holds the column values that
' insert, update and delete send through the shared connection c. The constructor either loads an
' existing row by id or fills defaults for a new count. generarAjustes reads the count's lines for
' its warehouse and date, then writes a positive and/or a negative Ajuste header plus a
' LineaAjuste per differing product inside one transaction. The remaining queries feed listings
' and printed totals.
Imports DORSANIA.Dal.Pg

Public Class Conteo
    Implements IOperable
    ''' <summary>
    ''' Per-group totals returned by totalesExistenciasDiferenciasCosto; fields declared with Dim in
    ''' a Structure are Public, and a new value starts with all three at zero.
    ''' </summary>
    Public Structure TotalesConteo
        Dim actual As Decimal
        Dim diferencia As Decimal
        Dim costo As Decimal
    End Structure
    Private padmin As PropAdmin
    ''' <summary>
    ''' Connection shared by the constructor, delete, insert and update; each opens it and closes it
    ''' in a Finally block, so calls on one instance must not overlap, since Open on an already open
    ''' connection throws. generarAjustes uses its own local connection instead.
    ''' </summary>
    Dim c As New Npgsql.NpgsqlConnection(ConnString.ConString)
    Private _id As Integer
    'Sobreescribimos al campo id  para delegar su valor al PropAdmin
    <Dal.Prop("id", "int4", True, True, "conteos_id_seq")>
    Overloads Property id As Integer Implements IOperable.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            ' padmin and the field are updated together so the value that gets persisted matches
            ' the one read back; padmin must already exist, which is why the constructor creates
            ' it before touching any property.
            padmin.Item("id") = value
            _id = value
        End Set
    End Property
    Private _numero As String
    'Sobreescribimos al campo numero  para delegar su valor al PropAdmin
    <Dal.Prop("numero", "varchar", False, False, "")>
    Overloads Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin.Item("numero") = value
            _numero = value
        End Set
    End Property
    'Propiedad que devuelve un valor de acuerdo a un contexto nuevo o editado usado específicamente para la interfaz de usuario.
    Default ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            ' Used as an indexer, e.g. conteo(True) with numero "0005" gives "< nuevo conteo >:
            ' 0005" and conteo(False) gives "Conteo 0005".
            If nuevo Then
                Return "< nuevo conteo >: " & Me.numero
            Else
                Return "Conteo " & Me.numero
            End If
        End Get

    End Property
    Public ReadOnly Property tipo As String
        Get
            Return "Conteo de Existencias"
        End Get
    End Property
    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el conteo de existencias"
        End Get
    End Property
    Public Sub delete() Implements IOperable.delete
        ' The connection is closed in Finally even if padmin.delete throws, and the exception
        ' still reaches the caller.
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    Public Function totalLineas() As Integer
        Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_conteos WHERE conteo=" & Me.id))
    End Function

    Public Shared Function siguiente() As String
        Dim actual As String
        ' Takes the greatest existing numero, compared as text, and advances it with inc_correl;
        ' when the table has no counts yet there is no maximum and numbering starts at "0001".
        actual = nz_string(Query.scalar("SELECT MAX(numero) FROM conteos"))
        If String.IsNullOrEmpty(actual) Then
            Return "0001"
        Else
            Return inc_correl(actual)
        End If
    End Function

    Public Shared Function lineas(id As Integer, bodega As Integer, fecha As Date) As DataTable
        ' The stored query receives the id, warehouse and date as placeholders {0}, {1} and {2};
        ' id and date pass through fix before being placed in the text.
        Return Query.tabla(String.Format(My.Resources.qry_lineas_conteo, fix(id, True, False), bodega, fix(fecha, True, False)), "tabla")
    End Function

    Public Shared Function lineasParaAjustes(id As Integer, bodega As Integer, fecha As Date) As DataTable
        ' Same parameters as lineas but a different stored query; generarAjustes reads the columns
        ' actual, cantidad, diferencia and id_producto from its rows.
        Return Query.tabla(String.Format(My.Resources.qry_lineas_conteo_para_ajustes, fix(id, True, False), bodega, fix(fecha, True, False)), "tabla")
    End Function

    Public Function generarAjustes() As Boolean
        ' The first pass only decides which adjustment headers are needed: a row with a nonzero
        ' diferencia counts as negative when cantidad is below actual and as positive when it is
        ' above.
        Dim hayPositivos = False, hayNegativos = False
        Dim lineas = lineasParaAjustes(Me.id, Me.bodega, Me.fecha_emision).Rows

        For Each linea As DataRow In lineas
            ' Once both kinds have been found, the remaining rows cannot change the outcome, so
            ' the scan stops at the start of the next row.
            If hayNegativos And hayPositivos Then
                Exit For
            End If
            If nz_decimal(linea("diferencia")) <> 0 Then
                If Not hayNegativos And nz_decimal(linea("cantidad")) < nz_decimal(linea("actual")) Then
                    hayNegativos = True
                End If
                If Not hayPositivos And nz_decimal(linea("cantidad")) > nz_decimal(linea("actual")) Then
                    hayPositivos = True
                End If
            End If
        Next

        ' With no direction found, nothing is written and the caller gets False.
        If Not hayPositivos And Not hayNegativos Then
            Return False
        Else
            Dim ttran As Npgsql.NpgsqlTransaction = Nothing
            Dim ajustePositivo As New Ajuste(Integer.MinValue)
            Dim ajusteNegativo As New Ajuste(Integer.MinValue)
            ' A local connection that shadows the field c, so every header and line below shares
            ' the one transaction begun on it.
            Using c As New Npgsql.NpgsqlConnection(ConnString.ConString)
                c.Open()
                ttran = c.BeginTransaction()
                Try
                    If hayPositivos Then
                        With ajustePositivo
                            .numero = Ajuste.siguiente()
                            .descripcion = String.Format("AJUSTE POR DIFERENCIAS SEGÚN CONTEO {0} DEL {1}", Me.numero, Me.fecha_emision.ToString("dd/MM/yyyy"))
                            .motivo = MotivoAjuste.POSITIVO
                            .fecha = Me.fecha_emision
                            .usuario = Me.usuario
                            .fecha_operacion = Servidor.fecha
                            .bodega = Me.bodega
                            .insert(c)
                        End With
                    End If
                    If hayNegativos Then
                        With ajusteNegativo
                            .numero = Ajuste.siguiente()
                            ' Ajuste.siguiente is asked again for the negative header; if it
                            ' returns the number already given to the positive header, the number
                            ' is advanced once so the two headers of this run differ.
                            If .numero = ajustePositivo.numero Then
                                'El ajuste positivo tenía el mismo número, 'es porque solo estoy generando un ajuste negativo,
                                'aumentó el número correlativo
                                .numero = inc_correl(.numero)
                            End If
                            .descripcion = String.Format("AJUSTE POR DIFERENCIAS SEGÚN CONTEO {0} DEL {1}", Me.numero, Me.fecha_emision.ToString("dd/MM/yyyy"))
                            .motivo = MotivoAjuste.NEGATIVO
                            .fecha = Me.fecha_emision
                            .usuario = Me.usuario
                            .fecha_operacion = Servidor.fecha
                            .bodega = Me.bodega
                            .insert(c)
                        End With
                    End If
                    ' The second pass over the same rows writes one LineaAjuste per product whose
                    ' counted quantity differs from stock; rows with equal quantities are skipped.
                    For Each linea As DataRow In lineas
                        ' The line quantity is never negative, e.g. a diferencia of -3 becomes 3;
                        ' the direction is carried by which header the line belongs to.
                        Dim diferencia = Math.Abs(nz_decimal(linea("diferencia")))
                        Dim existenciasActuales = nz_decimal(linea("actual"))
                        Dim cantidad = nz_decimal(linea("cantidad"))
                        If cantidad = existenciasActuales Then
                            Continue For
                        End If
                        Dim itemAjuste As New LineaAjuste(Integer.MinValue)
                        ' Lines below stock are attached to the negative header's id and lines
                        ' above stock to the positive header's id.
                        If cantidad < existenciasActuales Then
                            'Es una disminución
                            itemAjuste.ajuste = ajusteNegativo.id
                        ElseIf cantidad > existenciasActuales Then
                            itemAjuste.ajuste = ajustePositivo.id
                        End If
                        itemAjuste.cantidad = diferencia
                        itemAjuste.producto = nz_integer(linea("id_producto"))
                        itemAjuste.insert(c)
                    Next
                    ' Headers and lines become visible together only at this commit.
                    ttran.Commit()
                Catch ex As Dal.Exception
                    ttran.Rollback()
                    Throw ex
                End Try
            End Using
            Return True
        End If
    End Function

    Public Sub limpiarLineas()
        ' Removes every saved line of this count in one statement; the count's own row is left in
        ' place.
        Query.non_query(String.Format("DELETE FROM lineas_conteos WHERE conteo={0}", fix(id, True, False)))
    End Sub
    Public Function totalesExistenciasDiferenciasCosto(soloDiferencias As Boolean) As Dictionary(Of String, TotalesConteo)
        Dim where As String = ""
        If soloDiferencias Then
            ' This fragment fills placeholder {3} of the totals query, so only rows with a nonzero
            ' difference are summed.
            where = "WHERE base.diferencia <> 0 "
        End If
        Dim result As New Dictionary(Of String, TotalesConteo)
        ' Each result row is read as a group name in column 0 and three decimals in columns 1 to
        ' 3; GetDecimal throws if any of those is NULL, and a repeated name keeps the last row.
        Using reader = Query.reader(String.Format(My.Resources.qry_impresion_conteo_totales, New Object() {id, bodega, fix(fecha_emision, True, False), where}))
            Do While reader.Read
                Dim actual As New TotalesConteo
                With actual
                    .actual = reader.GetDecimal(1)
                    .diferencia = reader.GetDecimal(2)
                    .costo = reader.GetDecimal(3)
                End With
                result(reader.GetString(0)) = actual
            Loop
        End Using
        Dim sumaPositivoNegativo As New TotalesConteo
        Dim positivo As TotalesConteo
        Dim negativo As TotalesConteo
        ' Callers can rely on the Positivo, Negativo and Total keys being present; a missing group
        ' is stored as an all-zero TotalesConteo.
        If result.ContainsKey("Positivo") Then
            positivo = result("Positivo")
        Else
            positivo = New TotalesConteo
            With positivo
                .actual = Nothing
                .diferencia = Nothing
                .costo = Nothing
            End With
            result("Positivo") = positivo
        End If
        ' An existing Negativo row is used as read; otherwise a zero value is stored under that
        ' key.
        If result.ContainsKey("Negativo") Then
            negativo = New TotalesConteo
            With negativo
                .actual = Nothing
                .diferencia = Nothing
                .costo = Nothing
            End With
            negativo = result("Negativo")
        Else
            negativo = New TotalesConteo
            result("Negativo") = negativo
        End If
        With sumaPositivoNegativo
            ' Total is the field-by-field sum of the two groups, e.g. Positivo actual 12 and
            ' Negativo actual 8 give Total actual 20; any Total row from the query is replaced.
            .actual = positivo.actual + negativo.actual
            .diferencia = positivo.diferencia + negativo.diferencia
            .costo = positivo.costo + negativo.costo
        End With
        result("Total") = sumaPositivoNegativo
        Return result
    End Function
    'para generar datatable para impresión, agrupando total positivas y total negativas
    Public Function impresion(soloDiferencias As Boolean) As DataTable
        Dim join As String = ""
        If soloDiferencias Then
            ' Fills placeholder {3} of the print query with a join that limits the output to
            ' products that also appear in the diferencias set.
            join = " JOIN diferencias ON todos.producto = diferencias.producto "
        End If
        Return Query.tabla(String.Format(My.Resources.qry_impresion_conteo,
                                         fix(Me.id, True, False),
                                         Me.bodega,
                                         fix(Me.fecha_emision, True, False),
                                         join
                                        ), "tabla")
    End Function
    Sub New(Optional id As Integer = Integer.MinValue)
        ' padmin is created before any property is assigned, because every setter writes into it.
        padmin = New PropAdmin(Me, "conteos", "public")
        ' Integer.MinValue, the default, means a new count; any other value loads that row.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is written into padmin before cargar runs, and it is assigned again from
                ' the loaded data below.
                Me.id = id
                padmin.cargar(c)
                Me.bodega = Convert.ToInt32(padmin("bodega"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
                Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.numero = Convert.ToString(padmin("numero"))
                Me.usuario = Convert.ToString(padmin("usuario"))
                ' Called last, after the setters above have written each loaded value back into
                ' padmin.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        Else
            ' A new count takes the server date for both dates, the next numero from siguiente and
            ' the connected user.
            Me.fecha_emision = Servidor.fecha()
            Me.fecha_operacion = Me.fecha_emision
            Me.numero = Conteo.siguiente()
            Me.usuario = ConnString.usuario
        End If
    End Sub
    'Propiedades
    Private _bodega As Integer
    <Dal.Prop("bodega", "int4", False, False, "")> Public Property bodega As Integer
        Get
            Return _bodega
        End Get
        Set(value As Integer)
            ' Same pattern as id: padmin and the field are updated together; this warehouse is
            ' passed to every query of the count.
            padmin.Item("bodega") = value
            _bodega = value
        End Set
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")> Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin.Item("descripcion") = value
            _descripcion = value
        End Set
    End Property
    Private _fecha_emision As Date
    <Dal.Prop("fecha_emision", "date", False, False, "")> Public Property fecha_emision As Date
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin.Item("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property
    Private _fecha_operacion As Date
    <Dal.Prop("fecha_operacion", "date", False, False, "")> Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin.Item("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property
    Private _usuario As String
    <Dal.Prop("usuario", "varchar", False, False, "")> Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin.Item("usuario") = value
            _usuario = value
        End Set
    End Property


    Public Sub insert()
        Try
            c.Open()
            ' After the insert, the id is read back from padmin and assigned through the setter,
            ' so the field and padmin agree.
            padmin.insert(c, True)
            id = padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Nothing is sent, and the connection is not even opened, when padmin reports no change.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
