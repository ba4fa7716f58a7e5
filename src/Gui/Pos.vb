Namespace Gui
''' <summary>
''' Point of sale window opened from Caja.
''' </summary>
Public Class Pos
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Icon = My.Resources.caja
    End Sub
End Class
End Namespace
