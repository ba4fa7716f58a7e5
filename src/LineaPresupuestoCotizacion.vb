''' <summary>
''' Maps one line of a quotation budget, stored in public.lineas_cotizaciones_presupuesto. Setters
''' mirror each value into a Dal.Pg.PropAdmin that loads and writes the row over the object's own
''' Npgsql connection. Of the three category columns, only the one matching the rubro's tipo carries
''' a value. The other two hold the Integer.MinValue sentinel that reset_rubros writes. codigo and
''' codigo_abierto read back whichever one is live. insert, update and delete first require the
''' session to hold the EditarPresupuestoCotizacion task, and only then open the connection.
''' </summary>
Public Class LineaPresupuestoCotizacion
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Property cantidad As Decimal
        Get
            Return Me._cantidad
        End Get
        Set(value As Decimal)
            Me.padmin.Item("cantidad") = value
            Me._cantidad = value
        End Set
    End Property
    <Dal.Prop("categoria_gastos", "integer", False, False, "")>
    Property categoria_gastos As Integer
        Get
            Return Me._categoria_gastos
        End Get
        Set(value As Integer)
            Me.padmin.Item("categoria_gastos") = value
            Me._categoria_gastos = value
        End Set
    End Property
    <Dal.Prop("categoria_servicios", "integer", False, False, "")>
    Property categoria_servicios As Integer
        Get
            Return Me._categoria_servicios
        End Get
        Set(value As Integer)
            Me.padmin.Item("categoria_servicios") = value
            Me._categoria_servicios = value
        End Set
    End Property
    <Dal.Prop("costo", "numeric", False, False, "")>
    Property costo As Decimal
        Get
            Return Me._costo
        End Get
        Set(value As Decimal)
            Me.padmin.Item("costo") = value
            Me._costo = value
        End Set
    End Property
    <Dal.Prop("cotizacion", "integer", False, False, "")>
    Property cotizacion As Integer
        Get
            Return Me._cotizacion
        End Get
        Set(value As Integer)
            Me.padmin.Item("cotizacion") = value
            Me._cotizacion = value
        End Set
    End Property
    <Dal.Prop("descripcion", "text", False, False, "")>
    Property descripcion As String
        Get
            Return Me._descripcion
        End Get
        Set(value As String)
            Me.padmin.Item("descripcion") = value
            Me._descripcion = value
        End Set
    End Property
    <Dal.Prop("fecha", "date", False, False, "")>
    Property fecha As Date
        Get
            Return Me._fecha
        End Get
        Set(value As Date)
            Me.padmin.Item("fecha") = value
            Me._fecha = value
        End Set
    End Property
    <Dal.Prop("id", "integer", True, True, "lineas_cotizaciones_presupuesto_id_seq")>
    Property id As Integer
        Get
            Return Me._id
        End Get
        Set(value As Integer)
            Me.padmin.Item("id") = value
            Me._id = value
        End Set
    End Property
    <Dal.Prop("producto_materiales", "integer", False, False, "")>
    Property producto_materiales As Integer
        Get
            Return Me._producto_materiales
        End Get
        Set(value As Integer)
            Me.padmin.Item("producto_materiales") = value
            Me._producto_materiales = value
        End Set
    End Property
    <Dal.Prop("rubro", "integer", False, False, "")>
    Property rubro As Integer
        Get
            Return Me._rubro
        End Get
        Set(value As Integer)
            Me.padmin.Item("rubro") = value
            Me._rubro = value
        End Set
    End Property
    Private _cantidad As Decimal
    Private _categoria_gastos As Integer
    Private _categoria_servicios As Integer
    Private _costo As Decimal
    Private _cotizacion As Integer
    Private _descripcion As String
    Private _fecha As Date
    Private _id As Integer
    Private _producto_materiales As Integer
    Private _rubro As Integer

    ''' <summary>
    ''' With no id, the object starts blank. Every Integer field is then 0, not Integer.MinValue,
    ''' until asignar_segun_rubro runs reset_rubros.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_cotizaciones_presupuesto", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is placed in padmin before cargar so that padmin has the key of the row to
                ' load.
                Me.id = id
                padmin.cargar(c)
                Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
                Me.categoria_gastos = Convert.ToInt32(padmin("categoria_gastos"))
                Me.categoria_servicios = Convert.ToInt32(padmin("categoria_servicios"))
                Me.costo = Convert.ToDecimal(padmin("costo"))
                Me.cotizacion = Convert.ToInt32(padmin("cotizacion"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                ' Convert.ToDateTime throws on DBNull, so a row without a fecha cannot be loaded.
                ' Finally still closes the connection.
                Me.fecha = Convert.ToDateTime(padmin("fecha"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.producto_materiales = Convert.ToInt32(padmin("producto_materiales"))
                Me.rubro = Convert.ToInt32(padmin("rubro"))
                ' Called after all the copies, because every setter above also wrote into padmin.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' For a GASTOS or IMPUESTOS rubro the line is open when no expense category is set. For any other tipo it
    ''' is open when it carries its own description.
    ''' </summary>
    Public ReadOnly Property codigo_abierto As Boolean
        Get
            ' A new RubroProyecto is built from the stored rubro id on each read, so the answer
            ' follows that rubro's current tipo.
            Dim obj_rub As New RubroProyecto(rubro)
            If obj_rub.tipo = "GASTOS" OrElse obj_rub.tipo = "IMPUESTOS" Then
                ' Integer.MinValue is what reset_rubros and the two-argument asignar_segun_rubro
                ' leave behind. For example, a GASTOS line set with asignar_segun_rubro(r, costo)
                ' reports true.
                Return categoria_gastos = Integer.MinValue
            Else
                ' descripcion is tested for content, so both Nothing and an empty string count as
                ' closed.
                Return Not String.IsNullOrEmpty(descripcion)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_rubro As RubroPresupuestoProyecto
        Get
            ' A new RubroPresupuestoProyecto is built from the rubro id on every access. Nothing
            ' is cached.
            Return New RubroPresupuestoProyecto(Me.rubro)
        End Get
    End Property

    ''' <summary>
    ''' Returns the one category column that is live for the rubro's tipo. For example, with tipo
    ''' "MATERIALES" and producto_materiales 12, the result is 12.
    ''' </summary>
    Public ReadOnly Property codigo As Integer
        Get
            Select Case New RubroProyecto(Me.rubro).tipo
                Case "MANO DE OBRA"
                    Return Me.categoria_servicios
                Case "MATERIALES"
                    Return Me.producto_materiales
                Case "GASTOS", "IMPUESTOS"
                    ' A tipo outside these cases falls out of the Select with no Return, so the
                    ' property yields 0, the Integer default.
                    Return Me.categoria_gastos
            End Select
        End Get
    End Property

    Public Sub insert()
        ' The permission check comes before Open, so a refused user never opens a connection.
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.EditarPresupuestoCotizacion) Then Throw New Exception("No tiene permitido modificar presupuestos de cotizaciones.")
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key is read back from padmin after the insert and set through the property, so
            ' later update and delete calls target the new row.
            id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        If padmin.dirty Then
            ' The permission is checked only when there is something to write. An unchanged line
            ' returns without any check.
            If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.EditarPresupuestoCotizacion) Then Throw New Exception("No tiene permitido modificar presupuestos de cotizaciones.")
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete()
        ' delete needs the same task as insert and update.
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.EditarPresupuestoCotizacion) Then Throw New Exception("No tiene permitido modificar presupuestos de cotizaciones.")
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each sentinel is set through its property, so padmin also receives the MinValue values and
    ''' marks them for writing.
    ''' </summary>
    Private Sub reset_rubros()
        Me.producto_materiales = Integer.MinValue
        Me.categoria_gastos = Integer.MinValue
        Me.categoria_servicios = Integer.MinValue
        Me.costo = Decimal.MinValue
    End Sub
    ''' <summary>
    ''' The reset must run before costo is written, or costo would be left at Decimal.MinValue.
    ''' descripcion is emptied, which makes a line other than GASTOS or IMPUESTOS closed in codigo_abierto. An unlisted
    ''' tipo leaves all category fields at Integer.MinValue.
    ''' </summary>
    Public Sub asignar_segun_rubro(ByVal rubro As Integer, ByVal categoria As Integer, ByVal costo As Decimal)
        Me.reset_rubros()
        Me.descripcion = String.Empty
        Me.rubro = rubro
        Me.costo = costo
        ' The category is chosen from the tipo of the rubro just passed in. A line moved from MANO
        ' DE OBRA to MATERIALES with categoria 7 ends with producto_materiales 7, and
        ' categoria_servicios goes back to Integer.MinValue.
        Select Case New RubroProyecto(rubro).tipo
            Case "MANO DE OBRA"
                Me.categoria_servicios = categoria
            Case "MATERIALES"
                Me.producto_materiales = categoria
            Case "GASTOS", "IMPUESTOS"
                Me.categoria_gastos = categoria
        End Select
    End Sub

    ''' <summary>
    ''' Clears every category and sets rubro and costo, but leaves descripcion untouched. For a tipo
    ''' other than GASTOS or IMPUESTOS, codigo_abierto then depends on whatever descripcion already
    ''' held.
    ''' </summary>
    Public Sub asignar_segun_rubro(ByVal rubro As Integer, ByVal costo As Decimal)
        Me.reset_rubros()
        Me.rubro = rubro
        Me.costo = costo
    End Sub

End Class
