' Declares the controls of a form derived from FormEdicion, arranged in group boxes as repeated
' sets of a value label, a button, a caption label and a second button whose name starts with
' btnQuitar. Each control is declared WithEvents, so a Handles clause in the class can bind to its
' events. The class also keeps one private AsociacionGeneral field that is not a control.
Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AsociacionesGenerales
    Inherits FormEdicion

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarIrtra As System.Windows.Forms.Button
    ''' <summary>
    ''' Names with a shared suffix form one set, such as lblIgssPatronal, btnIgssPatronal and
    ''' btnQuitarIgssPatronal. Renaming any member of a set means updating every Handles clause and
    ''' designer reference that uses it.
    ''' </summary>
    Friend WithEvents lblIgssPatronal As System.Windows.Forms.Label
    Friend WithEvents btnIgssPatronal As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarIgssPatronal As System.Windows.Forms.Button
    ''' <summary>
    ''' A GroupBox is only a container. Moving a set between group boxes changes its layout, not its
    ''' events.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOtrasRetenciones As System.Windows.Forms.Label
    Friend WithEvents btnOtrasRetenciones As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarOtrasRetenciones As System.Windows.Forms.Button
    Friend WithEvents lblIsr As System.Windows.Forms.Label
    Friend WithEvents btnIsr As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarIsr As System.Windows.Forms.Button
    Friend WithEvents lblIgss As System.Windows.Forms.Label
    Friend WithEvents btnIgss As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarIgss As System.Windows.Forms.Button
    ''' <summary>
    ''' GroupBox6 and GroupBox5 are separate containers, and each control's Parent decides which one
    ''' shows it.
    ''' </summary>
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuitarProvisionPasivoLaboral As System.Windows.Forms.Button
    Friend WithEvents lblProvisionPasivoLaboral As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btnProvisionPasivoLaboral As System.Windows.Forms.Button
    Friend WithEvents btnQuitarProvisionesBono14 As System.Windows.Forms.Button
    Friend WithEvents lblProvisionesBono14 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnProvisionesBono14 As System.Windows.Forms.Button
    Friend WithEvents btnQuitarCuotasPatronalesPorPagar As System.Windows.Forms.Button
    Friend WithEvents lblCuotasPatronalesPorPagar As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnCuotasPatronalesPorPagar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarSueldosPorPagar As System.Windows.Forms.Button
    Friend WithEvents lblSueldosPorPagar As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnSueldosPorPagar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarProvisionesAguinaldo As System.Windows.Forms.Button
    Friend WithEvents lblProvisionesAguinaldo As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnProvisionesAguinaldo As System.Windows.Forms.Button

    ''' <summary>
    ''' This field is not created by the designer, so it holds Nothing until code in the class
    ''' assigns it. Any access before then must handle Nothing.
    ''' </summary>
    Private m_asociacion As AsociacionGeneral

End Class
End Namespace
