Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GenerarBancaEnLinea
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbCuenta = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAhorro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMonetario = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbNomina = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbTipoArchivo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFechaPago = New DORSANIA.General.Controles.TextBoxFecha()
        Me.txtHasta = New DORSANIA.General.Controles.TextBoxFecha()
        Me.txtDesde = New DORSANIA.General.Controles.TextBoxFecha()
        Me.SuspendLayout()
        '
        'btnGenerar
        '
        Me.btnGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerar.Location = New System.Drawing.Point(97, 304)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(150, 30)
        Me.btnGenerar.TabIndex = 8
        Me.btnGenerar.Text = "Generar Archivo"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Cuenta de Origen"
        '
        'cbbCuenta
        '
        Me.cbbCuenta.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCuenta.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCuenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCuenta.FormattingEnabled = True
        Me.cbbCuenta.Location = New System.Drawing.Point(12, 168)
        Me.cbbCuenta.MaxDropDownItems = 12
        Me.cbbCuenta.Name = "cbbCuenta"
        Me.cbbCuenta.Size = New System.Drawing.Size(327, 21)
        Me.cbbCuenta.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Incluir boletas desde"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 202)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(158, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Código para cuentas tipo ahorro"
        '
        'txtAhorro
        '
        Me.txtAhorro.Location = New System.Drawing.Point(12, 218)
        Me.txtAhorro.Name = "txtAhorro"
        Me.txtAhorro.Size = New System.Drawing.Size(172, 20)
        Me.txtAhorro.TabIndex = 6
        Me.txtAhorro.Text = "2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(118, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "hasta"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 250)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(174, 13)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Código para cuentas tipo monetario"
        '
        'txtMonetario
        '
        Me.txtMonetario.Location = New System.Drawing.Point(12, 266)
        Me.txtMonetario.Name = "txtMonetario"
        Me.txtMonetario.Size = New System.Drawing.Size(172, 20)
        Me.txtMonetario.TabIndex = 7
        Me.txtMonetario.Text = "1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "Nómina"
        '
        'cbbNomina
        '
        Me.cbbNomina.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNomina.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNomina.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbNomina.FormattingEnabled = True
        Me.cbbNomina.Location = New System.Drawing.Point(12, 76)
        Me.cbbNomina.MaxDropDownItems = 12
        Me.cbbNomina.Name = "cbbNomina"
        Me.cbbNomina.Size = New System.Drawing.Size(327, 21)
        Me.cbbNomina.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Fecha de pago"
        '
        'cbbTipoArchivo
        '
        Me.cbbTipoArchivo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbTipoArchivo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbTipoArchivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipoArchivo.FormattingEnabled = True
        Me.cbbTipoArchivo.Location = New System.Drawing.Point(121, 123)
        Me.cbbTipoArchivo.MaxDropDownItems = 12
        Me.cbbTipoArchivo.Name = "cbbTipoArchivo"
        Me.cbbTipoArchivo.Size = New System.Drawing.Size(218, 21)
        Me.cbbTipoArchivo.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(118, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "Tipo de archivo"
        '
        'txtFechaPago
        '
        Me.txtFechaPago.Location = New System.Drawing.Point(12, 123)
        Me.txtFechaPago.Name = "txtFechaPago"
        Me.txtFechaPago.Size = New System.Drawing.Size(101, 20)
        Me.txtFechaPago.TabIndex = 3
        Me.txtFechaPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(118, 36)
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtHasta.TabIndex = 1
        Me.txtHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(12, 36)
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtDesde.TabIndex = 0
        Me.txtDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GenerarBancaEnLinea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 346)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbbTipoArchivo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFechaPago)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbbNomina)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMonetario)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHasta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbbCuenta)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesde)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAhorro)
        Me.Controls.Add(Me.btnGenerar)
        Me.Name = "GenerarBancaEnLinea"
        Me.Text = "Generar Transferencias"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGenerar As Button
    Friend WithEvents txtHasta As General.Controles.TextBoxFecha
    Friend WithEvents Label3 As Label
    Friend WithEvents cbbCuenta As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDesde As General.Controles.TextBoxFecha
    Friend WithEvents Label2 As Label
    Friend WithEvents txtAhorro As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtMonetario As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cbbNomina As ComboBox
    Friend WithEvents txtFechaPago As General.Controles.TextBoxFecha
    Friend WithEvents Label7 As Label
    Friend WithEvents cbbTipoArchivo As ComboBox
    Friend WithEvents Label8 As Label
End Class
End Namespace
