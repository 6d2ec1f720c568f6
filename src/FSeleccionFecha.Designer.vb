<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSeleccionFecha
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
        Me.cbxFechaEntero = New System.Windows.Forms.ComboBox()
        Me.lbFechaEntero = New System.Windows.Forms.Label()
        Me.tlpFechas = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbInstrucciones = New System.Windows.Forms.Label()
        Me.tlpFechas.SuspendLayout()
        Me.tlpPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxFechaEntero
        '
        Me.cbxFechaEntero.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxFechaEntero.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cbxFechaEntero.FormattingEnabled = True
        Me.cbxFechaEntero.Location = New System.Drawing.Point(83, 13)
        Me.cbxFechaEntero.Name = "cbxFechaEntero"
        Me.cbxFechaEntero.Size = New System.Drawing.Size(302, 23)
        Me.cbxFechaEntero.TabIndex = 0
        '
        'lbFechaEntero
        '
        Me.lbFechaEntero.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFechaEntero.AutoSize = True
        Me.lbFechaEntero.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lbFechaEntero.Location = New System.Drawing.Point(3, 17)
        Me.lbFechaEntero.Name = "lbFechaEntero"
        Me.lbFechaEntero.Size = New System.Drawing.Size(74, 15)
        Me.lbFechaEntero.TabIndex = 1
        Me.lbFechaEntero.Text = "Fecha corte:"
        '
        'tlpFechas
        '
        Me.tlpFechas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpFechas.ColumnCount = 2
        Me.tlpFechas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpFechas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFechas.Controls.Add(Me.lbFechaEntero, 0, 0)
        Me.tlpFechas.Controls.Add(Me.cbxFechaEntero, 1, 0)
        Me.tlpFechas.Location = New System.Drawing.Point(3, 31)
        Me.tlpFechas.Name = "tlpFechas"
        Me.tlpFechas.RowCount = 1
        Me.tlpFechas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFechas.Size = New System.Drawing.Size(388, 50)
        Me.tlpFechas.TabIndex = 4
        '
        'tlpPrincipal
        '
        Me.tlpPrincipal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpPrincipal.ColumnCount = 1
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.Controls.Add(Me.btnAceptar, 0, 2)
        Me.tlpPrincipal.Controls.Add(Me.tlpFechas, 0, 1)
        Me.tlpPrincipal.Controls.Add(Me.lbInstrucciones, 0, 0)
        Me.tlpPrincipal.Location = New System.Drawing.Point(12, 12)
        Me.tlpPrincipal.Name = "tlpPrincipal"
        Me.tlpPrincipal.RowCount = 3
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPrincipal.Size = New System.Drawing.Size(394, 116)
        Me.tlpPrincipal.TabIndex = 6
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.Color.White
        Me.btnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAceptar.ForeColor = System.Drawing.Color.Blue
        Me.btnAceptar.Location = New System.Drawing.Point(3, 87)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(388, 26)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "Generar reportes"
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbInstrucciones
        '
        Me.lbInstrucciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbInstrucciones.AutoSize = True
        Me.lbInstrucciones.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbInstrucciones.Location = New System.Drawing.Point(3, 0)
        Me.lbInstrucciones.Name = "lbInstrucciones"
        Me.lbInstrucciones.Padding = New System.Windows.Forms.Padding(5)
        Me.lbInstrucciones.Size = New System.Drawing.Size(388, 28)
        Me.lbInstrucciones.TabIndex = 3
        Me.lbInstrucciones.Text = "Seleccione la fecha de corte para el reporte"
        Me.lbInstrucciones.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FSeleccionFecha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 140)
        Me.Controls.Add(Me.tlpPrincipal)
        Me.Name = "FSeleccionFecha"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selección de fecha"
        Me.tlpFechas.ResumeLayout(False)
        Me.tlpFechas.PerformLayout()
        Me.tlpPrincipal.ResumeLayout(False)
        Me.tlpPrincipal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxFechaEntero As System.Windows.Forms.ComboBox
    Friend WithEvents lbFechaEntero As System.Windows.Forms.Label
    Friend WithEvents tlpFechas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbInstrucciones As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
