' A form that lets the user pick which spreadsheet columns hold an account code, a debit and a
' credit, then turns each data row into a new line of the policy given to the constructor.
' Choosing a file, rereading it or toggling the header checkbox rebuilds the parser in m_importar
' and refills the three column combos. The repeat button copies the last saved mapping into those
' combos. On import, the combo choices are written back into the parser's columns, the data is
' validated, the mapping is saved to the session, and the lines from crearLineas are handed to
' importarLineas, with any ImportarXlsException shown as a warning.
Namespace Gui
Public Class ImportarExcelLineasPoliza
    Private m_importar As ImportarXls
    Private m As IPoliza

    ''' <summary>
    ''' The same keys name the parser's columns and are used for every getColumna and valor lookup
    ''' in this form.
    ''' </summary>
    Private Structure Columnas
        Public Shared codigo As String = "codigo"
        Public Shared debe As String = "debe"
        Public Shared haber As String = "haber"
    End Structure

    Public Event Actualizado()
    Public Event Cerrado()

    Sub New(doc As IPoliza)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Cargar un icono al formulario
        Icon = My.Resources.clientes
        ' Cargar la póliza dada
        m = doc
    End Sub

#Region "Funciones privadas"

    Private Sub cargar_opciones()
        '' Cargar opciones de columnas
        Dim opciones As New List(Of ComboBox)

        opciones.Add(cbbOpcionCodigo)
        opciones.Add(cbbOpcionDebe)
        opciones.Add(cbbOpcionHaber)

        For Each opcion As ComboBox In opciones
            ' All three combos get the same list. Combo position N stands for column index N-1:
            ' getIndex adds 1 and btnImportar subtracts 1, so position 0 pairs with -1, the index
            ' each column starts with.
            opcion.DataSource = m_importar.nombresColumnas()
            opcion.DisplayMember = "Key"
            opcion.ValueMember = "Value"
        Next

    End Sub

    Private Sub leerArchivo()
        Dim listaColumnas As New List(Of ColumnaXls)
        ' Each column starts at index -1 and gets its real index only when btnImportar copies the
        ' combo choice into it.
        listaColumnas.Add(New ColumnaXls(Columnas.codigo, True, -1))
        listaColumnas.Add(New ColumnaXls(Columnas.debe, True, -1))
        listaColumnas.Add(New ColumnaXls(Columnas.haber, True, -1))

        ' Intentar crear el parser
        Try
            ' The second argument is the negation of the header checkbox.
            m_importar = New ImportarXls(txtArchivo.Text, Not chkTitulos.Checked, listaColumnas, "lineas-poliza")
        Catch er As ImportarXlsException
            ' Clearing the parser and the path makes btnRepetir, btnImportar, btnReleer and the
            ' checkbox handler all return without doing anything until a file is chosen again.
            m_importar = Nothing
            txtArchivo.Text = ""
            MessageBox.Show(er.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        lblDetectado.Text = m_importar.detectado()
        cargar_opciones()
    End Sub

#End Region

    ''' <summary>
    ''' Reads the rows in order and stops at the first bad one by throwing, so callers either get a
    ''' line for every row or no list at all.
    ''' </summary>
    Public Function crearLineas() As List(Of IHijoImportableXls)
        Dim nuevasLineas As New List(Of IHijoImportableXls)

        ' Mostrar en los mensajes si la primera fila contiene datos o son encabezados
        Dim filaInicial As Integer = 1
        Dim filaActual As Integer = 1
        ' The row number in error messages counts spreadsheet rows. With headers the first data
        ' row is reported as 2. For example, the third data row is reported as row 4.
        If m_importar.titulosPrimeraFila Then filaInicial = 2

        For Each fila As DataRow In m_importar.filas
            ' Leer las columnas a importar
            Dim sCodigo As String = Utilidades.nz_string(m_importar.valor(Columnas.codigo, fila))

            ' 1. Buscar si la cuenta existe por código de cuenta
            Dim idCuenta As Integer = CuentaContable.buscar_por_codigo(sCodigo)
            ' A result of MinValue or 0 both mean the code was not found.
            If idCuenta = Integer.MinValue Or idCuenta = 0 Then
                Throw New ImportarXlsException(String.Format("Error en la fila {0}" & vbCrLf & _
                    "el código {1} no existe en la nomenclatura.", filaInicial.ToString, sCodigo))
            End If

            Dim cuenta As New CuentaContable(idCuenta)
            ' Accounts that do not receive movements are rejected, and the row number is given in
            ' the message.
            If Not cuenta.recibe_movimiento Then
                Throw New ImportarXlsException(String.Format("Error en la fila {0}: La cuenta contable {1} " & _
                                    "no está marcada como 'recibe movimiento' en la nomenclatura.", filaInicial.ToString, cuenta.codigo))
            End If

            ' 3. Leer y convertir el debe y haber
            Dim linea As ILineaPoliza = m.new_linea(Integer.MinValue)
            Try
                ' The line's parent and its idRelacion both take the policy id.
                linea.padre = m.id
                linea.cuenta_contable = idCuenta
                ' A cast failure in either amount is reported as an invalid amount for the current
                ' row.
                linea.debe = Utilidades.nz_decimal(m_importar.valor(Columnas.debe, fila))
                linea.haber = Utilidades.nz_decimal(m_importar.valor(Columnas.haber, fila))
                linea.idRelacion = linea.padre
                nuevasLineas.Add(linea)
                ' The row counter only moves forward after a row has been added.
                filaInicial = filaInicial + 1
                filaActual = filaActual + 1
            Catch ex As InvalidCastException
                Throw New ImportarXlsException(String.Format("Error en la fila {0}: Monto inválido", filaInicial.ToString))
            End Try


        Next

        Return nuevasLineas
    End Function

#Region "Handlers"

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim ruta As String = txtArchivo.Text
        ruta = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        ' An empty path, for example when the dialog is cancelled, leaves the current file and
        ' parser as they were.
        If Not String.IsNullOrEmpty(ruta) Then
            txtArchivo.Text = ruta
            leerArchivo()
        End If
    End Sub

    Private Function getIndex(nombreColumna As String) As Integer
        Return Me.m_importar.getColumna(nombreColumna).Index + 1
    End Function

    Private Sub btnRepetir_Click(sender As Object, e As EventArgs) Handles btnRepetir.Click
        If m_importar Is Nothing Then Return

        'Encontrar último mapeo
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasPoliza))
        ' A null mapping after loading means nothing was saved for this import type.
        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        '|-> Aplicar al form
        cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.codigo)
        cbbOpcionDebe.SelectedIndex = getIndex(Columnas.debe)
        cbbOpcionHaber.SelectedIndex = getIndex(Columnas.haber)

    End Sub

    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then leerArchivo()
    End Sub

    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If String.IsNullOrEmpty(txtArchivo.Text) Then Return

        Try
            Cursor = Cursors.WaitCursor
            With m_importar
                ' Guardar las columnas indicadas
                .getColumna(Columnas.codigo).Index = cbbOpcionCodigo.SelectedIndex - 1
                .getColumna(Columnas.debe).Index = cbbOpcionDebe.SelectedIndex - 1
                .getColumna(Columnas.haber).Index = cbbOpcionHaber.SelectedIndex - 1


                ' Validar los datos
                .validar()

                ' Guardar el mapeo
                .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.LineasPoliza))

                'Importar líneas
                .importarLineas(crearLineas())

                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The event is raised only after importarLineas has returned without an exception.
                RaiseEvent Actualizado()
            End With
        Catch er As ImportarXlsException
            MessageBox.Show(er.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The Finally block puts the cursor back after a failure as well as after a success.
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
End Namespace
