' A Windows Forms window that displays a local ReportViewer report for one cohort. The constructor
' stores the caller's selection values in fields. On Load, three of them (GCOH, grado,
' fechaCohorte) filter the table adapter query that fills the dataset. On Shown, the stored
' strings are passed as report parameters, the viewer switches to print layout and the report is
' refreshed. Callers construct the form and then call Carga_Reporte to display it.
Imports Microsoft.Reporting.WinForms

Public Class FReportexCOH
    Dim GCOH As Short
    Dim titulo As String
    Dim nombre_facultad, facultad As String
    Dim grado As Char
    Dim semestres As String
    Dim fecha_corte_decimal As String
    Dim cohorte As String
    Dim pe_coh As String
    Dim generacion As String
    Dim acohorte As String
    Dim fechaCohorte As String
    Private Sub FReportexCOH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs before Shown, so the data is filled before the parameters are set. The other
        ' stored values only label the report.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub

    Public Sub New(ByVal GCOH1 As Short, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_decimal1 As String, ByVal cohorte1 As String, ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, ByVal fechaCohorte As String)

        ' La llamada a InitializeComponent() es requerida por el Diseñador de Windows Forms.
        InitializeComponent()
        GCOH = GCOH1
        titulo = titulo1
        nombre_facultad = nombre_facultad1

        facultad = facultad1
        grado = gdo
        semestres = semestres1
        cohorte = cohorte1
        pe_coh = pe_coh1
        generacion = generacion1
        acohorte = acohorte1
        ' Me is required here because the parameter has the same name as the field; without it the
        ' value would be assigned to the parameter and the field would stay Nothing.
        Me.fechaCohorte = fechaCohorte
        fecha_corte_decimal = fecha_corte_decimal1
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Public Sub Carga_Reporte(ByRef cursor1 As System.Windows.Forms.Cursor)
        ' The cursor the caller passes in stays until Shown resets it to Arrow once the form is
        ' visible.
        Me.Cursor = cursor1
        Me.Show()


    End Sub
    Private Sub FReportexCOH_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.Cursor = Cursors.Arrow
        ' The parameters must be set before the RefreshReport below, so the render uses them.
        Pasa_Parametros_Informe()
        ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True
        Me.ReportViewer1.RefreshReport()

    End Sub
    Private Sub Pasa_Parametros_Informe()
        Dim parameters As New List(Of ReportParameter)
        parameters.Add(New ReportParameter("titulo", Me.titulo))
        parameters.Add(New ReportParameter("facultad", facultad))
        parameters.Add(New ReportParameter("nombre_facultad", Me.nombre_facultad))
        parameters.Add(New ReportParameter("semestres", Me.semestres))
        ' The parameter named fecha_corte_entero receives fechaCohorte, the same value used in the
        ' Fill query.
        parameters.Add(New ReportParameter("fecha_corte_entero", Me.fechaCohorte))
        parameters.Add(New ReportParameter("fecha_corte_decimal", Me.fecha_corte_decimal))
        parameters.Add(New ReportParameter("cohorte", Me.cohorte))
        parameters.Add(New ReportParameter("pe_coh", Me.pe_coh))
        parameters.Add(New ReportParameter("generacion", Me.generacion))
        parameters.Add(New ReportParameter("acohorte", Me.acohorte))
        parameters.Add(New ReportParameter("grado", CStr(Me.grado)))
        Me.ReportViewer1.LocalReport.SetParameters(parameters)
    End Sub
End Class
