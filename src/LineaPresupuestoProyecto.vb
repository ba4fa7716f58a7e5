' Maps one row of public.lineas_presupuestos_proyecto onto properties. Each setter writes both a
' private field and the PropAdmin column store, so padmin mirrors the object. The constructor
' loads a row by id through padmin.cargar on the instance's own connection. insert, update and
' delete reopen that connection on each call, and they throw ProyectoCerradoException when the
' owning Proyecto is closed. The rubro's tipo, read from RubroProyecto, decides which of
' categoria_servicios, producto_materiales or categoria_gastos holds the line's code.
' asignar_segun_rubro clears the unused fields with Integer.MinValue as the "no value" marker.
Imports DORSANIA.Dal.Pg

Public Class LineaPresupuestoProyecto

    ''' <summary>
    ''' Column store keyed by column name; every setter below writes here too, and the persistence
    ''' calls and the dirty check go through it.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' Connection owned by this instance; each database method opens it and closes it in Finally,
    ''' so it is not left open between calls.
    ''' </summary>
    Private c As Npgsql.NpgsqlConnection
    Private _fecha As Date
    Private _id As Integer
    Private _producto_materiales As Integer
    Private _rubro As Integer
    Private _categoria_gastos As Integer
    Private _descripcion As String
    Private _proyecto As Integer
    Private _categoria_servicios As Integer
    Private _cantidad As Decimal
    Private _costo As Decimal

    <Dal.Prop("fecha", "date")> Public Shadows Property fecha As Date
        Get
            Return _fecha
        End Get
        Set(ByVal value As Date)
            padmin("fecha") = value
            _fecha = value
        End Set
    End Property
    ''' <summary>
    ''' Key column backed by a sequence; insert copies the generated value back from padmin into
    ''' this property.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "lineas_presupuestos_proyecto_id_seq")> Public Shadows Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <Dal.Prop("producto_materiales", "int4")> Public Shadows Property producto_materiales As Integer
        Get
            Return _producto_materiales
        End Get
        Set(ByVal value As Integer)
            padmin("producto_materiales") = value
            _producto_materiales = value
        End Set
    End Property
    <Dal.Prop("rubro", "int4")> Public Shadows Property rubro As Integer
        Get
            Return _rubro
        End Get
        Set(ByVal value As Integer)
            padmin("rubro") = value
            _rubro = value
        End Set
    End Property
    <Dal.Prop("categoria_gastos", "int4")> Public Shadows Property categoria_gastos As Integer
        Get
            Return _categoria_gastos
        End Get
        Set(ByVal value As Integer)
            padmin("categoria_gastos") = value
            _categoria_gastos = value
        End Set
    End Property
    <Dal.Prop("descripcion", "varchar")> Public Shadows Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property
    <Dal.Prop("proyecto", "int4")> Public Shadows Property proyecto As Integer
        Get
            Return _proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property
    <Dal.Prop("categoria_servicios", "int4")> Public Shadows Property categoria_servicios As Integer
        Get
            Return _categoria_servicios
        End Get
        Set(ByVal value As Integer)
            padmin("categoria_servicios") = value
            _categoria_servicios = value
        End Set
    End Property
    <Dal.Prop("cantidad", "numeric")> Public Shadows Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
    End Property
    <Dal.Prop("costo", "numeric")> Public Shadows Property costo As Decimal
        Get
            Return _costo
        End Get
        Set(ByVal value As Decimal)
            padmin("costo") = value
            _costo = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue, the default, means a new unsaved line: nothing is loaded and every field
    ''' keeps its type default.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)

        c = New Npgsql.NpgsqlConnection(ConnString.ConString)
        padmin = New PropAdmin(Me, "lineas_presupuestos_proyecto", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set in padmin before cargar is called, since padmin holds no other
                ' way to select the row.
                Me.id = id
                padmin.cargar(c)

                ' Each loaded value goes back through its setter so the private fields match
                ' padmin; the Convert calls turn the stored objects into the property types.
                fecha = Convert.ToDateTime(padmin("fecha"))
                Me.id = Convert.ToInt32(padmin("id"))
                producto_materiales = Convert.ToInt32(padmin("producto_materiales"))
                rubro = Convert.ToInt32(padmin("rubro"))
                categoria_gastos = Convert.ToInt32(padmin("categoria_gastos"))
                descripcion = Convert.ToString(padmin("descripcion"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                categoria_servicios = Convert.ToInt32(padmin("categoria_servicios"))
                cantidad = Convert.ToDecimal(padmin("cantidad"))
                costo = Convert.ToDecimal(padmin("costo"))

                ' Runs only after all setters, because each of them has just written to padmin as
                ' well.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If


    End Sub

    ''' <summary>
    ''' A GASTOS or IMPUESTOS line counts as open when it has no categoria_gastos; any other line
    ''' counts as open when it has a description.
    ''' </summary>
    ReadOnly Property codigo_abierto As Boolean
        Get
            ' Builds a new RubroProyecto from the rubro id on every read.
            Dim tipo = New RubroProyecto(rubro).tipo
            If tipo = "GASTOS" OrElse tipo = "IMPUESTOS" Then
                ' Integer.MinValue is the value reset_rubros leaves when no gastos category was
                ' assigned.
                Return categoria_gastos = Integer.MinValue
            Else
                Return Not String.IsNullOrEmpty(descripcion)
            End If
        End Get
    End Property

    ReadOnly Property ref_rubro As RubroPresupuestoProyecto
        Get
            Return New RubroPresupuestoProyecto(rubro)
        End Get
    End Property

    ''' <summary>
    ''' Returns whichever code field the rubro's tipo selects, e.g. tipo MATERIALES returns
    ''' producto_materiales; any other tipo matches no case and yields 0, the Integer default.
    ''' </summary>
    ReadOnly Property codigo As Integer
        Get
            Select Case New RubroProyecto(rubro).tipo
                Case "MANO DE OBRA"
                    Return categoria_servicios
                Case "MATERIALES"
                    Return producto_materiales
                Case "GASTOS", "IMPUESTOS"
                    Return categoria_gastos
            End Select
        End Get
    End Property

    Public Sub insert()
        ' The closed-project check runs before the connection opens, so a closed Proyecto leaves
        ' the database untouched.
        If New Proyecto(Me.proyecto).cerrado Then Throw New ProyectoCerradoException("No se permite agregar porque el proyecto está cerrado.")
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key produced on insert into id so later update or delete address the new
            ' row.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' With no pending change nothing is written and the closed-project check is skipped.
        If padmin.dirty Then
            If New Proyecto(Me.proyecto).cerrado Then Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete()
        If New Proyecto(Me.proyecto).cerrado Then Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub


    Private Sub reset_rubros()
        ' Integer.MinValue and Decimal.MinValue mark the three code fields and costo as unset.
        producto_materiales = Integer.MinValue
        categoria_gastos = Integer.MinValue
        categoria_servicios = Integer.MinValue
        Me.costo = Decimal.MinValue

    End Sub

    ''' <summary>
    ''' Clears all code fields and the description, then stores categoria only in the field the
    ''' rubro's tipo selects; e.g. a MANO DE OBRA rubro puts it in categoria_servicios and leaves
    ''' the other two at Integer.MinValue. rubro and categoria arrive as Object and are converted by
    ''' the Integer setters.
    ''' </summary>
    Public Sub asignar_segun_rubro(rubro As Object, categoria As Object, costo As Decimal)
        reset_rubros()
        descripcion = String.Empty
        Me.rubro = rubro
        Me.costo = costo
        Select Case New RubroProyecto(rubro).tipo
            Case "MANO DE OBRA"
                categoria_servicios = categoria
            Case "MATERIALES"
                producto_materiales = categoria
            Case "GASTOS", "IMPUESTOS"
                categoria_gastos = categoria
        End Select
    End Sub

    ''' <summary>
    ''' Same reset without clearing the description or setting any code field, so for a GASTOS or
    ''' IMPUESTOS rubro codigo_abierto then reports True.
    ''' </summary>
    Public Sub asignar_segun_rubro(rubro As Object, costo As Decimal)
        reset_rubros()
        Me.rubro = rubro
        Me.costo = costo
    End Sub

End Class
