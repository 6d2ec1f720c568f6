''' <summary>
''' Shows a report in a ReportViewer for the values given to the constructor. New only stores them
''' in fields. Carga_Reporte applies the caller's cursor and calls Show, which raises Load and then
''' Shown. Load fills the PIFI_RegresaDatosReporte table from GCOH, grado and fechaCohorte. Shown
''' then sends titulo, facultad and nombre_facultad as report parameters and refreshes the viewer in
''' print layout.
''' </summary>
Public Class FReportePlantaDocente

    Dim GCOH As Short
    Dim titulo As String
    Dim nombre_facultad As String
    Dim facultad As String
    Dim grado As String
    Dim fechaCohorte As String

    Private Sub FReportePlantaDocente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after New, so the fields set there are already in place as query arguments;
        ' grado holds the single character passed as gdo, converted to a string.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub

    Public Sub New(ByVal GCOH1 As Short, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal fechaCohorte As String)

        ' Llamada necesaria para el Diseñador Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent.
        GCOH = GCOH1
        titulo = titulo1
        nombre_facultad = nombre_facultad1
        facultad = facultad1
        grado = gdo
        Me.fechaCohorte = fechaCohorte

    End Sub

    Public Sub Carga_Reporte(ByRef cursor1 As Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportePlantaDocente_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Arrow
        'PAsamos parametros
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True
        Me.ReportViewer1.RefreshReport()

    End Sub

    Private Sub Pasa_Parametros_Informe()
        'Declaro las variables para pasar las lineas de acción en el informe
        Dim reporteParams As New List(Of Microsoft.Reporting.WinForms.ReportParameter)

        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("titulo", titulo))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("facultad", facultad))
        reporteParams.Add(New Microsoft.Reporting.WinForms.ReportParameter("nombre_facultad", nombre_facultad))

        Me.ReportViewer1.LocalReport.SetParameters(reporteParams)
    End Sub

End Class
