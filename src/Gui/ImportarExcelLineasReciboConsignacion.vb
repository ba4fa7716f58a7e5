' Lets the user pick a spreadsheet, map its columns to product code, quantity and amount, and
' import the rows as lines of the consignment receipt given to the constructor. Choosing a file,
' toggling the titles checkbox or pressing reread all go through leerArchivo, which builds the
' ImportarXls object and fills the three combo boxes with its column names. The import button
' copies the combo selections into the column indices, validates, saves the mapping, builds the
' lines with crearLineas and passes them to importarLineas. btnRepetir restores the last saved
' mapping into the combos.
Imports DORSANIA.General.Controles

Namespace Gui
''' <summary>
''' Formulario para importar las líneas de un recibo de consignación
''' </summary>
Public Class ImportarExcelLineasReciboConsignacion
#Region "Variables de objeto"
    ''' <summary>
    ''' Set by leerArchivo; it is Nothing before the first successful read and after a failed one,
    ''' which btnRepetir checks before use.
    ''' </summary>
    Private m_importar As ImportarXls
    ''' <summary>
    ''' Recibo
    ''' </summary>
    Private m_recibo As ReciboConsignacion
#End Region

#Region "Estructuras internas de almacenamiento"
    ''' <summary>
    ''' These keys name the columns in the ColumnaXls definitions, in the valor lookups and in
    ''' getColumna, so the same strings must be used in all three places.
    ''' </summary>
    Private Structure Columnas
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
        Public Shared monto As String = "monto"
    End Structure
#End Region


#Region "Eventos públicos"
    'Se importaron las líneas del recibo
    Public Event Actualizado()
    Public Event Cerrado()
#End Region

#Region "Constructores"
    Public Sub New(recibo As ReciboConsignacion)
        ' Inicializar componentes
        InitializeComponent()

        Me.Icon = My.Resources.clientes

        m_recibo = recibo
    End Sub

#End Region

