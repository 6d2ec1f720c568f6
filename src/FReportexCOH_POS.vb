''' <summary>
''' Shows a report in a ReportViewer, filled from the same PIFI_RegresaDatosReporte query but with
''' eleven report parameters. The constructor only stores its arguments. Carga_Reporte sets the
''' caller's cursor and calls Show. Load then fills the table from GCOH, grado and fechaCohorte, and
''' Shown puts the cursor back to Arrow, sends the parameters and redraws the viewer in print
''' layout.
''' </summary>
Public Class FReportexCOH_POS

    Dim GCOH As Short
    Dim titulo As String
    Dim nombre_facultad As String
    Dim facultad As String
    Dim grado As Char
    Dim semestres As String
    Dim fecha_corte_decimal As String
    Dim cohorte As String
    Dim pe_coh As String
    Dim generacion As String
    Dim acohorte As String
    Dim fechaCohorte As String

    Private Sub FReportexCOH_POS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The query arguments come from fields set in New, which runs before Load; grado keeps the
        ' single character passed as gdo.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()

    End Sub

    Public Sub New(ByVal GCOH1 As Short, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_decimal1 As String, ByVal cohorte1 As String, ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, ByVal fechaCohorte As String)

        ' Llamada necesaria para el Diseñador Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent.
        GCOH = GCOH1
        titulo = titulo1
        nombre_facultad = nombre_facultad1
        facultad = facultad1
        grado = gdo
        semestres = semestres1
        fecha_corte_decimal = fecha_corte_decimal1
        cohorte = cohorte1
        pe_coh = pe_coh1
        generacion = generacion1
        acohorte = acohorte1
        Me.fechaCohorte = fechaCohorte
    End Sub
    Public Sub Carga_Reporte(ByRef cursor1 As Cursor)
        ' The cursor given here stays on the form only until Shown fires and sets it back to
        ' Arrow.
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexCOH_POS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Arrow
        'Pasamos parámetros
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True
        ' The parameters are set before this refresh so the rendered report shows the new values.
        Me.ReportViewer1.RefreshReport()
    End Sub

    Private Sub Pasa_Parametros_Informe()
        'Declaro las variables para pasar las lineas de acción en el informe
        Dim reporteParams As New List(Of Microsoft.Reporting.WinForms.ReportParameter)

        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("titulo", titulo))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("facultad", facultad))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("nombre_facultad", nombre_facultad))
        ' The report parameter takes a string, so the Char grado is converted with CStr.
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("grado", CStr(grado)))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("semestres", semestres))
        ' fechaCohorte, the same value used as a query argument in Load, is sent under the name
        ' fecha_corte_entero, while fecha_corte_decimal comes from its own constructor argument.
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_entero", fechaCohorte))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("cohorte", cohorte))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", pe_coh))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("generacion", generacion))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("acohorte", acohorte))

        ' All the names added above are sent in a single call, and each must match a parameter
        ' declared in the report definition.
        Me.ReportViewer1.LocalReport.SetParameters(reporteParams)

    End Sub

End Class
