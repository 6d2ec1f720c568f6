' Windows form that shows a local report for one cohort. The constructor stores the filter values
' and captions. Load fills the report's dataset table by GCOH, grado and fechaCohorte.
' Carga_Reporte applies the caller's cursor and opens the form, and Shown then restores the arrow
' cursor, pushes the captions into the report as parameters and refreshes it.
Imports Microsoft.Reporting.WinForms
Public Class FReportexMatricula
    Dim GCOH As Int16
    Dim titulo, nombre_facultad, facultad As String
    Dim grado As Char
    Dim ciclo As String
    Dim pe_coh, fechaCohorte As String
    Private Sub FReportexMatricula_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CDate converts the stored string using the current culture. A string that is not a date
        ' throws InvalidCastException while the form loads.
        PIFI_RegresaDatosReporteTableAdapter.Fill(Me.DataSet1.PIFI_RegresaDatosReporte, GCOH, grado, CDate(fechaCohorte))
        Me.ReportViewer1.RefreshReport()
    End Sub

    Public Sub New(ByVal GCOH1 As Int16, ByVal titulo1 As String, ByVal nombre_facultad1 As String, ByVal facultad1 As String, ByVal gdo As Char, ByVal ciclo1 As String, ByVal pe_coh1 As String, ByVal fechaCohorte As String)
        InitializeComponent()
        Me.GCOH = GCOH1
        Me.titulo = titulo1
        Me.nombre_facultad = nombre_facultad1
        Me.facultad = facultad1
        Me.grado = gdo
        Me.ciclo = ciclo1
        Me.pe_coh = pe_coh1
        ' Me is needed because the constructor's fechaCohorte parameter hides the field of the
        ' same name.
        Me.fechaCohorte = fechaCohorte
    End Sub

    ''' <summary>
    ''' The cursor is only read, even though it is passed ByRef.
    ''' </summary>
    Public Sub Carga_Reporte(ByRef cursor1 As System.Windows.Forms.Cursor)
        'Recibimos el cursor en esta funcion y lo guardamos aqui,
        'asi ya abrimos el formulario del reporte.
        Me.Cursor = cursor1
        Me.Show()
    End Sub

    Private Sub FReportexMatricula_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Ya que se abrió el formulario, regresamos el cursor a su estado original
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Pasa_Parametros_Informe()
        Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
        Me.ReportViewer1.ShowPromptAreaButton = True
        Me.ReportViewer1.RefreshReport()
    End Sub

    Private Sub Pasa_Parametros_Informe()
        Dim parametros As New List(Of ReportParameter)

        parametros.Add(New ReportParameter("titulo", Me.titulo))
        parametros.Add(New ReportParameter("facultad", Me.facultad))
        parametros.Add(New ReportParameter("nombre_facultad", Me.nombre_facultad))
        parametros.Add(New ReportParameter("ciclo", Me.ciclo))
        parametros.Add(New ReportParameter("pe_coh", Me.pe_coh))
        ' Each name must match a parameter defined in the report. Shown calls this before
        ' RefreshReport so the refresh uses these values.
        Me.ReportViewer1.LocalReport.SetParameters(parametros)
    End Sub
End Class
