' Holds the state of a designer-generated Windows Forms window: a component container, a binding
' source, an initialization flag, and one field for each child form the window can hold. Fields
' declared WithEvents let methods in this partial class with a Handles clause on them be attached
' when a form is assigned and detached when the field is reassigned or set to Nothing.
Imports Q3.Clases

Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Operacion
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private binding_source As BindingSource
    ''' <summary>
    ''' Boolean fields start as False, so this reads False until code in the class sets it.
    ''' </summary>
    Private inicializado As Boolean
    ' Forms //
    Dim WithEvents hijos_compras_dolares As Hijos
    ''' <summary>
    ''' Each Hijos field is its own slot, so separate Hijos instances can be open at once with
    ''' separate handlers.
    ''' </summary>
    Dim WithEvents hijos_recibos_consignacion As Hijos
    Dim WithEvents hijos_devoluciones_consignacion As Hijos
    Dim WithEvents hijos_fespeciales As Hijos
    Dim WithEvents hijos_ordenes_compra As Hijos
    Dim WithEvents hijos_hojas As Hijos
    Dim WithEvents hijos_salidas As Hijos
    Dim WithEvents hijos_movimientos As Hijos
    Dim WithEvents hijos_retenciones As Hijos
    Dim WithEvents hijos_retenciones_isr As Hijos
    Dim WithEvents hijos_retenciones_isre As Hijos
    Dim WithEvents hijos_retenciones_isr_no_residentes As Hijos
    Dim WithEvents hijos_notas_compras As Hijos
    Dim WithEvents hijos_conteos As Hijos
    Dim WithEvents hijos_boletas_sueldos As Hijos
    Dim WithEvents hijos_boletas_sueldos_anticipos As Hijos
    Dim WithEvents hijos_prestamos As Hijos
    Dim WithEvents hijos_recibos_prestamos As Hijos
    Dim WithEvents hijos_boletas_ausencias As Hijos
    Dim WithEvents hijos_boletas_igss As Hijos
    Dim WithEvents hijos_importar As Hijos

    Dim WithEvents hijos_partidas As Hijos

    ''' <summary>
    ''' These fields lack WithEvents, so no Handles clause can react to their events.
    ''' </summary>
    Dim f_proveedores As ProveedoresTarjeta
    Dim f_encargados As EncargadosServicios
    Dim f_motivos As MotivosAjustes
    Dim f_gastos As Egresos
    Dim f_categorias As CategoriasServicios
    Dim f_bodegas As Bodegas
    Dim f_meses As MesesAbiertos
    Dim f_series As Series
    Dim f_formatos As Formatos
    Dim f_vencimientos As Vencimientos
    Dim WithEvents hijos_referencias As Hijos
    Dim WithEvents f_importar As ImportarVentas
    Dim WithEvents f_importar_excel As ImportarExcelVentas
    Dim WithEvents f_importar_excel_fe As ImportarExcelFacturasEspeciales
    Dim WithEvents f_importar_excel_dv As ImportarExcelDetalleVentas
    Dim WithEvents f_sellos As Sellos
    Dim WithEvents f_importar_hojas As ImportarHojas
    Dim WithEvents f_generar_boletas As GenerarBoletasSueldos
    Dim f_generar_igss As GenerarArchivoIGSS
    Dim f_generar_benlinea As GenerarBancaEnLinea
    Dim f_generar_informe_empleador As GenerarInformeEmpleador
    Dim f_generar_isr_empleados As GenerarISREmpleados
    ''' <summary>
    ''' This field has the same type as the one above, so it gives a second, independent slot for a
    ''' GenerarISREmpleados form.
    ''' </summary>
    Dim f_generar_isr_retenido_empleados As GenerarISREmpleados
    Dim WithEvents f_importar_excel_gt As ImportarExcelGastos

End Class
End Namespace
