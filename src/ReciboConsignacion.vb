' Represents one consignment receipt row of consignacion_recibos, kept in step with a
' Dal.Pg.PropAdmin that holds column values and changes. Each property setter writes both padmin
' and its backing field. The constructor either loads a row by id or sets defaults for a new
' receipt, and insert, update and delete then save through the instance's own connection. Saves
' are refused with ImpresoException once the receipt is printed, and update and delete also need
' MesAbierto to allow the month of fecha_emision.
Imports Npgsql

Public Class ReciboConsignacion
    Implements IOperable

    ''' <summary>
    ''' Created first in the constructor, since every property setter indexes it and no property may
    ''' be set before it exists.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Each receipt owns one connection, opened and closed around every load or save.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    <Dal.Prop("bodega", "int4", False, False, "")>
    Public Property bodega As Integer
        Set(value As Integer)
            ' Writing padmin before the field lets padmin record the change that update later
            ' reads through dirty; every property below follows the same pattern.
            padmin("bodega") = value
            _bodega = value
        End Set
        Get
            Return _bodega
        End Get
    End Property
    Private _bodega As Integer

    <Dal.Prop("contacto", "int4", False, False, "")>
    Public Property contacto As Integer
        Set(value As Integer)
            padmin("contacto") = value
            _contacto = value
        End Set
        Get
            Return _contacto
        End Get
    End Property
    Private _contacto As Integer

    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            Return _descripcion
        End Get
    End Property
    Private _descripcion As String

    <Dal.Prop("fecha_emision", "date", False, False, "")>
    Public Property fecha_emision As Date
        Set(value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
        Get
            Return _fecha_emision
        End Get
    End Property
    Private _fecha_emision As Date

    <Dal.Prop("fecha_operacion", "date", False, False, "")>
    Public Property fecha_operacion As Date
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
        Get
            Return _fecha_operacion
        End Get
    End Property
    Private _fecha_operacion As Date

    ''' <summary>
    ''' The key is filled from consignacion_recibos_id_seq on insert, which is why insert reads id
    ''' back from padmin.
    ''' </summary>
    <Dal.Prop("id", PrimaryKey:=True, Autoincrement:=True, Secuencia:="consignacion_recibos_id_seq")>
    Public Property id As Integer Implements IOperable.id
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _id As Integer

    <Dal.Prop("impreso", "bool", False, False, "")>
    Public Property impreso As Boolean
        Set(value As Boolean)
            padmin("impreso") = value
            _impreso = value
        End Set
        Get
            Return _impreso
        End Get
    End Property
    Private _impreso As Boolean

    <Dal.Prop("iva", "numeric", False, False, "")>
    Public Property iva As Decimal
        Set(value As Decimal)
            padmin("iva") = value
            _iva = value
        End Set
        Get
            Return _iva
        End Get
    End Property
    Private _iva As Decimal

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            Return _monto
        End Get
    End Property
    Private _monto As Decimal

    <Dal.Prop("numero", "varchar", False, False, "")>
    Public Property numero As String
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
        Get
            Return _numero
        End Get
    End Property
    Private _numero As String

    <Dal.Prop("serie", "varchar", False, False, "")>
    Public Property serie As String
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
        Get
            Return _serie
        End Get
    End Property
    Private _serie As String

    <Dal.Prop("usuario", "varchar", False, False, "")>
    Public Property usuario As String
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
        Get
            Return _usuario
        End Get
    End Property
    Private _usuario As String

    Private Property numero_cheque As String Implements IOperable.numero
        Get
            ' With serie "A" and numero "0007" this gives "A 0007"; with no serie it gives "0007";
            ' with no numero it gives "< sin número >" whatever the serie.
            If Not String.IsNullOrEmpty(Me.serie) And Not String.IsNullOrEmpty(numero) Then
                Return String.Format("{0} {1}", Me.serie, Me.numero)
            ElseIf String.IsNullOrEmpty(Me.serie) And Not String.IsNullOrEmpty(numero) Then
                Return numero
            Else
                Return "< sin número >"
            End If
        End Get
        Set(value As String)

        End Set
    End Property
    Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            ' For numero "0007", a new receipt reads "< nuevo recibo de consignación >: 0007" and
            ' a saved one "Recibo de consignación No.0007", with no space after No.
            If nuevo Then Return "< nuevo recibo de consignación >: " & Me.numero
            Return "Recibo de consignación No." & numero
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Function text(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function
    Public ReadOnly Property tipo As String
        Get
            Return "Recibo de Consignación"
        End Get
    End Property
    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el recibo de consignación"
        End Get
    End Property

    Public ReadOnly Property ref_contacto() As Contacto
        Get
            ' Zero, the unset value, and negatives both land here; Integer.MinValue is the same
            ' sentinel this class's own constructor takes as "do not load".
            If contacto < 1 Then
                Return New Contacto(Integer.MinValue)
            Else
                Return New Contacto(contacto)
            End If
        End Get
    End Property

    Public Sub insert()
        ' A printed receipt can't be stored, and the check comes before the connection is opened.
        If impreso Then
            Throw New ImpresoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' The generated key is copied back through the id property so the object refers to its
            ' new row.
            id = padmin("id")
        Finally
            c.Close()
        End Try

    End Sub

    Public Sub update()
        ' Nothing is checked or written unless some property changed since loading.
        If padmin.dirty Then
            ' The closed-month check runs before the printed check, so a printed receipt in a
            ' closed month raises MesCerradoException.
            If Not MesAbierto.permitido(fecha_emision) Then
                Throw New MesCerradoException
            End If
            If impreso Then
                Throw New ImpresoException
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
        ' Unlike update, delete runs its checks even when nothing changed.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        If impreso Then
            Throw New ImpresoException
        End If
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function siguiente(serie As String) As String
        Dim ultimo As String = ""
        ' A null or empty serie is matched against rows whose serie IS NULL, not against an empty
        ' string.
        If Not String.IsNullOrEmpty(serie) Then
            ' Max on the varchar numero compares text, so "0010" ranks above "0009" only while all
            ' numbers share one padded width.
            ultimo = nz_string(Dal.Pg.Query.scalar(String.Format("SELECT Max(numero) FROM consignacion_recibos WHERE serie={0}", fix(serie, True, False))))
        Else
            ultimo = nz_string(Dal.Pg.Query.scalar("SELECT Max(numero) FROM consignacion_recibos WHERE serie IS NULL"))
        End If

        ' With no earlier receipt in the series the sequence starts at "0001"; otherwise
        ' inc_correl derives the next value from the last one.
        If String.IsNullOrEmpty(ultimo) Then Return "0001"
        Return inc_correl(ultimo)
    End Function

    Public Shared Function ultimaSerie() As String
        Dim ultimo As String = ""
        ' Takes the series of the receipt with the highest id.
        ultimo = nz_string(Dal.Pg.Query.scalar("SELECT serie FROM consignacion_recibos WHERE id = (SELECT max(id) FROM consignacion_recibos) "))

        If String.IsNullOrEmpty(ultimo) Then Return ""
        Return ultimo
    End Function

    Public Function totalLineas() As Integer
        ' GROUP BY recibo means a receipt with no lines yields no row rather than zero, so that
        ' case is left to nz_integer; total and montoTotal behave the same way.
        Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM consignacion_lineas_recibos " _
                                              & "WHERE recibo = " & fix(Me.id, True, False) & " GROUP BY recibo"))
    End Function

    Public Function total() As Decimal
        Return nz_decimal(Dal.Pg.Query.scalar("SELECT COALESCE(SUM(l.monto), 0) FROM consignacion_lineas_recibos AS l " _
                                              & "WHERE recibo = " & fix(Me.id, True, False) & " GROUP BY recibo"))
    End Function
    ''' <summary>
    ''' Same sum as total, for a receipt given by id without loading it.
    ''' </summary>
    Public Shared Function montoTotal(ByVal idRecibo As Integer) As Decimal
        Return nz_decimal(Dal.Pg.Query.scalar("SELECT COALESCE(SUM(l.monto), 0) FROM consignacion_lineas_recibos AS l " _
                                              & "WHERE recibo = " & fix(idRecibo, True, False) & " GROUP BY recibo"))
    End Function

    ''' <summary>
    ''' lineas takes any receipt id while lineas_impresion uses this receipt's own id; both fill the
    ''' {0} of a query stored in the resources.
    ''' </summary>
    Public Shared Function lineas(id As Integer) As DataTable
        Return Dal.Pg.Query.tabla(
            String.Format(My.Resources.qry_lineas_recibo_consignacion, fix(id, True, False)), "tabla"
        )
    End Function
    Public Function lineas_impresion() As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_impresion_lineas_recibo_consignacion, fix(id, True, False)), "tabla")
    End Function
    Public Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "consignacion_recibos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is assigned before cargar so padmin holds the key of the row to load.
                Me.id = id
                padmin.cargar(c)

                ' Each column is passed back through its property, which writes it into padmin
                ' again.
                bodega = Convert.ToInt32(padmin("bodega"))

                contacto = Convert.ToInt32(padmin("contacto"))

                descripcion = Convert.ToString(padmin("descripcion"))

                fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))

                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))

                Me.id = Convert.ToInt32(padmin("id"))

                impreso = Convert.ToBoolean(padmin("impreso"))

                iva = Convert.ToDecimal(padmin("iva"))

                monto = Convert.ToDecimal(padmin("monto"))

                numero = Convert.ToString(padmin("numero"))

                serie = Convert.ToString(padmin("serie"))

                usuario = Convert.ToString(padmin("usuario"))

                ' Clears the changes the reload writes above recorded, so a freshly loaded receipt
                ' is not dirty and update does nothing until a real edit.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        Else
            ' Defaults go through the setters so padmin also holds them for a later insert.
            iva = 0
            bodega = 0
            monto = 0
            impreso = False
        End If
    End Sub

End Class
