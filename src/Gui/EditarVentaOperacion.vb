' Designer-side partial of a sale-editing form, holding its disposal logic, its state fields, the
' child editing forms it raises events from, and the report slots and preview form.
Imports DORSANIA.General.SuperObjeto
Imports DORSANIA.General.Utilidades
Imports Q3.Datos.Dao
Imports Q3.Datos
Imports DORSANIA.General

Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditarVentaOperacion
    Inherits FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if releasing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose, not on finalization, and only
            ' if a container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private m_venta As Venta
    Private totales As TotalVenta
    Private totalesPartida As TotalPartida
    Private nit_modificado As Boolean
    Private lineas_modificadas As Boolean
    Private actualizar_precios As Boolean
    Private nit As Nit
    ''' <summary>
    ''' WithEvents lets this class bind handlers to these forms' events with Handles clauses.
    ''' </summary>
    Private WithEvents f_observaciones As EditarObservacionesVenta
    Private WithEvents f_partida As EditarLineasPoliza
    Private WithEvents f_solicitudes As SolicitudesCobro
    Private WithEvents f_pagos As EditarPagoVenta
    Private WithEvents f_anticipos As EditarAnticiposVenta
    Private WithEvents f_cotizaciones As EditarCotizacionesVenta
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Private WithEvents f_correo As SeleccionarCorreo


    Private _guardar As Boolean

    ''' <summary>
    ''' These initializers run when the form is constructed, so the report slots and preview form
    ''' exist before any method uses them.
    ''' </summary>
    Private WithEvents ImpresionFactura As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private WithEvents DetalleFactura As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private WithEvents frmPreview As New PerpetuumSoft.Reporting.View.PreviewForm

End Class
End Namespace