#Region "Métodos privados"
    Private Sub cargar_opciones()
        'Crear la lista
        Dim listacontroles As New List(Of ComboBox)
        listacontroles.Add(cbbOpcionCantidad)
        listacontroles.Add(cbbOpcionCodigo)
        listacontroles.Add(cbbOpcionSubtotal)

        ' The combo selected index is read as the column index plus one, by getIndex and by
        ' btnImportar_Click.
        For Each cb In listacontroles
            cb.DataSource = m_importar.nombresColumnas()
            cb.DisplayMember = "Key"
            cb.ValueMember = "Value"
        Next
    End Sub
    ''' <summary>
    ''' Lee el archivo especificado y lo carga en la importación
    ''' </summary>
    Private Sub leerArchivo()
        'Definir las columnas
        Dim columnas As New List(Of ColumnaXls)
        ' The -1 here is the same value btnImportar_Click writes when a combo is left on item 0 (0
        ' - 1).
        columnas.Add(New ColumnaXls(ImportarExcelLineasReciboConsignacion.Columnas.producto, True, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasReciboConsignacion.Columnas.cantidad, True, -1))
        columnas.Add(New ColumnaXls(ImportarExcelLineasReciboConsignacion.Columnas.monto, True, -1))

        'Crear el objeto de importación
        Try
            ' The second argument is the inverse of chkTitulos, so a checked titles box passes
            ' False.
            m_importar = New ImportarXls(txtArchivo.Text, Not (chkTitulos.Checked), columnas, "lineas-recibo-consignacion")
        Catch ie As ImportarXlsException
            ' Clearing the path as well makes the refresh handlers and btnImportar_Click, which
            ' only test txtArchivo, skip this failed file.
            m_importar = Nothing
            txtArchivo.Text = ""
            MessageBox.Show(ie.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        lblDetectado.Text = m_importar.detectado()

        ' The combos are rebound after every read, so any earlier column selection is reset.
        cargar_opciones()
    End Sub
#End Region

#Region "Métodos públicos"
    ''' <summary>
    ''' Recupera todas las líneas de la lista actual
    ''' </summary>
    ''' <returns>Lista de líneas</returns>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim lista As New List(Of IHijoImportableXls)
        ' linea is the spreadsheet row number used in error messages; when the first row holds
        ' titles the first data row is reported as row 2.
        Dim linea As Integer = 1
        Dim lineaError As Integer = 1 'Sirve para cuando hay líneas en blanco
        If m_importar.titulosPrimeraFila Then
            linea = 2
        End If

        Dim errorNoExiste As String = "Error en la fila {0}" & vbNewLine &
            "el código {1} no existe en el catálogo."

        ' Any invalid row throws out of the loop, so the lines already built are discarded and
        ' nothing from the file is imported.
        For Each fila As DataRow In m_importar.filas
            Dim l As New LineaReciboConsignacion(Integer.MinValue)

            With m_importar
                'Buscar el código
                Dim pcod As String = Utilidades.nz_string(.valor(Columnas.producto, fila))
                Dim idProducto As Integer = Producto.buscar_por_codigo(pcod)

                ' Both Integer.MinValue and 0 from the code search are treated as a product that
                ' was not found.
                If idProducto = Integer.MinValue Or idProducto = 0 Then
                    Throw New ImportarXlsException(String.Format(errorNoExiste, CStr(linea), pcod))
                End If

                Dim prod As New Producto(idProducto)

                ' A product must carry inventory and also be a consignment product; the inventory
                ' check is reported first.
                If Not (prod.lleva_inventario) Then
                    Throw New ImportarXlsException(String.Format("Error en la fila {0}: El producto {1} está marcado como 'no llevar inventario' en el catálogo de productos.", linea, prod.codigo))
                End If

                If Not(prod.es_consignacion) Then
                    Throw New ImportarXlsException(String.Format("Error en la fila {0}: El producto {1} no es de consignación.", linea, prod.codigo))
                End If

                Try
                    With l
                        'Cargar los datos
                        .idRelacion = m_recibo.id
                        .producto = idProducto
                        ' A value that cannot be converted raises InvalidCastException, which the
                        ' Catch below turns into an "invalid number" error for this row.
                        .cantidad = Utilidades.nz_decimal(m_importar.valor(Columnas.cantidad, fila))
                        .monto = Utilidades.nz_decimal(m_importar.valor(Columnas.monto, fila))

                        ' For example a quantity of 0 or -3 rejects the whole file; the amount is
                        ' not range checked, so zero or negative amounts pass.
                        If (.cantidad <= 0) Then
                            Throw New ImportarXlsException(String.Format("Error en la fila {0}: La cantidad debe ser mayor a 0.", linea, .cantidad))
                        End If

                    End With

                    'Agregarlo a la lista
                    lista.Add(l)

                    ' linea only advances after a row is added, which stays aligned with the file
                    ' because every failure ends the loop.
                    linea += 1
                    lineaError += 1

                Catch ice As InvalidCastException
                    Throw New ImportarXlsException(String.Format("Error en la fila {0}: Número inválido", linea))
                End Try
            End With
        Next

        Return lista
    End Function
#End Region

#Region "Eventos de la forma"
    ''' <summary>
    ''' Se hace clic en el botón de seleccionar archivo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim archivo As String

        'Pedir el nombre del archivo
        archivo = Dialogos.openxls("Seleccione el archivo para importar...")
        If Not (String.IsNullOrEmpty(archivo)) Then
            'Cargar el nuevo archivo
            txtArchivo.Text = archivo

            leerArchivo()
        End If
    End Sub
    Private Function getIndex(nombreColumna As String) As Integer
        ' Inverse of the -1 in btnImportar_Click: a column with Index 2 selects combo item 3, and
        ' an unmapped -1 selects item 0.
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function
    ''' <summary>
    ''' Repite la asignación del último mapeo de datos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnRepetir_Click(sender As Object, e As EventArgs) Handles btnRepetir.Click
        If IsNothing(m_importar) Then
            Exit Sub
        End If

        ' When nothing was saved for this import type, mapeoColumnas stays Nothing and the check
        ' below stops before touching the combos.
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasReciboConsignacion))

        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        With m_importar
            cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
            cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
            cbbOpcionSubtotal.SelectedIndex = getIndex(Columnas.monto)
        End With
    End Sub
    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitulos.CheckedChanged
        'Hacer refresh
        If Not (String.IsNullOrEmpty(txtArchivo.Text)) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        'Hacer refresh
        If Not (String.IsNullOrEmpty(txtArchivo.Text)) Then
            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Se hace clic en el botón de importar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        ' Only the path is checked; a failed read clears it, so m_importar is set whenever this
        ' block runs.
        If Not (String.IsNullOrEmpty(txtArchivo.Text)) Then
            Try
                Cursor = Cursors.WaitCursor

                'Hacer la asignación y validar
                With m_importar
                    ' Combo item 0 maps to -1, the same value as an unmapped column.
                    .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                    .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                    .getColumna(Columnas.monto).Index = cbbOpcionSubtotal.SelectedIndex - 1

                    ' The mapping is saved only after validar succeeds, but before crearLineas
                    ' runs, so a row error still leaves the new mapping stored for btnRepetir.
                    .validar()
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasReciboConsignacion))
                    ' crearLineas is evaluated first; if any row throws, importarLineas is never
                    ' called.
                    .importarLineas(crearLineas())
                End With

                'Todo OK
                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Raised only after the lines were imported without an ImportarXlsException.
                RaiseEvent Actualizado()

            Catch ie As ImportarXlsException
                'Ocurrió un error al validar
                MessageBox.Show(ie.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                ' Restored on success, on a validation error and also when another exception type
                ' leaves the handler.
                Cursor = Cursors.Default
            End Try

        End If
    End Sub
#End Region
End Class
End Namespace
