''' <summary>
''' Represents one cash-register close for a date and user, stored as a row of cortes_caja, or, when
''' built with usuario "%", the day's totals across all users. The constructor looks up the row id
''' for the date and user. If there is none, it starts a new record with zero amounts; otherwise it
''' loads the row through padmin. Every setter writes both its field and padmin, and update either
''' inserts the row once (nuevo_registro) or writes the changes padmin reports. Each database call
''' opens the shared connection c and closes it in a Finally.
''' </summary>
Public Class CorteCaja
    ''' <summary>
    ''' Holds the column values the setters write, and runs cargar, insert, update and delete
    ''' against public.cortes_caja.
    ''' </summary>
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As Npgsql.NpgsqlConnection
    ''' <summary>
    ''' True while no stored row exists yet; the constructor sets it and update reads it to choose
    ''' insert over update.
    ''' </summary>
    Public nuevo_registro As Boolean

#Region "Properties"
    ''' <summary>
    ''' Each property below writes its value into padmin as well as its field, so both stay in step;
    ''' the attribute gives the column name and type.
    ''' </summary>
    <Dal.Prop("notas", "text", False, False, "")>
    Public Property notas As String
        Get
            Return _notas
        End Get
        Set(value As String)
            padmin("notas") = value
            _notas = value
        End Set
    End Property
    Dim _notas As String

    <Dal.Prop("fecha", "date", False, False, "")>
    Public Property fecha As Date
        Get
            Return _fecha
        End Get
        Set(value As Date)
            padmin("fecha") = value
            _fecha = value
        End Set
    End Property
    Dim _fecha As Date

    <Dal.Prop("cheque", "numeric", False, False, "")>
    Public Property cheque As Decimal
        Get
            Return _cheque
        End Get
        Set(value As Decimal)
            padmin("cheque") = value
            _cheque = value
        End Set
    End Property
    Dim _cheque As Decimal

    <Dal.Prop("tarjeta", "numeric", False, False, "")>
    Public Property tarjeta As Decimal
        Get
            Return _tarjeta
        End Get
        Set(value As Decimal)
            padmin("tarjeta") = value
            _tarjeta = value
        End Set
    End Property
    Dim _tarjeta As Decimal

    <Dal.Prop("efectivo", "numeric", False, False, "")>
    Public Property efectivo As Decimal
        Get
            Return _efectivo
        End Get
        Set(value As Decimal)
            padmin("efectivo") = value
            _efectivo = value
        End Set
    End Property
    Dim _efectivo As Decimal

    <Dal.Prop("dolares", "numeric", False, False, "")>
    Public Property dolares As Decimal
        Get
            Return _dolares
        End Get
        Set(value As Decimal)
            padmin("dolares") = value
            _dolares = value
        End Set
    End Property
    Dim _dolares As Decimal

    ''' <summary>
    ''' Unlike the other attributes, this one carries True flags and the sequence name
    ''' cortes_caja_id_seq; after an insert the new value is read back from padmin("id").
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "cortes_caja_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Dim _id As Integer

    <Dal.Prop("usuario", "varchar", False, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            _usuario = value
            padmin("usuario") = value
        End Set
    End Property
    Dim _usuario As String
#End Region

    ''' <summary>
    ''' Obtiene el titulo del objeto.
    ''' </summary>
    ''' <param name="nuevo"></param>
    ''' <returns></returns>
    Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            ' Example: with usuario "caja1", True gives "< nuevo corte de >: caja1" and False
            ' gives "Corte de caja1".
            If nuevo Then
                Return "< nuevo corte de >: " & usuario
            Else
                Return "Corte de " & usuario
            End If
        End Get
    End Property

