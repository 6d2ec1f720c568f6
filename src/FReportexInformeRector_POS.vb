' Shows a report in a ReportViewer. It loads data the same way as FReportexCOH_TASAS, but adds two
' range parameters and its own fecha_corte_entero value. The constructor stores the caller's
' values and Carga_Reporte shows the form. Load fills PIFI_RegresaDatosReporte using GCOH, grado
' and the cohort date. Shown then passes the stored strings as report parameters, switches to
' print layout and refreshes. Because Load precedes Shown, that final refresh is the one that
' renders both the data and the parameters.
Imports Microsoft.Reporting.WinForms

Public Class FReportexInformeRector_POS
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

    Private Sub FReportexInformeRector_POS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' fechaCohorte must parse as a date or CDate throws during Load; fecha_corte_entero plays
        ' no part in the filter.
        Me.PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, CDate(fechaCohorte))
        Me.ReportViewer1.RefreshReport()
    End Sub


    ''' <summary>
    ''' All fifteen arguments are only copied into fields; the form does no work until it is shown.
    ''' </summary>
    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, _
        ByVal gdo As Char, ByVal semestres1 As String, ByVal fecha_corte_entero1 As String, ByVal fecha_corte_decimal1 As String, _
        ByVal cohorte1 As String, ByVal pe_coh1 As String, ByVal generacion1 As String, ByVal acohorte1 As String, _
        ByVal fechai_rector1 As String, ByVal fechaf_rector1 As String, ByVal fechaCohorte As String)


        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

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
        Me.fechaCohorte = fechaCohorte

    End Sub

    ''' <summary>
    ''' The cursor passed in remains on the form until the Shown handler sets it back to the arrow.
    ''' </summary>
    Sub Carga_Reporte(ByRef cursor1 As Cursor)
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexInformeRector_POS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = System.Windows.Forms.Cursors.Arrow
        ' Parameter errors are caught inside Pasa_Parametros_Informe, so the display mode and
        ' refresh below still run after a failure.
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True

        Me.ReportViewer1.RefreshReport()
    End Sub
    Private Sub Pasa_Parametros_Informe()
        Dim params As New List(Of ReportParameter)
        ' Any exception while building or setting the parameters is shown with its full text and
        ' then swallowed, so the caller goes on to the refresh.
        Try

            params.Add(New ReportParameter("titulo", titulo))
            params.Add(New ReportParameter("facultad", facultad))
            params.Add(New ReportParameter("nombre_facultad", nombre_facultad))
            params.Add(New ReportParameter("grado", CStr(grado)))
            params.Add(New ReportParameter("semestres", semestres))
            ' Unlike FReportexCOH_TASAS, fecha_corte_entero comes from its own constructor
            ' argument rather than from fechaCohorte.
            params.Add(New ReportParameter("fecha_corte_entero", fecha_corte_entero))
            params.Add(New ReportParameter("fecha_corte_decimal", fecha_corte_decimal))
            params.Add(New ReportParameter("cohorte", cohorte))
            params.Add(New ReportParameter("pe_coh", pe_coh))
            params.Add(New ReportParameter("generacion", generacion))
            params.Add(New ReportParameter("acohorte", acohorte))
            ' fechai_rector and fechaf_rector are passed through as given; nothing here checks
            ' that they are dates or that the first comes before the second.
            params.Add(New ReportParameter("fechai_rector", fechai_rector))
            params.Add(New ReportParameter("fechaf_rector", fechaf_rector))
            ReportViewer1.LocalReport.SetParameters(params)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
