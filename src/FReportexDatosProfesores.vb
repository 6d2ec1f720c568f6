''' <summary>
''' A report form: the constructor stores query filters and caption texts, Load fills the dataset
''' table by cohort code, grade and cohort date, and Shown sends the captions to the local report as
''' named parameters and refreshes it in print layout. Carga_Reporte applies the caller's cursor and
''' shows the form.
''' </summary>
Public Class FReportexDatosProfesores

    Private GCOH As Int16


    Private titulo As String
    Private nombre_facultad As String
    Private facultad As String
    Private fecha As String
    Private grado As Char
    Private pe_coh As String
    Private fechaCohorte As String

    Private Sub FReportexDatosProfesores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs before Shown, so this refresh happens before the report parameters are set.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, Me.GCOH, Me.grado, Me.fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub

    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal fecha_corte_entero1 As String, ByVal pe_coh1 As String, ByVal fechaCohorte As String)

        InitializeComponent()

        Me.GCOH = GCOH1

        Me.titulo = titulo1
        Me.nombre_facultad = nombre_facultad1
        Me.facultad = facultad1
        Me.grado = gdo
        ' fecha_corte_entero1 feeds only the "fecha" parameter, while fechaCohorte filters the
        ' query.
        Me.fecha = fecha_corte_entero1
        Me.pe_coh = pe_coh1
        Me.fechaCohorte = fechaCohorte

    End Sub


    Public Sub Carga_Reporte(ByRef cursor1 As Cursor)

        ' The caller's cursor stays until the Shown handler resets it to the arrow.
        Me.Cursor = cursor1
        Me.Show()

    End Sub

    Private Sub FReportexDatosProfesores_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.Cursor = Cursors.Arrow

        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True

        Me.ReportViewer1.RefreshReport()

    End Sub


    Private Sub Pasa_Parametros_Informe()

        Dim listParam As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        listParam.Add(New Microsoft.Reporting.WinForms.ReportParameter("titulo", Me.titulo))
        listParam.Add(New Microsoft.Reporting.WinForms.ReportParameter("facultad", Me.facultad))
        listParam.Add(New Microsoft.Reporting.WinForms.ReportParameter("nombre_facultad", Me.nombre_facultad))
        listParam.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha", Me.fecha))
        listParam.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", Me.pe_coh))

        ' Names must match the report's defined parameters.
        Me.ReportViewer1.LocalReport.SetParameters(listParam)

    End Sub

End Class
