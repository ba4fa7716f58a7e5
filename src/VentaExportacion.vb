Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal.Pg.Query

''' <summary>
''' Export details of a sale, keyed by the same id as the row in ventas. Changes are refused once
''' that sale is printed or certified.
''' </summary>
Public Class VentaExportacion
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "ventas_exportaciones", "public")


    <Dal.Prop("direccion_consignatario", "character varying")> _
    Public Property direccion_consignatario() As String
        Get
            Return _direccion_consignatario
        End Get
        Set(ByVal Value As String)
            padmin.data_row("direccion_consignatario") = Value
            _direccion_consignatario = Value
        End Set
    End Property
    Private _direccion_consignatario As String
    <Dal.Prop("incoterm", "character varying")> _
    Public Property incoterm() As String
        Get
            Return _incoterm
        End Get
        Set(ByVal Value As String)
            padmin.data_row("incoterm") = Value
            _incoterm = Value
        End Set
    End Property
    Private _incoterm As String
    <Dal.Prop("lugar_expedicion", "character varying")> _
    Public Property lugar_expedicion() As String
        Get
            Return _lugar_expedicion
        End Get
        Set(ByVal Value As String)
            padmin.data_row("lugar_expedicion") = Value
            _lugar_expedicion = Value
        End Set
    End Property
    Private _lugar_expedicion As String
    <Dal.Prop("nombre_consignatario", "character varying")> _
    Public Property nombre_consignatario() As String
        Get
            Return _nombre_consignatario
        End Get
        Set(ByVal Value As String)
            padmin.data_row("nombre_consignatario") = Value
            _nombre_consignatario = Value
        End Set
    End Property
    Private _nombre_consignatario As String
    <Dal.Prop("pais_consignatario", "character varying")> _
    Public Property pais_consignatario() As String
        Get
            Return _pais_consignatario
        End Get
        Set(ByVal Value As String)
            padmin.data_row("pais_consignatario") = Value
            _pais_consignatario = Value
        End Set
    End Property
    Private _pais_consignatario As String

    Public Overloads Sub delete()
        Try
            c.Open()
            Me.padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    <Dal.Prop("id", "integer", True)>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("id") = Value
            _id = Value
        End Set
    End Property
    Private _id As Integer

    Public Overloads Sub insert()
        ' A printed sale (ventas.impresa true) blocks the insert. The same two checks are repeated
        ' in update.
        If Utilidades.nz_boolean(Query.scalar(String.Format("select impresa from ventas where id={0}", Utilidades.fix(id, True, False)))) Then
            Throw New Exception("No puede modificar los detalles de exportación porque la venta ya fue impresa.")
        End If
        ' A non-empty fel_uuid marks the sale as certified. An empty or NULL value lets the insert
        ' through.
        If Utilidades.nz_string(Query.scalar(String.Format("select fel_uuid from ventas where id={0}", Utilidades.fix(id, True, False)))) <> "" Then
            Throw New Exception("No puede modificar los detalles de exportación porque la venta ya fue certificada.")
        End If

        Try
            c.Open()
            Me.padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Overloads Sub update()
        ' The printed and certified checks run only when there are changes to write, so a clean
        ' update never fails on them.
        If Me.padmin.dirty = True Then
            If Utilidades.nz_boolean(Query.scalar(String.Format("select impresa from ventas where id={0}", Utilidades.fix(id, True, False)))) Then
                Throw New Exception("No puede modificar los detalles de exportación porque la venta ya fue impresa.")
            End If
            If Utilidades.nz_string(Query.scalar(String.Format("select fel_uuid from ventas where id={0}", Utilidades.fix(id, True, False)))) <> "" Then
                Throw New Exception("No puede modificar los detalles de exportación porque la venta ya fue certificada.")
            End If

            Try
                c.Open()
                Me.padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub New(ByVal id As Integer)
        ' id is 0 when no export row exists for the sale, and then nothing is loaded. Set id to
        ' the sale's id before insert, since insert's checks and the new row both use it.
        Me.id = Utilidades.nz_integer(Query.scalar(String.Format("select id from ventas_exportaciones where id={0}", Utilidades.fix(id, True, False))))
        If Me.id <> 0 Then
            c.Open()
            Me.padmin.cargar(c)
            direccion_consignatario = Convert.ToString(Me.padmin.data_row("direccion_consignatario"))
            incoterm = Convert.ToString(Me.padmin.data_row("incoterm"))
            lugar_expedicion = Convert.ToString(Me.padmin.data_row("lugar_expedicion"))
            nombre_consignatario = Convert.ToString(Me.padmin.data_row("nombre_consignatario"))
            pais_consignatario = Convert.ToString(Me.padmin.data_row("pais_consignatario"))
            ' Loaded values are marked unchanged so that update writes only later edits.
            padmin.reset_modificado()
            c.Close()
        End If
    End Sub

End Class
