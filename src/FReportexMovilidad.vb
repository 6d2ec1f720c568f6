''' <summary>
''' Displays a local report in a ReportViewer from values the constructor only stores. Carga_Reporte
''' shows the form, which raises Load: GCOH, grado and fechaCohorte choose the rows filled into
''' DataSet1. Shown follows and pushes every stored value except GCOH and fechaCohorte to the report
''' as parameters, then refreshes. Load runs before Shown on the first display, so the dataset is
''' filled before the parameters are applied.
''' </summary>
Public Class FReportexMovilidad
    Dim GCOH As Int16
    Dim titulo As String
    Dim nombre_facultad As String
    Dim facultad As String
    Dim grado As Char
    Dim semestres As String
    Dim fecha_corte_entero As String
    Dim fecha_corte_decimal As String
    Dim cohorte As String
    Dim pe_coh As String
    Dim generacion As String
    Dim acohorte As String
    Private Sub FReportexMovilidad_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' GCOH, grado and fechaCohorte are this query's arguments, so they are in use before any
        ' report parameter has been set.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub
    ''' <summary>
    ''' The constructor parameter named fechaCohorte hides this field, which is why the assignment
    ''' there goes through Me.
    ''' </summary>
    Private fechaCohorte As String
    Public Sub New(ByVal GCOH1 As Int16, _
                   ByVal titulo1 As String, _
                   ByVal nombre_facultad1 As String, _
                   ByVal facultad1 As String, _
                   ByVal gdo As Char, _
                   ByVal semestres1 As String, _
                   ByVal fecha_corte_entero1 As String, _
                   ByVal fecha_corte_decimal1 As String, _
                   ByVal cohorte1 As String, _
                   ByVal pe_coh1 As String, _
                   ByVal generacion1 As String, _
                   ByVal acohorte1 As String, _
                   ByVal fechaCohorte As String)
        InitializeComponent()

        GCOH = GCOH1
        titulo = titulo1
        nombre_facultad = nombre_facultad1
        facultad = facultad1
        grado = gdo
        semestres = semestres1
        fecha_corte_entero = fecha_corte_entero1
        fecha_corte_decimal = fecha_corte_decimal1
        cohorte = cohorte1
        pe_coh = pe_coh1
        generacion = generacion1
        acohorte = acohorte1
        Me.fechaCohorte = fechaCohorte
    End Sub
    Public Sub Carga_Reporte(ByRef cursor1 As Cursor)
        ' Whatever cursor the caller passes is replaced with the arrow as soon as the Shown
        ' handler runs.
        Me.Cursor = cursor1
        Me.Show()
    End Sub
    Private Sub FReportexMovilidad_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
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
        ' grado is a Char; Visual Basic widens it to a one-character String for the
        ' ReportParameter value.
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("grado", grado))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("semestres", semestres))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_entero", fecha_corte_entero))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("cohorte", cohorte))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", pe_coh))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("generacion", generacion))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("acohorte", acohorte))
        ' Each name in this list has to match a parameter defined in the report for its value to
        ' reach the report.
        ReportViewer1.LocalReport.SetParameters(parm)
    End Sub
End Class
