Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurarNomina
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkOtrosIngresos = New System.Windows.Forms.CheckBox()
        Me.chkHorasDobles = New System.Windows.Forms.CheckBox()
        Me.chkHorasExtra = New System.Windows.Forms.CheckBox()
        Me.chkBonificacion = New System.Windows.Forms.CheckBox()
        Me.chkComisiones = New System.Windows.Forms.CheckBox()
        Me.chkBono14 = New System.Windows.Forms.CheckBox()
        Me.chkAguinaldo = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtIgss = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtIntecap = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIrtra = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPasivo = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtIgssPatronal = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBono14 = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAguinaldo = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkDescuentos = New System.Windows.Forms.CheckBox()
        Me.chkOtrosDescuentos = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkIsr = New System.Windows.Forms.CheckBox()
        Me.chkOtrasRetenciones = New System.Windows.Forms.CheckBox()
        Me.chkIgss = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkOtrosGastos = New System.Windows.Forms.CheckBox()
        Me.chkPasivoLaboral = New System.Windows.Forms.CheckBox()
        Me.chkProvisionAguinaldo = New System.Windows.Forms.CheckBox()
        Me.chkIgssPatronal = New System.Windows.Forms.CheckBox()
        Me.chkIrtra = New System.Windows.Forms.CheckBox()
        Me.chkIntecap = New System.Windows.Forms.CheckBox()
        Me.chkProvisionBono14 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnOriginal = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.chkSueldo = New System.Windows.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(359, 498)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(134, 36)
        Me.btnCerrar.TabIndex = 8
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(219, 498)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(134, 36)
        Me.btnGuardar.TabIndex = 7
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkSueldo)
        Me.GroupBox3.Controls.Add(Me.chkOtrosIngresos)
        Me.GroupBox3.Controls.Add(Me.chkHorasDobles)
        Me.GroupBox3.Controls.Add(Me.chkHorasExtra)
        Me.GroupBox3.Controls.Add(Me.chkBonificacion)
        Me.GroupBox3.Controls.Add(Me.chkComisiones)
        Me.GroupBox3.Controls.Add(Me.chkBono14)
        Me.GroupBox3.Controls.Add(Me.chkAguinaldo)
        Me.GroupBox3.Location = New System.Drawing.Point(31, 74)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(153, 219)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Percepciones"
        '
        'chkOtrosIngresos
        '
        Me.chkOtrosIngresos.AutoSize = True
        Me.chkOtrosIngresos.Checked = True
        Me.chkOtrosIngresos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOtrosIngresos.Location = New System.Drawing.Point(19, 188)
        Me.chkOtrosIngresos.Name = "chkOtrosIngresos"
        Me.chkOtrosIngresos.Size = New System.Drawing.Size(94, 17)
        Me.chkOtrosIngresos.TabIndex = 7
        Me.chkOtrosIngresos.Text = "Otros Ingresos"
        Me.chkOtrosIngresos.UseVisualStyleBackColor = True
        '
        'chkHorasDobles
        '
        Me.chkHorasDobles.AutoSize = True
        Me.chkHorasDobles.Checked = True
        Me.chkHorasDobles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHorasDobles.Location = New System.Drawing.Point(19, 119)
        Me.chkHorasDobles.Name = "chkHorasDobles"
        Me.chkHorasDobles.Size = New System.Drawing.Size(90, 17)
        Me.chkHorasDobles.TabIndex = 4
        Me.chkHorasDobles.Text = "Horas Dobles"
        Me.chkHorasDobles.UseVisualStyleBackColor = True
        '
        'chkHorasExtra
        '
        Me.chkHorasExtra.AutoSize = True
        Me.chkHorasExtra.Checked = True
        Me.chkHorasExtra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHorasExtra.Location = New System.Drawing.Point(19, 96)
        Me.chkHorasExtra.Name = "chkHorasExtra"
        Me.chkHorasExtra.Size = New System.Drawing.Size(81, 17)
        Me.chkHorasExtra.TabIndex = 3
        Me.chkHorasExtra.Text = "Horas Extra"
        Me.chkHorasExtra.UseVisualStyleBackColor = True
        '
        'chkBonificacion
        '
        Me.chkBonificacion.AutoSize = True
        Me.chkBonificacion.Checked = True
        Me.chkBonificacion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBonificacion.Location = New System.Drawing.Point(19, 50)
        Me.chkBonificacion.Name = "chkBonificacion"
        Me.chkBonificacion.Size = New System.Drawing.Size(84, 17)
        Me.chkBonificacion.TabIndex = 1
        Me.chkBonificacion.Text = "Bonificación"
        Me.chkBonificacion.UseVisualStyleBackColor = True
        '
        'chkComisiones
        '
        Me.chkComisiones.AutoSize = True
        Me.chkComisiones.Checked = True
        Me.chkComisiones.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComisiones.Location = New System.Drawing.Point(19, 73)
        Me.chkComisiones.Name = "chkComisiones"
        Me.chkComisiones.Size = New System.Drawing.Size(79, 17)
        Me.chkComisiones.TabIndex = 2
        Me.chkComisiones.Text = "Comisiones"
        Me.chkComisiones.UseVisualStyleBackColor = True
        '
        'chkBono14
        '
        Me.chkBono14.AutoSize = True
        Me.chkBono14.Checked = True
        Me.chkBono14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBono14.Location = New System.Drawing.Point(19, 142)
        Me.chkBono14.Name = "chkBono14"
        Me.chkBono14.Size = New System.Drawing.Size(66, 17)
        Me.chkBono14.TabIndex = 5
        Me.chkBono14.Text = "Bono 14"
        Me.chkBono14.UseVisualStyleBackColor = True
        '
        'chkAguinaldo
        '
        Me.chkAguinaldo.AutoSize = True
        Me.chkAguinaldo.Checked = True
        Me.chkAguinaldo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAguinaldo.Location = New System.Drawing.Point(19, 165)
        Me.chkAguinaldo.Name = "chkAguinaldo"
        Me.chkAguinaldo.Size = New System.Drawing.Size(73, 17)
        Me.chkAguinaldo.TabIndex = 6
        Me.chkAguinaldo.Text = "Aguinaldo"
        Me.chkAguinaldo.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtIgss)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(31, 326)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(153, 163)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Retenciones"
        '
        'txtIgss
        '
        Me.txtIgss.Location = New System.Drawing.Point(57, 23)
        Me.txtIgss.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIgss.Name = "txtIgss"
        Me.txtIgss.Size = New System.Drawing.Size(64, 20)
        Me.txtIgss.TabIndex = 1
        Me.txtIgss.Text = "0.000%"
        Me.txtIgss.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "IGSS:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtIntecap)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtIrtra)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtPasivo)
        Me.GroupBox1.Controls.Add(Me.txtIgssPatronal)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtBono14)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtAguinaldo)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(190, 326)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 163)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gastos"
        '
        'txtIntecap
        '
        Me.txtIntecap.Location = New System.Drawing.Point(94, 48)
        Me.txtIntecap.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIntecap.Name = "txtIntecap"
        Me.txtIntecap.Size = New System.Drawing.Size(64, 20)
        Me.txtIntecap.TabIndex = 1
        Me.txtIntecap.Text = "0.000%"
        Me.txtIntecap.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "INTECAP:"
        '
        'txtIrtra
        '
        Me.txtIrtra.Location = New System.Drawing.Point(94, 74)
        Me.txtIrtra.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIrtra.Name = "txtIrtra"
        Me.txtIrtra.Size = New System.Drawing.Size(64, 20)
        Me.txtIrtra.TabIndex = 2
        Me.txtIrtra.Text = "0.000%"
        Me.txtIrtra.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(45, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "IRTRA:"
        '
        'txtPasivo
        '
        Me.txtPasivo.Location = New System.Drawing.Point(248, 24)
        Me.txtPasivo.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPasivo.Name = "txtPasivo"
        Me.txtPasivo.Size = New System.Drawing.Size(64, 20)
        Me.txtPasivo.TabIndex = 3
        Me.txtPasivo.Text = "0.000%"
        Me.txtPasivo.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtIgssPatronal
        '
        Me.txtIgssPatronal.Location = New System.Drawing.Point(94, 22)
        Me.txtIgssPatronal.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIgssPatronal.Name = "txtIgssPatronal"
        Me.txtIgssPatronal.Size = New System.Drawing.Size(64, 20)
        Me.txtIgssPatronal.TabIndex = 0
        Me.txtIgssPatronal.Text = "0.000%"
        Me.txtIgssPatronal.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "IGSS Patronal:"
        '
        'txtBono14
        '
        Me.txtBono14.Location = New System.Drawing.Point(248, 50)
        Me.txtBono14.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtBono14.Name = "txtBono14"
        Me.txtBono14.Size = New System.Drawing.Size(64, 20)
        Me.txtBono14.TabIndex = 4
        Me.txtBono14.Text = "0.000%"
        Me.txtBono14.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(192, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Bono 14:"
        '
        'txtAguinaldo
        '
        Me.txtAguinaldo.Location = New System.Drawing.Point(248, 76)
        Me.txtAguinaldo.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtAguinaldo.Name = "txtAguinaldo"
        Me.txtAguinaldo.Size = New System.Drawing.Size(64, 20)
        Me.txtAguinaldo.TabIndex = 5
        Me.txtAguinaldo.Text = "0.000%"
        Me.txtAguinaldo.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(166, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Pasivo laboral:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(185, 79)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Aguinaldo:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Incluir Columnas:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkDescuentos)
        Me.GroupBox4.Controls.Add(Me.chkOtrosDescuentos)
        Me.GroupBox4.Location = New System.Drawing.Point(190, 74)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(153, 219)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Deducciones"
        '
        'chkDescuentos
        '
        Me.chkDescuentos.AutoSize = True
        Me.chkDescuentos.Checked = True
        Me.chkDescuentos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDescuentos.Location = New System.Drawing.Point(13, 27)
        Me.chkDescuentos.Name = "chkDescuentos"
        Me.chkDescuentos.Size = New System.Drawing.Size(83, 17)
        Me.chkDescuentos.TabIndex = 0
        Me.chkDescuentos.Text = "Descuentos"
        Me.chkDescuentos.UseVisualStyleBackColor = True
        '
        'chkOtrosDescuentos
        '
        Me.chkOtrosDescuentos.AutoSize = True
        Me.chkOtrosDescuentos.Checked = True
        Me.chkOtrosDescuentos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOtrosDescuentos.Location = New System.Drawing.Point(13, 50)
        Me.chkOtrosDescuentos.Name = "chkOtrosDescuentos"
        Me.chkOtrosDescuentos.Size = New System.Drawing.Size(111, 17)
        Me.chkOtrosDescuentos.TabIndex = 1
        Me.chkOtrosDescuentos.Text = "Otros Descuentos"
        Me.chkOtrosDescuentos.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkIsr)
        Me.GroupBox5.Controls.Add(Me.chkOtrasRetenciones)
        Me.GroupBox5.Controls.Add(Me.chkIgss)
        Me.GroupBox5.Location = New System.Drawing.Point(349, 74)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(153, 219)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Retenciones"
        '
        'chkIsr
        '
        Me.chkIsr.AutoSize = True
        Me.chkIsr.Checked = True
        Me.chkIsr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsr.Location = New System.Drawing.Point(22, 50)
        Me.chkIsr.Name = "chkIsr"
        Me.chkIsr.Size = New System.Drawing.Size(44, 17)
        Me.chkIsr.TabIndex = 1
        Me.chkIsr.Text = "ISR"
        Me.chkIsr.UseVisualStyleBackColor = True
        '
        'chkOtrasRetenciones
        '
        Me.chkOtrasRetenciones.AutoSize = True
        Me.chkOtrasRetenciones.Checked = True
        Me.chkOtrasRetenciones.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOtrasRetenciones.Location = New System.Drawing.Point(22, 73)
        Me.chkOtrasRetenciones.Name = "chkOtrasRetenciones"
        Me.chkOtrasRetenciones.Size = New System.Drawing.Size(114, 17)
        Me.chkOtrasRetenciones.TabIndex = 2
        Me.chkOtrasRetenciones.Text = "Otras Retenciones"
        Me.chkOtrasRetenciones.UseVisualStyleBackColor = True
        '
        'chkIgss
        '
        Me.chkIgss.AutoSize = True
        Me.chkIgss.Checked = True
        Me.chkIgss.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgss.Location = New System.Drawing.Point(22, 27)
        Me.chkIgss.Name = "chkIgss"
        Me.chkIgss.Size = New System.Drawing.Size(51, 17)
        Me.chkIgss.TabIndex = 0
        Me.chkIgss.Text = "IGSS"
        Me.chkIgss.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkOtrosGastos)
        Me.GroupBox6.Controls.Add(Me.chkPasivoLaboral)
        Me.GroupBox6.Controls.Add(Me.chkProvisionAguinaldo)
        Me.GroupBox6.Controls.Add(Me.chkIgssPatronal)
        Me.GroupBox6.Controls.Add(Me.chkIrtra)
        Me.GroupBox6.Controls.Add(Me.chkIntecap)
        Me.GroupBox6.Controls.Add(Me.chkProvisionBono14)
        Me.GroupBox6.Location = New System.Drawing.Point(508, 74)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(153, 219)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Gastos"
        '
        'chkOtrosGastos
        '
        Me.chkOtrosGastos.AutoSize = True
        Me.chkOtrosGastos.Checked = True
        Me.chkOtrosGastos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOtrosGastos.Location = New System.Drawing.Point(22, 165)
        Me.chkOtrosGastos.Name = "chkOtrosGastos"
        Me.chkOtrosGastos.Size = New System.Drawing.Size(87, 17)
        Me.chkOtrosGastos.TabIndex = 6
        Me.chkOtrosGastos.Text = "Otros Gastos"
        Me.chkOtrosGastos.UseVisualStyleBackColor = True
        '
        'chkPasivoLaboral
        '
        Me.chkPasivoLaboral.AutoSize = True
        Me.chkPasivoLaboral.Checked = True
        Me.chkPasivoLaboral.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPasivoLaboral.Location = New System.Drawing.Point(22, 142)
        Me.chkPasivoLaboral.Name = "chkPasivoLaboral"
        Me.chkPasivoLaboral.Size = New System.Drawing.Size(96, 17)
        Me.chkPasivoLaboral.TabIndex = 5
        Me.chkPasivoLaboral.Text = "Pasivo Laboral"
        Me.chkPasivoLaboral.UseVisualStyleBackColor = True
        '
        'chkProvisionAguinaldo
        '
        Me.chkProvisionAguinaldo.AutoSize = True
        Me.chkProvisionAguinaldo.Checked = True
        Me.chkProvisionAguinaldo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvisionAguinaldo.Location = New System.Drawing.Point(22, 119)
        Me.chkProvisionAguinaldo.Name = "chkProvisionAguinaldo"
        Me.chkProvisionAguinaldo.Size = New System.Drawing.Size(119, 17)
        Me.chkProvisionAguinaldo.TabIndex = 4
        Me.chkProvisionAguinaldo.Text = "Provisión Aguinaldo"
        Me.chkProvisionAguinaldo.UseVisualStyleBackColor = True
        '
        'chkIgssPatronal
        '
        Me.chkIgssPatronal.AutoSize = True
        Me.chkIgssPatronal.Checked = True
        Me.chkIgssPatronal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgssPatronal.Location = New System.Drawing.Point(22, 27)
        Me.chkIgssPatronal.Name = "chkIgssPatronal"
        Me.chkIgssPatronal.Size = New System.Drawing.Size(93, 17)
        Me.chkIgssPatronal.TabIndex = 0
        Me.chkIgssPatronal.Text = "IGSS Patronal"
        Me.chkIgssPatronal.UseVisualStyleBackColor = True
        '
        'chkIrtra
        '
        Me.chkIrtra.AutoSize = True
        Me.chkIrtra.Checked = True
        Me.chkIrtra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIrtra.Location = New System.Drawing.Point(22, 50)
        Me.chkIrtra.Name = "chkIrtra"
        Me.chkIrtra.Size = New System.Drawing.Size(59, 17)
        Me.chkIrtra.TabIndex = 1
        Me.chkIrtra.Text = "IRTRA"
        Me.chkIrtra.UseVisualStyleBackColor = True
        '
        'chkIntecap
        '
        Me.chkIntecap.AutoSize = True
        Me.chkIntecap.Checked = True
        Me.chkIntecap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIntecap.Location = New System.Drawing.Point(22, 73)
        Me.chkIntecap.Name = "chkIntecap"
        Me.chkIntecap.Size = New System.Drawing.Size(72, 17)
        Me.chkIntecap.TabIndex = 2
        Me.chkIntecap.Text = "INTECAP"
        Me.chkIntecap.UseVisualStyleBackColor = True
        '
        'chkProvisionBono14
        '
        Me.chkProvisionBono14.AutoSize = True
        Me.chkProvisionBono14.Checked = True
        Me.chkProvisionBono14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvisionBono14.Location = New System.Drawing.Point(22, 96)
        Me.chkProvisionBono14.Name = "chkProvisionBono14"
        Me.chkProvisionBono14.Size = New System.Drawing.Size(112, 17)
        Me.chkProvisionBono14.TabIndex = 3
        Me.chkProvisionBono14.Text = "Provisión Bono 14"
        Me.chkProvisionBono14.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 303)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Porcentajes para cálculos"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(71, 23)
        Me.txtNombre.MaxLength = 100
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(272, 20)
        Me.txtNombre.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Nombre:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnQuitar)
        Me.GroupBox7.Controls.Add(Me.btnOriginal)
        Me.GroupBox7.Controls.Add(Me.btnSubir)
        Me.GroupBox7.Controls.Add(Me.btnBajar)
        Me.GroupBox7.Location = New System.Drawing.Point(530, 326)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(131, 163)
        Me.GroupBox7.TabIndex = 12
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Formato de Impresión"
        '
        'btnQuitar
        '
        Me.btnQuitar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(20, 89)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(89, 25)
        Me.btnQuitar.TabIndex = 20
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnOriginal
        '
        Me.btnOriginal.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnOriginal.Location = New System.Drawing.Point(20, 120)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(89, 25)
        Me.btnOriginal.TabIndex = 19
        Me.btnOriginal.Text = "Bajar Original"
        Me.btnOriginal.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSubir.Location = New System.Drawing.Point(20, 27)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(89, 25)
        Me.btnSubir.TabIndex = 18
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'btnBajar
        '
        Me.btnBajar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(20, 58)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(89, 25)
        Me.btnBajar.TabIndex = 17
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'chkSueldo
        '
        Me.chkSueldo.AutoSize = True
        Me.chkSueldo.Checked = True
        Me.chkSueldo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSueldo.Location = New System.Drawing.Point(19, 27)
        Me.chkSueldo.Name = "chkSueldo"
        Me.chkSueldo.Size = New System.Drawing.Size(59, 17)
        Me.chkSueldo.TabIndex = 0
        Me.chkSueldo.Text = "Sueldo"
        Me.chkSueldo.UseVisualStyleBackColor = True
        '
        'ConfigurarNomina
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(679, 547)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigurarNomina"
        Me.Text = "Cambio de Contraseña"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkBonificacion As CheckBox
    Friend WithEvents chkComisiones As CheckBox
    Friend WithEvents chkBono14 As CheckBox
    Friend WithEvents chkAguinaldo As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtIgss As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtIntecap As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label3 As Label
    Friend WithEvents txtIrtra As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPasivo As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtIgssPatronal As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBono14 As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label7 As Label
    Friend WithEvents txtAguinaldo As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkOtrosIngresos As CheckBox
    Friend WithEvents chkHorasDobles As CheckBox
    Friend WithEvents chkHorasExtra As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chkDescuentos As CheckBox
    Friend WithEvents chkOtrosDescuentos As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents chkIsr As CheckBox
    Friend WithEvents chkOtrasRetenciones As CheckBox
    Friend WithEvents chkIgss As CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents chkOtrosGastos As CheckBox
    Friend WithEvents chkPasivoLaboral As CheckBox
    Friend WithEvents chkProvisionAguinaldo As CheckBox
    Friend WithEvents chkIgssPatronal As CheckBox
    Friend WithEvents chkIrtra As CheckBox
    Friend WithEvents chkIntecap As CheckBox
    Friend WithEvents chkProvisionBono14 As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents btnOriginal As Button
    Friend WithEvents btnSubir As Button
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnQuitar As Button
    Friend WithEvents chkSueldo As CheckBox
End Class
End Namespace