#Region "Functions"
    Private Sub insert()

        Try

            c.Open()
            ' The id that padmin holds after the insert is copied back, so the object refers to
            ' the new row; Finally closes c even if the insert throws.
            padmin.insert(c, True)
            id = padmin("id")

        Finally

            c.Close()

        End Try

    End Sub

    Public Sub update()

        ' A record built for a date and user with no stored row is inserted once; clearing the
        ' flag sends every later call to the dirty-check branch.
        If nuevo_registro Then

            Me.insert()
            nuevo_registro = False
            Me.id = padmin("id")

        ElseIf padmin.dirty Then

            ' When padmin is not dirty, neither branch runs and no connection is opened.
            Try

                c.Open()

                padmin.update(c)

            Finally

                c.Close()

            End Try

        End If

    End Sub

    Public Sub delete()

        Try

            c.Open()
            padmin.delete(c)

        Finally

            c.Close()

        End Try

    End Sub

    Private Function total_efectivo(ByVal fecha As Date) As Decimal

        Dim qry As String = sql_corte_general_efectivo(fecha)

        ' SUM yields NULL when no row has that date, so the scalar passes through nz_decimal
        ' before it is returned as a Decimal.
        Return nz_decimal(Dal.Pg.Query.scalar(qry))

    End Function

    Private Shared Function sql_corte_general_efectivo(ByVal fecha As Date) As String

        Dim qry As String

        ' Sums one amount column over every user's row for the date; the tarjeta, cheque and
        ' dolares builders below differ only in the column.
        qry = "SELECT   SUM(cortes_caja.efectivo) " &
              "FROM     cortes_caja " &
              "WHERE    cortes_caja.fecha = {0} "

        qry = String.Format(qry, fix(fecha, True, False))

        Return qry

    End Function

    Private Function total_tarjeta(ByVal fecha As Date) As Decimal

        Dim qry As String = sql_corte_general_tarjeta(fecha)

        Return nz_decimal(Dal.Pg.Query.scalar(qry))

    End Function

    Private Shared Function sql_corte_general_tarjeta(ByVal fecha As Date) As String

        Dim qry As String

        qry = "SELECT   SUM(cortes_caja.tarjeta) " &
              "FROM     cortes_caja " &
              "WHERE    cortes_caja.fecha = {0} "

        qry = String.Format(qry, fix(fecha, True, False))

        Return qry

    End Function

    Private Function total_cheque(ByVal fecha As Date) As Decimal

        Dim qry As String = sql_corte_general_cheque(fecha)

        Return nz_decimal(Dal.Pg.Query.scalar(qry))

    End Function

    Private Shared Function sql_corte_general_cheque(ByVal fecha As Date) As String

        Dim qry As String

        qry = "SELECT   SUM(cortes_caja.cheque) " &
              "FROM     cortes_caja " &
              "WHERE    cortes_caja.fecha = {0} "

        qry = String.Format(qry, fix(fecha, True, False))

        Return qry

    End Function

    Private Function total_dolares(ByVal fecha As Date) As Decimal

        Dim qry As String = sql_corte_general_dolares(fecha)

        Return nz_decimal(Dal.Pg.Query.scalar(qry))

    End Function

    Private Shared Function sql_corte_general_dolares(ByVal fecha As Date) As String

        Dim qry As String

        qry = "SELECT   SUM(cortes_caja.dolares) " &
              "FROM     cortes_caja " &
              "WHERE    cortes_caja.fecha = {0} "

        qry = String.Format(qry, fix(fecha, True, False))

        Return qry

    End Function
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Shared setup for both constructor paths: an id of Integer.MinValue means no stored row
    ''' exists, and any other id loads that row.
    ''' </summary>
    Private Sub inicializar(ByVal id As Integer, ByVal fecha As Date, ByVal usuario As Object)

        'iniciar conexión y PropAdmin.
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        ' padmin is created before any setter runs, because every setter below writes into it.
        padmin = New Dal.Pg.PropAdmin(Me, "cortes_caja", "public")

        'establecer id y fecha.
        Me.id = id
        ' id and fecha go through their setters first, so padmin holds them before cargar runs on
        ' the load path.
        Me.fecha = fecha
        nuevo_registro = True

        If id = Integer.MinValue Then

            ' Amounts start at zero and are written through the setters, so padmin holds them for
            ' the later insert; notas is left unset.
            efectivo = 0
            tarjeta = 0
            cheque = 0
            dolares = 0
            Me.usuario = CStr(usuario)

            Exit Sub

        End If

        'ya que el id no es un valor default, se carga el objeto.
        nuevo_registro = False

        Try

            c.Open()
            ' cargar fills padmin, and its values are then copied into each property through its
            ' setter.
            padmin.cargar(c)

            notas = Convert.ToString(padmin("notas"))
            Me.fecha = Convert.ToDateTime(padmin("fecha"))
            cheque = Convert.ToDecimal(padmin("cheque"))
            tarjeta = Convert.ToDecimal(padmin("tarjeta"))
            efectivo = Convert.ToDecimal(padmin("efectivo"))
            dolares = Convert.ToDecimal(padmin("dolares"))
            Me.id = Convert.ToInt32(padmin("id"))
            Me.usuario = Convert.ToString(padmin("usuario"))
            ' The copies above also wrote into padmin, so the reset comes last; without it, a
            ' freshly loaded record could count as changed in update's dirty check.
            padmin.reset_modificado()

        Finally

            c.Close()

        End Try

    End Sub

    Public Sub New(ByVal fecha As Date, ByVal usuario As Object)

        'Para los totales generales.
        If CStr(usuario) = "%" Then

            ' Totals mode: the object gets amounts summed over all users for the date, but no id
            ' or usuario, and nuevo_registro stays False.
            padmin = New Dal.Pg.PropAdmin(Me, "cortes_caja", "public")
            Me.fecha = fecha
            efectivo = total_efectivo(fecha)
            tarjeta = total_tarjeta(fecha)
            cheque = total_cheque(fecha)
            dolares = total_dolares(fecha)
            Exit Sub

        End If

        'obtener id.
        Dim id = Dal.Pg.Query.scalar(sql_corte(fecha, usuario))

        ' Both Nothing and DBNull count as no stored row and send the object down the new-record
        ' path.
        If IsNothing(id) OrElse id.Equals(DBNull.Value) Then

            inicializar(Integer.MinValue, fecha, usuario)

        Else

            inicializar(id, fecha, usuario)

        End If


    End Sub

    ''' <summary>
    ''' usuario is compared by equality, so % or _ inside it match only themselves.
    ''' </summary>
    Private Shared Function sql_corte(ByVal fecha As Date, usuario As Object) As String

        Dim qry As String

        qry = "SELECT   cortes_caja.id " &
              "FROM     cortes_caja " &
              "WHERE    cortes_caja.fecha = {0} " &
              "         AND cortes_caja.usuario = {1}"

        qry = String.Format(qry, fix(fecha, True, False), fix(CStr(usuario), True, False))

        Return qry

    End Function
#End Region

End Class
