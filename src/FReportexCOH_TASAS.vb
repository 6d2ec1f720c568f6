' Shows a report in a ReportViewer. The constructor copies the caller's values into fields,
' Carga_Reporte shows the form, Load fills PIFI_RegresaDatosReporte using GCOH, grado and the
' cohort date, and Shown sends the stored strings to the local report as parameters. Load runs
' before Shown, so the data is loaded first and the parameters are set afterwards. The refresh at
' the end of Shown is therefore the one that renders with both.
Imports Microsoft.Reporting.WinForms

Public Class FReportexCOH_TASAS
    Dim GCOH As Int16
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

    Private Sub FReportexCOH_TASAS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CDate throws if fechaCohorte is not a date string the current culture can parse, so the
        ' constructor must receive a valid date.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, CDate(fechaCohorte))
        Me.ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Only stores the arguments; nothing is queried until the form is shown.
    ''' </summary>
    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, _
           ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_decimal1 As String, ByVal cohorte1 As String, _
           ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, ByVal fechaCohorte As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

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

    ''' <summary>
    ''' Whatever cursor is passed in stays on the form until the Shown handler replaces it with the
    ''' arrow cursor.
    ''' </summary>
    Sub Carga_Reporte(ByRef cursor1 As Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexCOH_TASAS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = System.Windows.Forms.Cursors.Arrow
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True

        Me.ReportViewer1.RefreshReport()
    End Sub
    Private Sub Pasa_Parametros_Informe()
        Dim params As New List(Of ReportParameter)
        params.Add(New ReportParameter("titulo", titulo))
        params.Add(New ReportParameter("facultad", facultad))
        params.Add(New ReportParameter("nombre_facultad", nombre_facultad))
        ' The report receives grado as a one-character string.
        params.Add(New ReportParameter("grado", CStr(grado)))
        params.Add(New ReportParameter("semestres", semestres))
        ' The report's fecha_corte_entero parameter is filled from fechaCohorte, the same string
        ' used as the date filter in Load, not from a separate value.
        params.Add(New ReportParameter("fecha_corte_entero", fechaCohorte))
        params.Add(New ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
        params.Add(New ReportParameter("cohorte", cohorte))
        params.Add(New ReportParameter("pe_coh", pe_coh))
        params.Add(New ReportParameter("generacion", generacion))
        params.Add(New ReportParameter("acohorte", acohorte))
        ' SetParameters throws if any name here is not a parameter defined in the report, and
        ' nothing in this method catches it.
        ReportViewer1.LocalReport.SetParameters(params)

    End Sub

End Class
