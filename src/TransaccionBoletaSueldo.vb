' Links a transaction to a pay slip and stores the link in transacciones_boletas_sueldos. padmin,
' c and the id, monto and transaccion members come from AsociacionTransaccion; this class adds the
' pay-slip column, its own table and sequence, and doc to reach the pay slip.
Imports DORSANIA.Dal

Public Class TransaccionBoletaSueldo
    Inherits AsociacionTransaccion

    Private _boleta_sueldo As Integer
    <Prop("boleta_sueldo", "int4", False, False, "")> Public Property boleta_sueldo As Integer
        Get
            Return _boleta_sueldo
        End Get
        Set(value As Integer)
            padmin.Item("boleta_sueldo") = value
            _boleta_sueldo = value
        End Set
    End Property

    Public Sub New(Optional ID As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "transacciones_boletas_sueldos", "public")
        ' Each instance gets its own connection, opened only while a row is loading.
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

        If ID <> Integer.MinValue Then
            Try
                c.Open()

                Me.id = ID
                padmin.cargar(c)

                Me.boleta_sueldo = Convert.ToInt32(padmin.Item("boleta_sueldo"))
                Me.id = Convert.ToInt32(padmin.Item("id"))
                Me.monto = Convert.ToDecimal(padmin.Item("monto"))
                Me.transaccion = Convert.ToInt32(padmin.Item("transaccion"))

                ' Clears the modified marks left by the setters above, so a loaded link is not
                ' dirty.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Redeclared so that the Prop attribute names this table's sequence,
    ''' transacciones_boletas_sueldos_id_seq.
    ''' </summary>
    <Prop("id", "int4", True, True, "transacciones_boletas_sueldos_id_seq")> Public Overloads Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new BoletaSueldo from the stored boleta_sueldo id on every call.
    ''' </summary>
    Public Overrides Function doc() As IAsociableConTransaccion
        Return New BoletaSueldo(boleta_sueldo)
    End Function

End Class
