''' <summary>
''' Maps one row of transacciones_boletas_sueldos_anticipos, linking a transaction amount to a
''' boleta_sueldo_anticipo record. The constructor always creates a connection and a PropAdmin bound
''' to this table. With an id, it writes that id into padmin, calls cargar, copies the loaded
''' columns back through the setters and then calls reset_modificado. The connection is closed in
''' Finally even if loading fails. Each setter writes padmin and the backing field together, and
''' doc() builds a BoletaSueldoAnticipo from the stored foreign id.
''' </summary>
Public Class TransaccionBoletaSueldoAnticipo : Inherits AsociacionTransaccion

#Region "Campos"

    Private _boleta_sueldo_anticipo As Integer

    <Dal.Prop("boleta_sueldo_anticipo", "int4", False, False, "")>
    Property boleta_sueldo_anticipo() As Integer
        Get
            Return _boleta_sueldo_anticipo
        End Get
        Set(ByVal value As Integer)
            padmin("boleta_sueldo_anticipo") = value
            _boleta_sueldo_anticipo = value
        End Set
    End Property

#End Region

#Region "Constructores"

    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "transacciones_boletas_sueldos_anticipos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                boleta_sueldo_anticipo = Convert.ToInt32(padmin("boleta_sueldo_anticipo"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                transaccion = Convert.ToInt32(padmin("transaccion"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

#End Region

#Region "Propiedades"

    <Dal.Prop("id", "int4", True, True, "transacciones_boletas_sueldos_anticipos_id_seq")>
    Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

#End Region

#Region "Funciones"

    Public Overrides Function doc() As IAsociableConTransaccion
        Return New BoletaSueldoAnticipo(boleta_sueldo_anticipo)
    End Function

#End Region


End Class
