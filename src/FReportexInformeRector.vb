''' <summary>
''' Shows a report viewer for one cohort, with its data query and report text supplied by the caller
''' at construction. The constructor only stores the values. Carga_Reporte shows the form with the
''' caller's cursor. The Load handler fills the dataset with three of the stored values. The Shown
''' handler then turns the stored strings into report parameters and re-renders in print layout, so
''' the data is loaded before the parameters are applied.
''' </summary>
Public Class FReportexInformeRector

    ''' <summary>
    ''' Only GCOH, grado and fechaCohorte reach the data query; every other field is used only as
    ''' report parameter text.
    ''' </summary>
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
    Dim fechai_rector As String
    Dim fechaf_rector As String
    Dim fechaCohorte As String

    Private Sub FReportexInformeRector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load fires before the form is first displayed, so this fill with the constructor's
        ' filter values finishes before the Shown handler sets the parameters.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so that the designer-created adapter, dataset and viewer
    ''' exist before Load uses them; the arguments are copied as given, without validation.
    ''' </summary>
    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_entero1 As String, ByVal fecha_corte_decimal1 As String, ByVal cohorte1 As String, ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, ByVal fechai_rector1 As String, ByVal fechaf_rector1 As String, ByVal fechaCohorte As String)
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
        fechai_rector = fechai_rector1
        fechaf_rector = fechaf_rector1
        ' Me. is required because the parameter has the same name as the field; without it the
        ' parameter would be assigned to itself.
        Me.fechaCohorte = fechaCohorte
    End Sub

    ''' <summary>
    ''' The cursor passed in stays on the form while Load fills the data; it is only read here, even
    ''' though it is passed ByRef.
    ''' </summary>
    Public Sub Carga_Reporte(ByRef cursor1 As System.Windows.Forms.Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexInformeRector_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires after the first display, so the caller's cursor covers the whole data load
        ' before it is reset here.
        Me.Cursor = Cursors.Arrow
        ' Parameters are set before RefreshReport so the re-rendered report picks them up.
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True
        Me.ReportViewer1.RefreshReport()
    End Sub

    Private Sub Pasa_Parametros_Informe()
        ' Each string key must match a parameter name declared in the report definition; all
        ' values are passed as text.
        Dim lista_de_Parametros As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("titulo", titulo))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("facultad", facultad))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("nombre_facultad", nombre_facultad))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("semestres", semestres))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_entero", fecha_corte_entero))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("cohorte", cohorte))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("pe_coh", pe_coh))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("generacion", generacion))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("acohorte", acohorte))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("fechai_rector", fechai_rector))
        lista_de_Parametros.Add(New Microsoft.Reporting.WinForms.ReportParameter("fechaf_rector", fechaf_rector))

        Me.ReportViewer1.LocalReport.SetParameters(lista_de_Parametros)
    End Sub

End Class
