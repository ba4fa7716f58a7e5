' Windows form that lets the user pick an import profile for a given destination, choose a file of
' that profile's type and run the import while writing a log. The profile selected in the combo
' box is loaded into the shared field m, which both the file dialog and the import read. Choosing
' a file leads straight into the import, and starting an import with no file first opens the
' dialog.
Namespace Gui
Public Class ImportarPerfil
    ''' <summary>
    ''' Se instancia el form con el <paramref name="destino"/> para importación
    ''' </summary>
    ''' <param name="destino"></param>
    Public Sub New(destino As PerfilImportacion.Destinos)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.id = destino
        Me.cbbPerfil.DataSource = PerfilImportacion.lista(destino)
        Me.cbbPerfil.ValueMember = "id"
        Me.cbbPerfil.DisplayMember = "descripcion"
        ' The list needs at least one profile, because index 0 must exist; binding may already
        ' raise SelectedIndexChanged, which the inicializado guard ignores.
        Me.cbbPerfil.SelectedIndex = 0

        ' Called explicitly once here, since the change handler stays inert until inicializado is
        ' set below.
        cargarPerfil()

        inicializado = True
    End Sub

    Dim m As PerfilImportacion

    Private Sub cargarPerfil()
        m = New PerfilImportacion(Utilidades.nz_integer(Me.cbbPerfil.SelectedValue))
        Me.Text = "Importar " & m.descripcion
        ' Clearing the path stops a file chosen under one profile from being imported under
        ' another.
        Me.txtArchivo.Clear()
        Me.txtLog.Clear()

        Me.ProgressBarImportar.Value = 0
        Me.ProgressBarImportar.Step = 1
        Me.ProgressBarImportar.Maximum = 100
    End Sub

    Private Sub abrirArchivo()
        Me.txtLog.Clear()
        Dim archivo As String = ""
        Select Case m.tipo_archivo
            Case "csv"
                archivo = DORSANIA.General.Controles.Dialogos.opencsv("Seleccione el archivo para importar...")
                If Not String.IsNullOrEmpty(archivo) Then
                    Me.txtArchivo.Text = archivo
                Else
                    Exit Sub
                End If
            Case "xls"
                archivo = DORSANIA.General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
                If Not String.IsNullOrEmpty(archivo) Then
                    Me.txtArchivo.Text = archivo
                Else
                    Exit Sub
                End If
            Case "xlsx"
                archivo = DORSANIA.General.Controles.Dialogos.openxlsx("Seleccione el archivo para importar...")
                If Not String.IsNullOrEmpty(archivo) Then
                    Me.txtArchivo.Text = archivo
                Else
                    Exit Sub
                End If
            Case Else
                MessageBox.Show(String.Format("No encontré el tipo de archivo {0}", m.tipo_archivo), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
        End Select
        ' Reached only with a non-empty path, so the call back from importar cannot loop.
        importar()
    End Sub

    Private Sub importar()
        Me.txtLog.Clear()
        If Me.txtArchivo.Text = String.Empty Then
            ' abrirArchivo calls back into importar once a file is chosen; a cancelled dialog ends
            ' here without importing.
            abrirArchivo()
            Exit Sub
        Else
            Me.txtLog.Text &= String.Format("Tipo de archivo: {0}", m.tipo_archivo)
            Me.txtLog.Text &= String.Format(vbNewLine & "Fila inicio datos: {0}", m.fila_inicio_datos)
            Me.txtLog.Text &= vbNewLine & m.importarArchivo(Me.txtArchivo.Text, chkDebug.Checked)
            ' importarArchivo runs synchronously, so the bar jumps from 0 to full only when it
            ' returns.
            Me.ProgressBarImportar.Value = Me.ProgressBarImportar.Maximum
            OnActualizado(Nothing)
        End If
    End Sub

    Private Sub cbbPerfil_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPerfil.SelectedIndexChanged
        If inicializado Then
            cargarPerfil()
        End If
    End Sub


    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        abrirArchivo()
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        importar()
    End Sub
End Class
End Namespace
