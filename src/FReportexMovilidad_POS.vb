''' <summary>
''' Displays a local report in a ReportViewer from selection values that are stored by the
''' constructor and used only after the form is shown. Carga_Reporte calls Show, so Load fills
''' DataSet1 from GCOH, grado and fechaCohorte. Shown then hands the report eleven parameters, built
''' from all stored values except GCOH and fechaCohorte, and refreshes the viewer. The order matters
''' because the parameters are applied only once the data has been loaded.
''' </summary>
Public Class FReportexMovilidad_POS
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
    Private Sub FReportexMovilidad_POS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The Fill query filters on GCOH, grado and fechaCohorte, which the constructor must
        ' already have stored.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub
    ''' <summary>
    ''' Shares its name with a constructor parameter, which hides it inside New and makes the Me
    ''' qualifier there necessary.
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
        ' The cursor set here lasts only until the Shown handler resets it to the arrow.
        Me.Cursor = cursor1
        Me.Show()
    End Sub
    Private Sub FReportexMovilidad_POS_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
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
        ' Passing the Char grado converts it to a one-character String, the type ReportParameter
        ' values take.
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("grado", grado))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("semestres", semestres))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_entero", fecha_corte_entero))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("cohorte", cohorte))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", pe_coh))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("generacion", generacion))
        parm.Add(New Microsoft.Reporting.WinForms.ReportParameter("acohorte", acohorte))
        ' Parameter names in this list must match those defined in the report for their values to
        ' be applied.
        ReportViewer1.LocalReport.SetParameters(parm)
    End Sub
End Class
