Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelPolizasCompras
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtArchivo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnArchivo = New System.Windows.Forms.Button
        Me.btnImportar = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkTitulos = New System.Windows.Forms.CheckBox
        Me.lblDetectado = New System.Windows.Forms.Label
        Me.btnReleer = New System.Windows.Forms.Button
        Me.btnRepetir = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbbOpcionNumero = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbbOpcionSerie = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbbOpcionHaber = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbbOpcionDebe = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbbOpcionCodigo = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbbOpcionNit = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 25)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.ReadOnly = True
        Me.txtArchivo.Size = New System.Drawing.Size(361, 20)
        Me.txtArchivo.TabIndex = 0
        Me.txtArchivo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1. Seleccione el archivo a importar"
        '
        'btnArchivo
        '
        Me.btnArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArchivo.Location = New System.Drawing.Point(379, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 1
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(154, 308)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 9
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "2. Columnas a importar"
        '
        'chkTitulos
        '
        Me.chkTitulos.AutoSize = True
        Me.chkTitulos.Location = New System.Drawing.Point(12, 51)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Size = New System.Drawing.Size(135, 17)
        Me.chkTitulos.TabIndex = 2
        Me.chkTitulos.Text = "Primera fila es de datos"
        Me.chkTitulos.UseVisualStyleBackColor = True
        '
        'lblDetectado
        '
        Me.lblDetectado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(321, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 58
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReleer.Location = New System.Drawing.Point(312, 72)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 10
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'btnRepetir
        '
        Me.btnRepetir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRepetir.Location = New System.Drawing.Point(312, 109)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 11
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Número:"
        '
        'cbbOpcionNumero
        '
        Me.cbbOpcionNumero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNumero.FormattingEnabled = True
        Me.cbbOpcionNumero.Location = New System.Drawing.Point(95, 173)
        Me.cbbOpcionNumero.Name = "cbbOpcionNumero"
        Me.cbbOpcionNumero.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNumero.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "Serie:"
        '
        'cbbOpcionSerie
        '
        Me.cbbOpcionSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionSerie.FormattingEnabled = True
        Me.cbbOpcionSerie.Location = New System.Drawing.Point(95, 146)
        Me.cbbOpcionSerie.Name = "cbbOpcionSerie"
        Me.cbbOpcionSerie.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionSerie.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(50, 257)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "Haber:"
        '
        'cbbOpcionHaber
        '
        Me.cbbOpcionHaber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionHaber.FormattingEnabled = True
        Me.cbbOpcionHaber.Location = New System.Drawing.Point(95, 254)
        Me.cbbOpcionHaber.Name = "cbbOpcionHaber"
        Me.cbbOpcionHaber.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionHaber.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 230)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Debe:"
        '
        'cbbOpcionDebe
        '
        Me.cbbOpcionDebe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDebe.FormattingEnabled = True
        Me.cbbOpcionDebe.Location = New System.Drawing.Point(95, 227)
        Me.cbbOpcionDebe.Name = "cbbOpcionDebe"
        Me.cbbOpcionDebe.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDebe.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Código Cuenta:"
        '
        'cbbOpcionCodigo
        '
        Me.cbbOpcionCodigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCodigo.FormattingEnabled = True
        Me.cbbOpcionCodigo.Location = New System.Drawing.Point(95, 200)
        Me.cbbOpcionCodigo.Name = "cbbOpcionCodigo"
        Me.cbbOpcionCodigo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCodigo.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(61, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "NIT:"
        '
        'cbbOpcionNit
        '
        Me.cbbOpcionNit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNit.FormattingEnabled = True
        Me.cbbOpcionNit.Location = New System.Drawing.Point(95, 119)
        Me.cbbOpcionNit.Name = "cbbNit"
        Me.cbbOpcionNit.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNit.TabIndex = 3
        '
        'ImportarExcelPolizasCompras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 363)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbbOpcionNit)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbbOpcionHaber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbbOpcionDebe)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbbOpcionCodigo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbOpcionNumero)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbbOpcionSerie)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.chkTitulos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelPolizasCompras"
        Me.Text = "Importar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtArchivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnArchivo As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkTitulos As System.Windows.Forms.CheckBox
    Friend WithEvents lblDetectado As System.Windows.Forms.Label
    Friend WithEvents btnReleer As System.Windows.Forms.Button
    Friend WithEvents btnRepetir As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNumero As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionSerie As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionHaber As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionDebe As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNit As System.Windows.Forms.ComboBox

End Class
End Namespace
