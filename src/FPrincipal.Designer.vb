<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPrincipal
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
        Me.lbFacultad = New System.Windows.Forms.Label()
        Me.txtFacultad = New System.Windows.Forms.TextBox()
        Me.lbNombreFacultad = New System.Windows.Forms.Label()
        Me.txtNombreFacultad = New System.Windows.Forms.TextBox()
        Me.lbGrado = New System.Windows.Forms.Label()
        Me.cbxGrado = New System.Windows.Forms.ComboBox()
        Me.lbCohorte = New System.Windows.Forms.Label()
        Me.nudCohorte = New System.Windows.Forms.NumericUpDown()
        Me.lbCiclo = New System.Windows.Forms.Label()
        Me.txtCiclo = New System.Windows.Forms.TextBox()
        Me.lbPeriodo = New System.Windows.Forms.Label()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.btnCalcular = New System.Windows.Forms.Button()
        Me.lbEstado = New System.Windows.Forms.Label()
        Me.txtResumen = New System.Windows.Forms.TextBox()
        Me.gbxReportes = New System.Windows.Forms.GroupBox()
        Me.btnCohorte = New System.Windows.Forms.Button()
        Me.btnTasasCohorte = New System.Windows.Forms.Button()
        Me.btnTasasAparentes = New System.Windows.Forms.Button()
        Me.btnInformeRector = New System.Windows.Forms.Button()
        Me.btnBecas = New System.Windows.Forms.Button()
        Me.btnMovilidad = New System.Windows.Forms.Button()
        Me.btnMatricula = New System.Windows.Forms.Button()
        Me.btnPlantaDocente = New System.Windows.Forms.Button()
        Me.btnDatosProfesores = New System.Windows.Forms.Button()
        Me.btnDatosProfesoresxPE = New System.Windows.Forms.Button()
        CType(Me.nudCohorte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbFacultad
        '
        Me.lbFacultad.AutoSize = True
        Me.lbFacultad.Location = New System.Drawing.Point(12, 18)
        Me.lbFacultad.Name = "lbFacultad"
        Me.lbFacultad.TabIndex = 0
        Me.lbFacultad.Text = "Facultad:"
        '
        'txtFacultad
        '
        Me.txtFacultad.Location = New System.Drawing.Point(160, 15)
        Me.txtFacultad.Name = "txtFacultad"
        Me.txtFacultad.Size = New System.Drawing.Size(250, 20)
        Me.txtFacultad.TabIndex = 1
        '
        'lbNombreFacultad
        '
        Me.lbNombreFacultad.AutoSize = True
        Me.lbNombreFacultad.Location = New System.Drawing.Point(12, 45)
        Me.lbNombreFacultad.Name = "lbNombreFacultad"
        Me.lbNombreFacultad.TabIndex = 2
        Me.lbNombreFacultad.Text = "Nombre de la facultad:"
        '
        'txtNombreFacultad
        '
        Me.txtNombreFacultad.Location = New System.Drawing.Point(160, 42)
        Me.txtNombreFacultad.Name = "txtNombreFacultad"
        Me.txtNombreFacultad.Size = New System.Drawing.Size(250, 20)
        Me.txtNombreFacultad.TabIndex = 3
        '
        'lbGrado
        '
        Me.lbGrado.AutoSize = True
        Me.lbGrado.Location = New System.Drawing.Point(12, 72)
        Me.lbGrado.Name = "lbGrado"
        Me.lbGrado.TabIndex = 4
        Me.lbGrado.Text = "Grado:"
        '
        'cbxGrado
        '
        Me.cbxGrado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGrado.FormattingEnabled = True
        Me.cbxGrado.Items.AddRange(New Object() {"L", "E", "M", "D"})
        Me.cbxGrado.Location = New System.Drawing.Point(160, 69)
        Me.cbxGrado.Name = "cbxGrado"
        Me.cbxGrado.Size = New System.Drawing.Size(250, 20)
        Me.cbxGrado.TabIndex = 5
        '
        'lbCohorte
        '
        Me.lbCohorte.AutoSize = True
        Me.lbCohorte.Location = New System.Drawing.Point(12, 99)
        Me.lbCohorte.Name = "lbCohorte"
        Me.lbCohorte.TabIndex = 6
        Me.lbCohorte.Text = "Año de cohorte:"
        '
        'nudCohorte
        '
        Me.nudCohorte.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.nudCohorte.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.nudCohorte.Location = New System.Drawing.Point(160, 96)
        Me.nudCohorte.Name = "nudCohorte"
        Me.nudCohorte.Size = New System.Drawing.Size(250, 20)
        Me.nudCohorte.TabIndex = 7
        Me.nudCohorte.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'lbCiclo
        '
        Me.lbCiclo.AutoSize = True
        Me.lbCiclo.Location = New System.Drawing.Point(12, 126)
        Me.lbCiclo.Name = "lbCiclo"
        Me.lbCiclo.TabIndex = 8
        Me.lbCiclo.Text = "Ciclo:"
        '
        'txtCiclo
        '
        Me.txtCiclo.Location = New System.Drawing.Point(160, 123)
        Me.txtCiclo.Name = "txtCiclo"
        Me.txtCiclo.Size = New System.Drawing.Size(250, 20)
        Me.txtCiclo.TabIndex = 9
        '
        'lbPeriodo
        '
        Me.lbPeriodo.AutoSize = True
        Me.lbPeriodo.Location = New System.Drawing.Point(12, 153)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.TabIndex = 10
        Me.lbPeriodo.Text = "Periodo:"
        '
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(160, 150)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(250, 20)
        Me.txtPeriodo.TabIndex = 11
        '
        'btnCalcular
        '
        Me.btnCalcular.Location = New System.Drawing.Point(12, 182)
        Me.btnCalcular.Name = "btnCalcular"
        Me.btnCalcular.Size = New System.Drawing.Size(520, 28)
        Me.btnCalcular.TabIndex = 12
        Me.btnCalcular.Text = "Calcular indicadores"
        Me.btnCalcular.UseVisualStyleBackColor = True
        '
        'lbEstado
        '
        Me.lbEstado.AutoSize = True
        Me.lbEstado.Location = New System.Drawing.Point(12, 219)
        Me.lbEstado.Name = "lbEstado"
        Me.lbEstado.TabIndex = 13
        '
        'txtResumen
        '
        Me.txtResumen.Location = New System.Drawing.Point(12, 239)
        Me.txtResumen.Multiline = True
        Me.txtResumen.Name = "txtResumen"
        Me.txtResumen.ReadOnly = True
        Me.txtResumen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResumen.Size = New System.Drawing.Size(520, 100)
        Me.txtResumen.TabIndex = 14
        '
        'gbxReportes
        '
        Me.gbxReportes.Controls.Add(Me.btnCohorte)
        Me.gbxReportes.Controls.Add(Me.btnTasasCohorte)
        Me.gbxReportes.Controls.Add(Me.btnTasasAparentes)
        Me.gbxReportes.Controls.Add(Me.btnInformeRector)
        Me.gbxReportes.Controls.Add(Me.btnBecas)
        Me.gbxReportes.Controls.Add(Me.btnMovilidad)
        Me.gbxReportes.Controls.Add(Me.btnMatricula)
        Me.gbxReportes.Controls.Add(Me.btnPlantaDocente)
        Me.gbxReportes.Controls.Add(Me.btnDatosProfesores)
        Me.gbxReportes.Controls.Add(Me.btnDatosProfesoresxPE)
        Me.gbxReportes.Enabled = False
        Me.gbxReportes.Location = New System.Drawing.Point(12, 349)
        Me.gbxReportes.Name = "gbxReportes"
        Me.gbxReportes.Size = New System.Drawing.Size(520, 180)
        Me.gbxReportes.TabIndex = 15
        Me.gbxReportes.TabStop = False
        Me.gbxReportes.Text = "Reportes"
        '
        'btnCohorte
        '
        Me.btnCohorte.Location = New System.Drawing.Point(10, 20)
        Me.btnCohorte.Name = "btnCohorte"
        Me.btnCohorte.Size = New System.Drawing.Size(245, 26)
        Me.btnCohorte.TabIndex = 0
        Me.btnCohorte.Text = "Cohorte"
        Me.btnCohorte.UseVisualStyleBackColor = True
        '
        'btnTasasCohorte
        '
        Me.btnTasasCohorte.Location = New System.Drawing.Point(265, 20)
        Me.btnTasasCohorte.Name = "btnTasasCohorte"
        Me.btnTasasCohorte.Size = New System.Drawing.Size(245, 26)
        Me.btnTasasCohorte.TabIndex = 1
        Me.btnTasasCohorte.Text = "Tasas por cohorte"
        Me.btnTasasCohorte.UseVisualStyleBackColor = True
        '
        'btnTasasAparentes
        '
        Me.btnTasasAparentes.Location = New System.Drawing.Point(10, 50)
        Me.btnTasasAparentes.Name = "btnTasasAparentes"
        Me.btnTasasAparentes.Size = New System.Drawing.Size(245, 26)
        Me.btnTasasAparentes.TabIndex = 2
        Me.btnTasasAparentes.Text = "Tasas aparentes"
        Me.btnTasasAparentes.UseVisualStyleBackColor = True
        '
        'btnInformeRector
        '
        Me.btnInformeRector.Location = New System.Drawing.Point(265, 50)
        Me.btnInformeRector.Name = "btnInformeRector"
        Me.btnInformeRector.Size = New System.Drawing.Size(245, 26)
        Me.btnInformeRector.TabIndex = 3
        Me.btnInformeRector.Text = "Informe del rector"
        Me.btnInformeRector.UseVisualStyleBackColor = True
        '
        'btnBecas
        '
        Me.btnBecas.Location = New System.Drawing.Point(10, 80)
        Me.btnBecas.Name = "btnBecas"
        Me.btnBecas.Size = New System.Drawing.Size(245, 26)
        Me.btnBecas.TabIndex = 4
        Me.btnBecas.Text = "Becas"
        Me.btnBecas.UseVisualStyleBackColor = True
        '
        'btnMovilidad
        '
        Me.btnMovilidad.Location = New System.Drawing.Point(265, 80)
        Me.btnMovilidad.Name = "btnMovilidad"
        Me.btnMovilidad.Size = New System.Drawing.Size(245, 26)
        Me.btnMovilidad.TabIndex = 5
        Me.btnMovilidad.Text = "Movilidad"
        Me.btnMovilidad.UseVisualStyleBackColor = True
        '
        'btnMatricula
        '
        Me.btnMatricula.Location = New System.Drawing.Point(10, 110)
        Me.btnMatricula.Name = "btnMatricula"
        Me.btnMatricula.Size = New System.Drawing.Size(245, 26)
        Me.btnMatricula.TabIndex = 6
        Me.btnMatricula.Text = "Matrícula"
        Me.btnMatricula.UseVisualStyleBackColor = True
        '
        'btnPlantaDocente
        '
        Me.btnPlantaDocente.Location = New System.Drawing.Point(265, 110)
        Me.btnPlantaDocente.Name = "btnPlantaDocente"
        Me.btnPlantaDocente.Size = New System.Drawing.Size(245, 26)
        Me.btnPlantaDocente.TabIndex = 7
        Me.btnPlantaDocente.Text = "Planta docente"
        Me.btnPlantaDocente.UseVisualStyleBackColor = True
        '
        'btnDatosProfesores
        '
        Me.btnDatosProfesores.Location = New System.Drawing.Point(10, 140)
        Me.btnDatosProfesores.Name = "btnDatosProfesores"
        Me.btnDatosProfesores.Size = New System.Drawing.Size(245, 26)
        Me.btnDatosProfesores.TabIndex = 8
        Me.btnDatosProfesores.Text = "Datos de profesores"
        Me.btnDatosProfesores.UseVisualStyleBackColor = True
        '
        'btnDatosProfesoresxPE
        '
        Me.btnDatosProfesoresxPE.Location = New System.Drawing.Point(265, 140)
        Me.btnDatosProfesoresxPE.Name = "btnDatosProfesoresxPE"
        Me.btnDatosProfesoresxPE.Size = New System.Drawing.Size(245, 26)
        Me.btnDatosProfesoresxPE.TabIndex = 9
        Me.btnDatosProfesoresxPE.Text = "Datos de profesores por PE"
        Me.btnDatosProfesoresxPE.UseVisualStyleBackColor = True
        '
        'FPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 541)
        Me.Controls.Add(Me.gbxReportes)
        Me.Controls.Add(Me.txtResumen)
        Me.Controls.Add(Me.lbEstado)
        Me.Controls.Add(Me.btnCalcular)
        Me.Controls.Add(Me.txtPeriodo)
        Me.Controls.Add(Me.lbPeriodo)
        Me.Controls.Add(Me.txtCiclo)
        Me.Controls.Add(Me.lbCiclo)
        Me.Controls.Add(Me.nudCohorte)
        Me.Controls.Add(Me.lbCohorte)
        Me.Controls.Add(Me.cbxGrado)
        Me.Controls.Add(Me.lbGrado)
        Me.Controls.Add(Me.txtNombreFacultad)
        Me.Controls.Add(Me.lbNombreFacultad)
        Me.Controls.Add(Me.txtFacultad)
        Me.Controls.Add(Me.lbFacultad)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indicadores educativos PIFI"
        CType(Me.nudCohorte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbFacultad As System.Windows.Forms.Label
    Friend WithEvents txtFacultad As System.Windows.Forms.TextBox
    Friend WithEvents lbNombreFacultad As System.Windows.Forms.Label
    Friend WithEvents txtNombreFacultad As System.Windows.Forms.TextBox
    Friend WithEvents lbGrado As System.Windows.Forms.Label
    Friend WithEvents cbxGrado As System.Windows.Forms.ComboBox
    Friend WithEvents lbCohorte As System.Windows.Forms.Label
    Friend WithEvents nudCohorte As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbCiclo As System.Windows.Forms.Label
    Friend WithEvents txtCiclo As System.Windows.Forms.TextBox
    Friend WithEvents lbPeriodo As System.Windows.Forms.Label
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents btnCalcular As System.Windows.Forms.Button
    Friend WithEvents lbEstado As System.Windows.Forms.Label
    Friend WithEvents txtResumen As System.Windows.Forms.TextBox
    Friend WithEvents gbxReportes As System.Windows.Forms.GroupBox
    Friend WithEvents btnCohorte As System.Windows.Forms.Button
    Friend WithEvents btnTasasCohorte As System.Windows.Forms.Button
    Friend WithEvents btnTasasAparentes As System.Windows.Forms.Button
    Friend WithEvents btnInformeRector As System.Windows.Forms.Button
    Friend WithEvents btnBecas As System.Windows.Forms.Button
    Friend WithEvents btnMovilidad As System.Windows.Forms.Button
    Friend WithEvents btnMatricula As System.Windows.Forms.Button
    Friend WithEvents btnPlantaDocente As System.Windows.Forms.Button
    Friend WithEvents btnDatosProfesores As System.Windows.Forms.Button
    Friend WithEvents btnDatosProfesoresxPE As System.Windows.Forms.Button
End Class
