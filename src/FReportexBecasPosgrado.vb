' Shows the data for one cohort in a ReportViewer. The constructor stores every value, and the
' Load handler queries the table adapter with GCOH, grado and fechaCohorte. When the form is
' Shown, the text values are sent to the local report as parameters and the viewer is refreshed in
' print layout. The expected order is New, then Carga_Reporte, which shows the form. Load and then
' Shown follow on their own, so the filled data and the parameters meet in the last refresh.
Imports Microsoft.Reporting.WinForms

Public Class FReportexBecasPosgrado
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
    Dim fechaCohorte As String
    ''' <summary>
    ''' Fills the table the report binds to with the three filter values and renders once, before
    ''' any parameters exist.
    ''' </summary>
    Private Sub FReportexBecasPosgrado_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, Me.GCOH, grado, fechaCohorte)
        Me.ReportViewer1.RefreshReport()
    End Sub
    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_entero1 As String, ByVal fecha_corte_decimal1 As String, ByVal cohorte1 As String, ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, ByVal fechaCohorte As String)

        ' Llamada necesaria al diseñador.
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
        ' Me is needed because the constructor argument shadows the field; dropping it would leave
        ' the field Nothing for the Load query.
        Me.fechaCohorte = fechaCohorte

    End Sub
    ''' <summary>
    ''' The caller's cursor stays in place until Shown resets it.
    ''' </summary>
    Sub Carga_Reporte(ByRef cursor1 As System.Windows.Forms.Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexBecasPosgrado_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Me.Cursor = Cursors.Arrow
        ' This must come before RefreshReport so the render uses these values; GCOH and
        ' fechaCohorte are not sent, as they only filter the query.
        Pasa_Parametros_Informe()
        ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        ReportViewer1.ShowPromptAreaButton = True
        ReportViewer1.RefreshReport()
    End Sub

    Private Sub Pasa_Parametros_Informe()

        Dim parametros As New List(Of ReportParameter)
        parametros.Add(New ReportParameter("titulo", titulo))
        parametros.Add(New ReportParameter("facultad", facultad))
        parametros.Add(New ReportParameter("nombre_facultad", nombre_facultad))
        ' The Char converts implicitly to a one-character string here.
        parametros.Add(New ReportParameter("grado", grado))
        parametros.Add(New ReportParameter("semestres", semestres))
        parametros.Add(New ReportParameter("fecha_corte_entero", fecha_corte_entero))
        parametros.Add(New ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        parametros.Add(New ReportParameter("cohorte", cohorte))
        parametros.Add(New ReportParameter("pe_coh", pe_coh))
        parametros.Add(New ReportParameter("generacion", generacion))
        parametros.Add(New ReportParameter("acohorte", acohorte))
        Me.ReportViewer1.LocalReport.SetParameters(parametros)
    End Sub

End Class
