' Manages contact segments in contactos_segmentos, whose varchar primary key id is the segment
' name itself, so no key is generated. Instances load and save through PropAdmin on their own
' connection. comprobarDatos demands a name before insert or update. Shared helpers list segments,
' find one by name and move a set of contacts into a segment with one UPDATE.
Imports Npgsql

Public Class Segmento
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    ''' <summary>
    ''' lista filters this value out by its exact text.
    ''' </summary>
    Public Const NoAsignado As String = "< no asignado >"
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    <Dal.Prop("id", "varchar", True, False, "")>
    Public Property id As String
        Set(value As String)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _id As String

    Public ReadOnly Property et(nuevo As Boolean) As String
        Get
            If nuevo Then Return "< nuevo segmento >: " & Me.id
            Return "Segmento " & id
        End Get
    End Property

    ''' <summary>
    ''' Never returns False: it returns True or throws, so callers continue only when a name is
    ''' present.
    ''' </summary>
    Private Function comprobarDatos() As Boolean
        If Not String.IsNullOrEmpty(id) Then
            Return True
        End If
        ' The field reported to the user is "Nombre" while the property checked is id.
        Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Nombre"), "id")
    End Function

    Public Sub insert()
        If comprobarDatos() Then
            Try
                c.Open()
                padmin.insert(c, True)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Skips comprobarDatos and uses the caller's connection, neither opening nor closing it.
    ''' </summary>
    Public Sub insert(ByVal cn As NpgsqlConnection)
        padmin.insert(cn, False)
    End Sub

    Public Sub update()
        ' AndAlso means the name is validated only when something changed.
        If padmin.dirty AndAlso comprobarDatos() Then
            Try
                c.Open()
                padmin.update(c)

            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Shared Function listaSeleccion() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id FROM contactos_segmentos ORDER BY id", "tabla")
    End Function
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla(
            String.Format("SELECT   contactos_segmentos.id " _
                            & "FROM     contactos_segmentos " _
                            & "WHERE    contactos_segmentos.id NOT IN('{0}') " _
                            & "ORDER BY contactos_segmentos.id;", NoAsignado), "tabla"
            )
    End Function

    Public Function deseaEliminar() As String
        Return String.Format(My.Resources.DeseaEliminar, "el segmento", id)
    End Function

    Public Shared Function deseaEliminarVarias() As String
        Return String.Format(My.Resources.DeseaEliminarVarios, "los segmentos seleccionados")
    End Function

    Public Shared Function porNombre(ByVal nombre As String) As Segmento
        ' Returns Nothing when no segment has this exact name; otherwise a second query loads it
        ' through the constructor.
        Dim id As String = nz_string(Dal.Pg.Query.scalar("SELECT id FROM contactos_segmentos WHERE id=" & fix(nombre, True, False)))
        If String.IsNullOrEmpty(id) Then
            Return Nothing
        End If
        Return New Segmento(id)
    End Function

    Public Shared Sub segmentarContactos(ByVal segmento As String, ByVal idsContactos As DataGridViewSelectedRowCollection)
        ' For selected rows with ids 3 and 7 this builds "(3, 7, ", trims the last two characters
        ' to "(3, 7" and closes it as "(3, 7)". At least one row must be selected, since Remove
        ' cannot strip two characters from "(".
        Dim condicion_id As String = "("
        For Each fila As DataGridViewRow In idsContactos
            condicion_id &= CStr(fila.Cells("id").Value) & ", "
        Next
        condicion_id = condicion_id.Remove(condicion_id.Length - 2, 2)
        condicion_id &= ")"
        Dal.Pg.Query.non_query(String.Format("UPDATE contactos SET segmento={0} WHERE id IN {1}", fix(segmento, True, False), condicion_id))
    End Sub
    Public Sub New(Optional id As String = "")
        padmin = New Dal.Pg.PropAdmin(Me, "contactos_segmentos", "public")
        ' In VB a Nothing string compares equal to "", so both mean a new segment that loads
        ' nothing.
        If id <> "" Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToString(padmin("id"))

                ' Clears the change recorded by the reload of id, so the loaded segment is not
                ' dirty.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
