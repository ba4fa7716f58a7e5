' A form for importing sales from a SQLite file. It works in two steps, each run on its own
' BackgroundWorker. The check step has ImportarSqlite.leer_archivo read the file and then shows
' how many sales, clients and products were detected, how many are new and how many already exist.
' The import step passes the chosen file, origin warehouse and seller to ImportarSqlite.importar,
' then raises Actualizado. The single m_importar instance holds the check results that the detail
' windows and the import step read later, so a check must run before importing.
Imports System.Data.SQLite

Namespace Gui
Public Class ImportarVentas
    ''' <summary>
    ''' Shared by both workers and the button handlers; its lists hold the results of the most
    ''' recent check.
    ''' </summary>
    Private m_importar As ImportarSqlite
    ''' <summary>
    ''' Kept in fields so that FormClosed can close the detail windows that are still open.
    ''' </summary>
    Private f_nuevos As VerDetalleImportar
    Private f_existentes As VerDetalleImportar

    ''' <summary>
    ''' Raised on every import completion, whether the import succeeded or failed.
    ''' </summary>
    Public Event Actualizado()

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.compras
        m_importar = New ImportarSqlite()

        ' Both combos bind to lists by "id". The initial selection is made by id value (0 for
        ' origin, 1 for seller), not by position.
        With cbbOrigen
            .DataSource = Bodega.lista()
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedValue = 0
        End With

        With cbbVendedor
            .DataSource = Vendedor.lista()
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedValue = 1
        End With
    End Sub

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        ' Changing the file is blocked while an import runs. Any new selection resets the
        ' importer, so its state follows the file now in txtArchivo.
        If BgWorkerImportar.IsBusy Then Return
        Dim nuevo_archivo = General.Controles.Dialogos.open_exportar("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(nuevo_archivo) Then
            txtArchivo.Text = nuevo_archivo
            m_importar.reset()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The path is trimmed before it is used as the SQLite data source.
    ''' The worker is passed in so that leer_archivo can report progress. Any exception shows its
    ''' message, resets the importer, closes the connection and marks the run as cancelled.
    ''' </summary>
    Private Sub BgWorkerComprobar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgWorkerComprobar.DoWork
        Dim db_sqlite As SQLiteConnection = Nothing
        Try
            db_sqlite = New SQLiteConnection("Data Source=" & txtArchivo.Text.Trim)
            db_sqlite.Open()
            m_importar.leer_archivo(db_sqlite, BgWorkerComprobar)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_importar.reset()
            If Not IsNothing(db_sqlite) Then
                db_sqlite.Close()
                db_sqlite.Dispose()
            End If
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' The progress value must fit the bar's range, and UserState must be non-null for ToString to
    ''' work.
    ''' </summary>
    Private Sub BgWorkerComprobar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgWorkerComprobar.ProgressChanged
        ProgressComprobar.Value = e.ProgressPercentage
        labelComprobar.Text = e.UserState.ToString
    End Sub

    ''' <summary>
    ''' Restores the UI and copies three groups of counts from m_importar: totals detected in the
    ''' file, counts of new records and counts of already existing records.
    ''' </summary>
    Private Sub BgWorkerComprobar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgWorkerComprobar.RunWorkerCompleted
        BgWorkerComprobar.Dispose()
        labelComprobar.Text = ""
        ProgressComprobar.Value = 0
        Cursor = Cursors.Default

        btnComprobar.Enabled = True

        lblVentasDetectadas.numero = m_importar.total_ventas_detectadas
        lblClientesDetectados.numero = m_importar.total_clientes_detectados
        lblProductosDetectados.numero = m_importar.total_productos_detectados

        lblVentasImportar.numero = m_importar.ventas_nuevas.Count
        lblClientesImportar.numero = m_importar.clientes_nuevos.Count
        lblProductosImportar.numero = m_importar.productos_nuevos.Count

        lblVentasExistentes.numero = m_importar.ventas_existentes.Count
        lblClientesExistentes.numero = m_importar.clientes_existentes.Count
        lblProductosExistentes.numero = m_importar.productos_existentes.Count
    End Sub

    ''' <summary>
    ''' Runs only when a file is named and no import is in progress. Assigning a new
    ''' BackgroundWorker to the WithEvents field moves the Handles bindings to the new instance, so
    ''' a busy check is replaced rather than restarted.
    ''' </summary>
    Private Sub btnComprobar_Click(sender As Object, e As EventArgs) Handles btnComprobar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) AndAlso Not BgWorkerImportar.IsBusy Then
            m_importar.reset()
            ProgressComprobar.Value = 0
            labelComprobar.Text = ""

            If BgWorkerComprobar.IsBusy Then
                BgWorkerComprobar = New System.ComponentModel.BackgroundWorker()
            End If
            BgWorkerComprobar.WorkerSupportsCancellation = True
            Try
                Cursor = Cursors.WaitCursor
                btnComprobar.Enabled = False
                BgWorkerComprobar.RunWorkerAsync()
            Catch ex As System.IO.IOException
                MessageBox.Show("No se encontró el archivo seleccionado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Cursor = Cursors.Default
                btnComprobar.Enabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each click builds a fresh window with four tabs. Each tab gets its key, title, list, "id" as
    ''' the value member and a display member; the categories tab shows "id" for both.
    ''' </summary>
    Private Sub btnNuevos_Click(sender As Object, e As EventArgs) Handles btnNuevos.Click
        f_nuevos = New VerDetalleImportar()
        Cursor = Cursors.WaitCursor
        f_nuevos.agregar("ventas", "Ventas", m_importar.ventas_nuevas, "id", "numero_completo_interno")
        f_nuevos.agregar("clientes", "Clientes", m_importar.clientes_nuevos, "id", "nombre_completo")
        f_nuevos.agregar("productos", "Producto", m_importar.productos_nuevos, "id", "labelText")
        f_nuevos.agregar("categorias", "Categorías", m_importar.categorias_nuevas, "id", "id")

        f_nuevos.Text = "Ver Nuevos"
        Cursor = Cursors.Default
        f_nuevos.Show()
    End Sub

    ''' <summary>
    ''' Same as the new-records view, but with three lists and no categories.
    ''' </summary>
    Private Sub btnExistentes_Click(sender As Object, e As EventArgs) Handles btnExistentes.Click
        f_existentes = New VerDetalleImportar()
        Cursor = Cursors.WaitCursor
        f_existentes.agregar("ventas", "Ventas", m_importar.ventas_existentes, "id", "numero_completo_interno")
        f_existentes.agregar("clientes", "Clientes", m_importar.clientes_existentes, "id", "nombre_completo")
        f_existentes.agregar("productos", "Producto", m_importar.productos_existentes, "id", "labelText")

        f_existentes.Text = "Ver Existentes"
        Cursor = Cursors.Default
        f_existentes.Show()
    End Sub

    ''' <summary>
    ''' Closes the detail windows when the import form closes.
    ''' </summary>
    Private Sub ImportarVentas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_nuevos)
        Utilidades.cerrar_si_se_puede(f_existentes)
    End Sub

    ''' <summary>
    ''' Requires at least one new sale from a prior check. The file, origin warehouse and seller are
    ''' copied into m_importar before the worker starts, because the worker reads them from there.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If (m_importar.ventas_nuevas.Count <> 0) AndAlso Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                Cursor = Cursors.WaitCursor
                btnImportar.Enabled = False

                ProgressBarImportar.Value = 0

                m_importar.archivo = txtArchivo.Text
                m_importar.bodegaOrigen = CInt(cbbOrigen.SelectedValue)
                m_importar.vendedor = CInt(cbbVendedor.SelectedValue)

                BgWorkerImportar.RunWorkerAsync()

            Catch ex As SQLiteException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Npgsql.NpgsqlException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exceptions thrown by importar on the worker thread arrive as e.Error in RunWorkerCompleted.
    ''' </summary>
    Private Sub BgWorkerImportar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgWorkerImportar.DoWork
        m_importar.importar(BgWorkerImportar)
    End Sub

    Private Sub BgWorkerImportar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgWorkerImportar.ProgressChanged
        ProgressBarImportar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Resets the UI and reports the error or the success. Actualizado is raised in both cases, so
    ''' listeners refresh even after a failure.
    ''' </summary>
    Private Sub BgWorkerImportar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgWorkerImportar.RunWorkerCompleted
        Cursor = Cursors.Default
        btnImportar.Enabled = True
        ProgressBarImportar.Value = 0

        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Importado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
