' Lets the user choose a spreadsheet, map its columns to product code, quantity and notes, and
' import the rows as count lines of the Conteo passed to the constructor. Choosing, rereading or
' retitling a file builds an ImportarXls reader in m and binds its column names to the three combo
' boxes. Importing copies the combo positions into the reader's column indexes, validates, saves
' the mapping to the session, converts rows with crearLineas and passes the list back to the
' reader. m stays Nothing until a read succeeds, and Actualizado is raised only after a full
' import.
Namespace Gui
Public Class ImportarExcelLineasConteo

    Private m As ImportarXls
    Private m_conteo As Conteo
    ''' <summary>
    ''' Rows whose quantity is below this value are rejected. The constructor sets it to 1, and it
    ''' is public so a caller can change it before importing.
    ''' </summary>
    Public minimoCantidad As Decimal

    Public Event Actualizado()
    Public Event Cerrado()

    ''' <summary>
    ''' These logical column names are passed to ImportarXls and later used to look up cell values
    ''' and mappings, so every method must use these same strings.
    ''' </summary>
    Private Structure Columnas
        Public Shared producto As String = "producto"
        Public Shared cantidad As String = "cantidad"
        Public Shared notas As String = "notas"
    End Structure

    Public Sub New(conteo As Conteo)
        InitializeComponent()
        Me.Icon = My.Resources.inventario
        minimoCantidad = 1
        m_conteo = conteo
    End Sub

    ''' <summary>
    ''' Needs m to be set, so it is called only after a successful read.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim cbbs As New List(Of ComboBox)
        cbbs.Add(Me.cbbOpcionCantidad)
        cbbs.Add(Me.cbbOpcionCodigo)
        cbbs.Add(Me.cbbOpcionNotas)

        For Each cbb In cbbs
            cbb.DataSource = m.nombresColumnas
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub


    Private Sub leerArchivo()
        Dim listaColumnas As New List(Of ColumnaXls)
        listaColumnas.Add(New ColumnaXls(Columnas.producto, True, -1))
        listaColumnas.Add(New ColumnaXls(Columnas.cantidad, True, -1))
        listaColumnas.Add(New ColumnaXls(Columnas.notas, True, -1))

        Try
            m = New ImportarXls(Me.txtArchivo.Text, Me.chkTitulos.Checked, listaColumnas, "lineas-conteo")
        Catch ex As ImportarXlsException
            m = Nothing
            Me.txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try


        Me.lblDetectado.Text = m.detectado()
        cargar_opciones()
    End Sub


    ''' <summary>
    ''' The first bad row throws ImportarXlsException, so the caller gets either every row or no
    ''' list at all. For example, with a title row, an unknown code in the third data row is
    ''' reported as row 4.
    ''' </summary>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim lineas As New List(Of IHijoImportableXls)

        Dim fila As Integer = 1
        ' With a title row the first data row is reported as 2; without one it is reported as 1.
        If m.titulosPrimeraFila Then fila = 2
        Dim codigo As String
        Dim codigoId As Integer


        Dim msgError As String = "Error en la fila {0}" + vbCrLf + _
                                 "el código {1} no existe en el catálogo."



        For Each row As DataRow In m.filas
            Dim linea As New LineaConteo(Integer.MinValue)

            codigo = Utilidades.nz_string(m.valor(Columnas.producto, row))
            codigoId = Producto.buscar_por_codigo(codigo)

            ' The lookup result Integer.MinValue or 0 is treated as a code missing from the
            ' catalog.
            If codigoId = Integer.MinValue Or codigoId = 0 Then
                Throw New ImportarXlsException(String.Format(msgError, fila.ToString(), codigo))
            End If

            Dim productoCatalogo As New Producto(codigoId)

            If Not productoCatalogo.lleva_inventario Then
                Throw New ImportarXlsException(String.Format( _
                                               "Error en la fila {0}: " & _
                                               "El producto {1} está marcado como 'no llevar inventario' en el catálogo de productos.", _
                                               fila.ToString(), productoCatalogo.codigo))
            End If


            Try
                With linea
                    .idRelacion = m_conteo.id
                    .producto = codigoId
                    .observaciones = Utilidades.nz_string(m.valor(Columnas.notas, row))
                    .cantidad = Utilidades.nz_decimal(m.valor(Columnas.cantidad, row))
                    ' Only values below the minimum fail. With a minimum of 1, 0.5 is rejected and
                    ' 1 is accepted.
                    If .cantidad < minimoCantidad Then
                        Throw New ImportarXlsException(String.Format( _
                                                       "Error en la fila {0}: " & _
                                                       "La cantidad debe ser mayor a {2}.", _
                                                       fila.ToString(), .cantidad, minimoCantidad))
                    End If
                End With

                lineas.Add(linea)
                fila += 1
            Catch ex As InvalidCastException
                Throw New ImportarXlsException( _
                    String.Format("Error en la fila {0}: " + _
                                  "Número inválido", fila.ToString()))
            End Try
        Next

        Return lineas
    End Function


    Private Sub btnArchivo_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivo.Click
        Dim file As String = DORSANIA.General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If String.IsNullOrEmpty(file) Then
            Exit Sub
        Else
            Me.txtArchivo.Text = file
        End If
        leerArchivo()

    End Sub

    ''' <summary>
    ''' Combo positions are the column index plus one, so position 0 stands for index -1.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return m.getColumna(nombreColumna).Index + 1
    End Function

    ''' <summary>
    ''' Reapplies the last mapping saved for count-line imports. A saved quantity index of 2 selects
    ''' combo position 3.
    ''' </summary>
    Private Sub btnRepetir_Click(sender As System.Object, e As System.EventArgs) Handles btnRepetir.Click
        If IsNothing(m) Then Exit Sub
        m.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasConteo))
        If IsNothing(m.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        With m
            Me.cbbOpcionCantidad.SelectedIndex = getIndex(Columnas.cantidad)
            Me.cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.producto)
            Me.cbbOpcionNotas.SelectedIndex = getIndex(Columnas.notas)
        End With
    End Sub

    ''' <summary>
    ''' A file that is already chosen is reread, because the title setting changes which row holds
    ''' headers and where the data starts.
    ''' </summary>
    Private Sub chkTitulos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If String.IsNullOrEmpty(txtArchivo.Text) Then Exit Sub
        leerArchivo()
    End Sub

    Private Sub btnReleer_Click(sender As System.Object, e As System.EventArgs) Handles btnReleer.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Exit Sub
        leerArchivo()
    End Sub

    ''' <summary>
    ''' The order matters: the indexes must be set before validar, and the mapping is saved before
    ''' rows are converted, so it is kept even if a row later fails. Only ImportarXlsException is
    ''' caught here, and the cursor is restored in every case.
    ''' </summary>
    Private Sub btnImportar_Click(sender As System.Object, e As System.EventArgs) Handles btnImportar.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            With m
                ' Subtracting one undoes the offset used in getIndex, so combo position 0 sets
                ' index -1.
                .getColumna(Columnas.cantidad).Index = cbbOpcionCantidad.SelectedIndex - 1
                .getColumna(Columnas.producto).Index = cbbOpcionCodigo.SelectedIndex - 1
                .getColumna(Columnas.notas).Index = cbbOpcionNotas.SelectedIndex - 1
                .validar()
                .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasConteo))
                .importarLineas(crearLineas)
            End With
            MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            RaiseEvent Actualizado()

        Catch ex As ImportarXlsException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
End Namespace
