Namespace Gui
Partial Class EditarContacto
    Inherits FormEdicion

    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents pgLaborales As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtCuenta As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtEstadoCivil As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDpi As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents cbbBanco As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblBanco As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNacionalidad As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cbbMunicipioDpi As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents picFoto As System.Windows.Forms.PictureBox
    Friend WithEvents btnAsignarFoto As System.Windows.Forms.Button
    Friend WithEvents btnContratos As System.Windows.Forms.Button
    Friend WithEvents labelAntiguedad As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnPrestaciones As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents pgIGSS As System.Windows.Forms.TabPage
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtIgssCodigoOcupacion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIgss As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtIgssApellidoCasada As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtIgssSegundoNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtIgssSegundoApellido As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtIgssPrimerApellido As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtIgssPrimerNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTemporal As System.Windows.Forms.CheckBox
    Friend WithEvents chkAhorro As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbbIdioma As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cbbPueblo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtTituloObtenido As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cbbNivelAcademico As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtEmailContactoCobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTelContactoCobros As DORSANIA.General.Controles.Edicion.TextBox

End Class
End Namespace
