Namespace Gui
Partial Class AsociacionesGenerales
    Inherits DORSANIA.Gui.FormEdicion

    Friend WithEvents btnOtrosIngresos As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarOtrosIngresos As System.Windows.Forms.Button
    Friend WithEvents lblBono14 As System.Windows.Forms.Label
    Friend WithEvents btnBono14 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarBono14 As System.Windows.Forms.Button
    Friend WithEvents lblAguinaldo As System.Windows.Forms.Label
    Friend WithEvents btnAguinaldo As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarAguinaldo As System.Windows.Forms.Button
    Friend WithEvents lblHorasDobles As System.Windows.Forms.Label
    Friend WithEvents btnHorasDobles As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarHorasDobles As System.Windows.Forms.Button
    Friend WithEvents lblHorasExtra As System.Windows.Forms.Label
    Friend WithEvents btnHorasExtra As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarHorasExtra As System.Windows.Forms.Button
    Friend WithEvents lblComisiones As System.Windows.Forms.Label
    Friend WithEvents btnComisiones As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarComisiones As System.Windows.Forms.Button
    Friend WithEvents lblBonificaciones As System.Windows.Forms.Label
    Friend WithEvents btnBonificaciones As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarBonificaciones As System.Windows.Forms.Button
    Friend WithEvents lblSueldos As System.Windows.Forms.Label
    Friend WithEvents btnSueldos As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarSueldos As System.Windows.Forms.Button
    Friend WithEvents tabGastosNomina As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProvisionBono14 As System.Windows.Forms.Label
    Friend WithEvents btnProvisionBono14 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarProvisionBono14 As System.Windows.Forms.Button
    Friend WithEvents lblOtrosGastos As System.Windows.Forms.Label
    Friend WithEvents btnOtrosGastos As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarOtrosGastos As System.Windows.Forms.Button
    Friend WithEvents lblProvisionAguinaldo As System.Windows.Forms.Label
    Friend WithEvents btnProvisionAguinaldo As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarProvisionAguinaldo As System.Windows.Forms.Button
    Friend WithEvents lblPasivoLaboral As System.Windows.Forms.Label
    Friend WithEvents btnPasivoLaboral As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarPasivoLaboral As System.Windows.Forms.Button
    Friend WithEvents lblIntecap As System.Windows.Forms.Label
    Friend WithEvents btnIntecap As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarIntecap As System.Windows.Forms.Button
    Friend WithEvents lblIrtra As Windows.Forms.Label
    Friend WithEvents btnIrtra As Windows.Forms.Button
End Class
End Namespace
