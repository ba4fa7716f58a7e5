''' <summary>
''' Holds the commission-rule settings row of table reglas_comisiones as boolean flags. Every setter
''' writes its value into the PropAdmin tracker as well as its backing field, so update can tell
''' which columns changed. The constructor starts from key 1 and loads that row; if loading fails
''' for any reason it inserts a row with every flag false and reads the stored values back. Each
''' CRUD method opens the shared connection for one call and closes it in Finally.
''' </summary>
Public Class ReglaComision


#Region " Propiedades "
    ''' <summary>
    ''' Tracks column values and change flags for this row; the CRUD methods hand it the open
    ''' connection.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection


    Private _descontar_tarjeta_credito As Boolean
    <Dal.Prop("descontar_tarjeta_credito", "bool")> Public Property descontar_tarjeta_credito() As Boolean
        Get
            Return _descontar_tarjeta_credito
        End Get
        Set(value As Boolean)
            padmin("descontar_tarjeta_credito") = value
            _descontar_tarjeta_credito = value
        End Set
    End Property


    Private _base_comision_emitida As Boolean
    <Dal.Prop("base_comision_emitida", "bool")> Public Property base_comision_emitida() As Boolean
        Get
            Return _base_comision_emitida
        End Get
        Set(value As Boolean)
            padmin("base_comision_emitida") = value
            _base_comision_emitida = value
        End Set
    End Property


    Private _descontar_isr As Boolean
    <Dal.Prop("descontar_isr", "bool")> Public Property descontar_isr() As Boolean
        Get
            Return _descontar_isr
        End Get
        Set(value As Boolean)
            padmin("descontar_isr") = value
            _descontar_isr = value
        End Set
    End Property


    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "reglas_comisiones_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property


    Private _descontar_iva As Boolean
    <Dal.Prop("descontar_iva", "bool")> Public Property descontar_iva() As Boolean
        Get
            Return _descontar_iva
        End Get
        Set(value As Boolean)
            padmin("descontar_iva") = value
            _descontar_iva = value
            ' Goes through the descontar_isr setter, so padmin records the change too; setting
            ' descontar_iva to False while descontar_isr is True leaves both False.
            If Not value Then descontar_isr = False
        End Set
    End Property


#End Region


#Region " CRUD "


    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Nothing is sent, and no connection is opened, when padmin reports no pending changes.
    ''' </summary>
    Public Sub update()
        If padmin.dirty Then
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


#End Region


#Region " constructor "


    Sub New()
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "reglas_comisiones")


        ' The key 1 is placed in padmin before cargar runs.
        Me.id = 1
        Try
            c.Open()
            padmin.cargar(c)
            Me.descontar_tarjeta_credito = Convert.ToBoolean(padmin("descontar_tarjeta_credito"))
            Me.base_comision_emitida = Convert.ToBoolean(padmin("base_comision_emitida"))
            Me.descontar_isr = Convert.ToBoolean(padmin("descontar_isr"))
            Me.id = Convert.ToInt32(padmin("id"))
            ' Assigned after descontar_isr, so a stored false here also clears descontar_isr
            ' through the setter.
            Me.descontar_iva = Convert.ToBoolean(padmin("descontar_iva"))
            ' Clears the change flags left by the setters above, so a fresh load is not dirty.
            padmin.reset_modificado()
        Catch
            'la tabla puede que tenga cero isr


            c.Close()
            'le estoy metiendo todos los valores
            Me.descontar_isr = False
            ' Any failure in the load, including a missing row, lands here; the connection is
            ' closed first because insert opens it itself.
            Me.descontar_iva = False
            Me.descontar_tarjeta_credito = False
            Me.base_comision_emitida = False
            insert()
            ' Values are read back from padmin after the insert, so id takes whatever key padmin
            ' holds then.
            Me.descontar_tarjeta_credito = Convert.ToBoolean(padmin("descontar_tarjeta_credito"))
            Me.base_comision_emitida = Convert.ToBoolean(padmin("base_comision_emitida"))
            Me.descontar_isr = Convert.ToBoolean(padmin("descontar_isr"))
            Me.id = Convert.ToInt32(padmin("id"))
            Me.descontar_iva = Convert.ToBoolean(padmin("descontar_iva"))
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub


#End Region


End Class
