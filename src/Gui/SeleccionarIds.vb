Namespace Gui
''' <summary>
''' Dialog for choosing either every row of the given table or a subset of it; on accept it raises
''' Seleccion with the chosen ids and the report number, then closes.
''' </summary>
Public Class SeleccionarIds
    Private lista As List(Of Integer)
    Private tabla As DataTable
    Private value_member As String
    Private display_member As String
    Public Event Seleccion(ByVal seleccion As List(Of Integer), ByVal reporte As Integer)
    ''' <summary>
    ''' Passed back unchanged in Seleccion, so one listener can tell which report the selection is
    ''' for.
    ''' </summary>
    Private _reporte As Integer
    Public Sub New(ByVal reporte As Integer, header_text As String, ByRef datos As DataTable, value_member As String, display_member As String,
                   Optional ByVal instrucciones As String = "Incluir lo siguiente en el reporte",
                   Optional ByVal multiselect As Boolean = True, Optional ByVal opcion_todos As Boolean = True)

        InitializeComponent()
        tabla = datos
        Me.display_member = display_member
        Me.value_member = value_member
        _reporte = reporte
        If multiselect Then
            lstLista.SelectionMode = SelectionMode.MultiExtended
        Else
            lstLista.SelectionMode = SelectionMode.One
        End If
        ' Without the "all" option, Selección is forced and the group is disabled so the user
        ' cannot switch back; checking it also binds the list through rbSeleccion_CheckedChanged.
        If Not opcion_todos Then
            rbSeleccion.Checked = True
            grSeleccion.Enabled = False
        End If
        Me.Text = header_text
        grSeleccion.Text = instrucciones
        Icon = My.Resources.reportes
    End Sub

    Private Sub rbTodas_CheckedChanged(sender As Object, e As EventArgs) Handles rbTodas.CheckedChanged
        ' Unbinding empties the list, so the rows are shown only while Selección is checked.
        lstLista.DataSource = Nothing
        lstLista.Enabled = False
    End Sub
    Private Sub rbSeleccion_CheckedChanged(sender As Object, e As EventArgs) Handles rbSeleccion.CheckedChanged
        With lstLista
            .Enabled = True
            ' DataSource is set before ValueMember and DisplayMember, so both names are resolved
            ' against the table's columns.
            .DataSource = tabla
            .ValueMember = value_member
            .DisplayMember = display_member
            .Focus()
        End With
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim ids As New List(Of Integer)
        If rbSeleccion.Checked Then
            For Each item As DataRowView In lstLista.SelectedItems
                ' The id comes from the row's first column, not from value_member, so that column
                ' must convert to Integer.
                ids.Add(CInt(item(0)))
            Next
        End If
        ' An empty list means everything; this also happens when Selección is checked but nothing
        ' is selected.
        RaiseEvent Seleccion(ids, _reporte)

        Close()
    End Sub

    ''' <summary>
    ''' Closing without raising Seleccion means listeners get nothing, which is different from
    ''' accepting with an empty list.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub
End Class
End Namespace
