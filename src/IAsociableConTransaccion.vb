Imports system.Runtime.Serialization 
Imports system.IO 
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports System.ComponentModel
Imports System.Windows.Forms
''' <summary>
''' A current account lists its documents and its partidas as two separate tables.
''' </summary>
Public Interface ICuentaCorriente
    ReadOnly Property id() As Integer
    ReadOnly Property labelNumero() As String
    ReadOnly Property labelLiquidado() As String

    Function listaDocs() As DataTable
    Function listaPartidas() As DataTable
End Interface
Public Interface IAsociableConTransaccion
    ReadOnly Property titulo() As String
    ReadOnly Property fecha() As Date
    ReadOnly Property total() As Decimal
    ReadOnly Property asociado() As Decimal
    ReadOnly Property por_asociar() As Decimal
    ReadOnly Property tiene_transacciones() As Boolean
    ReadOnly Property transacciones_asociadas() As DataTable
    ReadOnly Property mensaje_transacciones_asociadas() As String
    ''' <summary>
    ''' The document as asociar_con_transaccion receives it: its id, its tipos_documento id (Nothing
    ''' where the kind has none) and the name of its kind, which find it again as
    ''' TipoDocumento.get_documento_asociable_transaccion does.
    ''' </summary>
    ReadOnly Property id() As Integer
    ReadOnly Property tipodoc() As Integer?
    ReadOnly Property tipodoc_nombre() As String

    ''' <summary>
    ''' New and existing links both come back as AsociacionTransaccion; editar returns the
    ''' FormEdicion for one by id.
    ''' </summary>
    Function nueva_linea(ByVal por_asignar As Decimal, ByVal esCero As Boolean) As AsociacionTransaccion
    Function linea(ByVal id As Integer) As AsociacionTransaccion
    Function editar(ByVal id As Integer) As DORSANIA.Gui.FormEdicion
End Interface
