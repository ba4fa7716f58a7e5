''' <summary>
''' Contracts for spreading an amount over projects. Each line holds its padre id, a monto and a
''' proyecto, and saves itself through insert, update and delete. The parent reports its monto, how
''' much is assigned and how much is still to assign, and a line count. It lists lines as a
''' DataTable, creates or fetches lines by id, and carries a rubro with a default.
''' </summary>
Public Interface ILineaRepartibleEnProyectos
    Property id() As Integer
    Property padre() As Integer
    Property monto() As Decimal
    Property proyecto() As Integer

    Sub insert()
    Sub update()
    Sub delete()
End Interface
Public Interface IRepartibleEnProyectos
    ReadOnly Property id() As Integer
    ReadOnly Property monto() As Decimal
    ReadOnly Property emision() As Date
    ReadOnly Property titulo() As String
    ReadOnly Property dolarizado() As Boolean
    ReadOnly Property total_asignado_a_proyectos() As Decimal
    ReadOnly Property por_asignar_a_proyectos() As Decimal
    Property rubro() As Integer
    ReadOnly Property cantidad_lineas_proyectos() As Integer
    ReadOnly Property rubro_proyecto_default() As Integer
    ReadOnly Property mostrar_rubros() As Boolean
    ReadOnly Property validar_contra_total() As Boolean

    Function lineas() As DataTable
    Function nueva_linea() As ILineaRepartibleEnProyectos
    Function linea(ByVal id_linea As Integer) As ILineaRepartibleEnProyectos
    Sub update()
End Interface
