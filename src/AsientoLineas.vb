' Returns closed-entry lines as a DataTable named "cierre" by filling the
' qay_lineas_asientos_cerrados resource query with Asiento's fecha and its
' tipo_cuenta_linea_asiento_cierre. tipos_cuentas_asientos_cerrados runs the same resource text
' with no arguments.
Imports Npgsql

Partial Public Class Asiento

    Public Overrides ReadOnly Property lineas_asientos_cerrados As System.Data.DataTable
        Get
            Return DORSANIA.Query.tabla( _
                    String.Format(My.Resources.Resources.qay_lineas_asientos_cerrados, _
                                  Utilidades.fix(fecha, True, False), _
                                  Utilidades.fix(Me.tipo_cuenta_linea_asiento_cierre, True, False)), _
                    "cierre")
        End Get
    End Property

    Public Overrides ReadOnly Property tipos_cuentas_asientos_cerrados As System.Data.DataTable
        Get
            Return Query.tabla(My.Resources.Resources.qay_lineas_asientos_cerrados, "cierre")
        End Get
    End Property


End Class
