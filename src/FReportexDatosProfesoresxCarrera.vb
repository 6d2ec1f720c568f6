''' <summary>
''' Displays a local report in a ReportViewer for selection values that the constructor only stores.
''' Carga_Reporte shows the form, which raises Load: it fills DataSet1's PIFI_RegresaDatosReporte
''' table using GCOH, grado and fechaCohorte. Shown runs next and applies titulo, facultad,
''' nombre_facultad, fecha and pe_coh as report parameters, then refreshes the viewer, so the data
''' is already loaded when the parameters are set.
''' </summary>
Public Class FReportexDatosProfesoresxCarrera
    Dim GCOH As Int16
    Dim titulo As String
    Dim nombre_facultad As String
    Dim facultad As String
    Dim fecha As String
    Dim grado As Char
    Dim pe_coh As String
    Private Sub FReportexDatosProfesoresxCarrera_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub
    ''' <summary>
    ''' Declared below Load but set in the constructor like the other fields; the constructor's
    ''' parameter of the same name hides it, hence Me.fechaCohorte there.
    ''' </summary>
    Private fechaCohorte As String
    Public Sub New(ByVal GCOH1 As Int16, _
                   ByVal titulo1 As String, _
                   ByVal nombre_facultad1 As String, _
                   ByVal facultad1 As String, _
                   ByVal gdo As Char, _
                   ByVal fecha_corte_entero1 As String, _
                   ByVal pe_coh1 As String, _
                   ByVal fechaCohorte As String)

        InitializeComponent()

        GCOH = GCOH1
        titulo = titulo1
        nombre_facultad = nombre_facultad1
        facultad = facultad1
        grado = gdo
        ' The report's fecha parameter carries this cut-off value, while grado feeds only the Fill
        ' query and is never sent to the report.
        fecha = fecha_corte_entero1
        pe_coh = pe_coh1
        Me.fechaCohorte = fechaCohorte

    End Sub
    Public Sub Carga_Reporte(ByRef cursor1 As Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub
    Private Sub FReportexDatosProfesoresxCarrera_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Arrow
        Pasa_Parametros_Informe()
        ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        ReportViewer1.ShowPromptAreaButton = True
        ReportViewer1.RefreshReport()
    End Sub
    Private Sub Pasa_Parametros_Informe()
        Dim parm As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("titulo", titulo))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("facultad", facultad))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("nombre_facultad", nombre_facultad))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha", fecha))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", pe_coh))
        ReportViewer1.LocalReport.SetParameters(parm)
    End Sub
End Class
