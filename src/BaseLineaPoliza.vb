''' <summary>
''' One line of a document's journal entry (debe or haber on one cuenta_contable). Every document
''' keeps its lines in its own table (lineas_polizas, lineas_partidas_compras, ...) with the same
''' columns; the subclass names the table and returns the parent document through ref_padre.
''' </summary>
Public MustInherit Class BaseLineaPoliza
    Implements ILineaPoliza

    Protected padmin As Dal.Pg.PropAdmin
    Protected c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _padre As Integer
    Private _cuenta_contable As Integer
    Private _debe As Decimal
    Private _haber As Decimal
    Private _descripcion As String

    <Dal.Prop("id", "int4", True, True, "lineas_id_seq")>
    Public Property id() As Integer Implements ILineaPoliza.id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("padre", "int4", False, False, "")>
    Public Property padre() As Integer Implements ILineaPoliza.padre
        Get
            Return _padre
        End Get
        Set(ByVal value As Integer)
            padmin("padre") = value
            _padre = value
        End Set
    End Property

    ''' <summary>
    ''' The import (ImportarXls) hands the parent's id to its children under this name.
    ''' </summary>
    Public Property idRelacion() As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return padre
        End Get
        Set(ByVal value As Integer)
            padre = value
        End Set
    End Property

    <Dal.Prop("cuenta_contable", "int4", False, False, "")>
    Public Property cuenta_contable() As Integer Implements ILineaPoliza.cuenta_contable
        Get
            Return _cuenta_contable
        End Get
        Set(ByVal value As Integer)
            padmin("cuenta_contable") = value
            _cuenta_contable = value
        End Set
    End Property

    <Dal.Prop("debe", "numeric", False, False, "")>
    Public Property debe() As Decimal Implements ILineaPoliza.debe
        Get
            Return _debe
        End Get
        Set(ByVal value As Decimal)
            padmin("debe") = value
            _debe = value
        End Set
    End Property

    <Dal.Prop("haber", "numeric", False, False, "")>
    Public Property haber() As Decimal Implements ILineaPoliza.haber
        Get
            Return _haber
        End Get
        Set(ByVal value As Decimal)
            padmin("haber") = value
            _haber = value
        End Set
    End Property

    <Dal.Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion() As String Implements ILineaPoliza.descripcion
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    ''' <summary>
    ''' The document the line belongs to; its fecha_contable decides whether the month is open.
    ''' </summary>
    Public MustOverride Function ref_padre() As IPoliza

    ''' <summary>
    ''' Integer.MinValue means a new line; any other id loads that row of tabla.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal tabla As String)
        padmin = New Dal.Pg.PropAdmin(Me, tabla, "public")
        If id = Integer.MinValue Then Return
        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            padre = Convert.ToInt32(padmin("padre"))
            cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
            debe = Convert.ToDecimal(padmin("debe"))
            haber = Convert.ToDecimal(padmin("haber"))
            descripcion = Convert.ToString(padmin("descripcion"))
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Private Sub validar_mes()
        If Not MesAbierto.permitido(ref_padre().fecha_contable) Then
            Throw New MesCerradoException
        End If
    End Sub

    Public Sub insert() Implements ILineaPoliza.insert
        validar_mes()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements ILineaPoliza.update
        If Not padmin.dirty Then Exit Sub
        validar_mes()
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete() Implements ILineaPoliza.delete
        validar_mes()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves on the caller's connection and transaction (imports); the parent checked the month.
    ''' </summary>
    Public Sub guardar(ByVal conn As NpgsqlConnection) Implements IHijoImportableXls.guardar
        padmin.insert(conn, False)
        id = padmin("id")
    End Sub
End Class
