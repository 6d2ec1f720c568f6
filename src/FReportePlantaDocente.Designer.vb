<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReportePlantaDocente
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
        Me.components = New System.ComponentModel.Container
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer
        Me.DataSet1 = New IndicadoresPIFI.DataSet1
        Me.PIFI_RegresaDatosReporteBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PIFI_RegresaDatosReporteTableAdapter = New IndicadoresPIFI.DataSet1TableAdapters.PIFI_RegresaDatosReporteTableAdapter
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIFI_RegresaDatosReporteBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "DataSet1_PIFI_RegresaDatosReporte"
        ReportDataSource1.Value = Me.PIFI_RegresaDatosReporteBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "IndicadoresPIFI.ReportePlantaDocente.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(695, 776)
        Me.ReportViewer1.TabIndex = 0
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "DataSet1"
        Me.DataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'PIFI_RegresaDatosReporteBindingSource
        '
        Me.PIFI_RegresaDatosReporteBindingSource.DataMember = "PIFI_RegresaDatosReporte"
        Me.PIFI_RegresaDatosReporteBindingSource.DataSource = Me.DataSet1
        '
        'PIFI_RegresaDatosReporteTableAdapter
        '
        Me.PIFI_RegresaDatosReporteTableAdapter.ClearBeforeFill = True
        '
        'FReportexTasasAparentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(695, 776)
        Me.Controls.Add(Me.ReportViewer1)
        Me.MaximumSize = New System.Drawing.Size(711, 812)
        Me.Name = "FReportePlantaDocente"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reporte PLANTA DOCENTE"
        Me.TopMost = True
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIFI_RegresaDatosReporteBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents PIFI_RegresaDatosReporteBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataSet1 As IndicadoresPIFI.DataSet1
    Friend WithEvents PIFI_RegresaDatosReporteTableAdapter As IndicadoresPIFI.DataSet1TableAdapters.PIFI_RegresaDatosReporteTableAdapter
End Class
