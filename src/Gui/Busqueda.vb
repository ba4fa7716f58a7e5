Imports DORSANIA.Model
Imports DORSANIA.General.Controles
Imports System.Data.SqlClient
Imports PerpetuumSoft.Reporting.Data
Imports PerpetuumSoft.Reporting.DOM
Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Busqueda
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Form disposal runs even if freeing the components throws.
        Try
            ' Components are freed only on an explicit Dispose call, not finalization, and the
            ' container may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private inicializado As Boolean
    Private bsource As BindingSource

#Region "Constantes"
    Private Const CTodos As String = "< todos >"

#End Region

End Class
End Namespace
