''' <summary>
''' Drives the main window as a user would against the test database, checking a full calculation
''' that opens its cohort report and a calculation stopped because a grade has no lectivo period.
''' Calcula fills the inputs and clicks Calcular, and a timer accepts the date dialog that the click
''' opens. The tests set up and read the database through the Pruebas helpers, and the first test
''' waits with Espera until the report window has finished loading.
''' </summary>
Public Class FPrincipalTests
    ''' <summary>Sets the inputs on a shown main window and clicks Calcular, accepting the first cut date.</summary>
    Private Shared Sub Calcula(principal As FPrincipal, grado As String)
        principal.Show()
        principal.txtFacultad.Text = "FCA"
        principal.txtNombreFacultad.Text = "Contaduría y Administración"
        principal.cbxGrado.SelectedItem = grado
        principal.nudCohorte.Value = 2015
        principal.txtCiclo.Text = "2014"
        principal.txtPeriodo.Text = "B"
        ' The timer must already be running when Calcular is clicked, because its ticks are
        ' handled from the message loop while the click is still in progress. Any FSeleccionFecha
        ' open at that point has Aceptar pressed, and Using disposes the timer once the click
        ' returns.
        Using reloj As New Timer With {.Interval = 50}
            ' ToList copies OpenForms before clicking, because accepting can close a form and
            ' change the collection while it is enumerated.
            AddHandler reloj.Tick, Sub() Application.OpenForms.OfType(Of FSeleccionFecha).ToList.ForEach(Sub(f) f.btnAceptar.PerformClick())
            reloj.Start()
            principal.btnCalcular.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Calcula_la_generacion_de_la_muestra_y_abre_su_reporte()
        ' Loads the sample data from a script four folders above the output folder, so the
        ' calculation has rows to work on.
        Consultor().Ejecutar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/db/muestra.sql")), False,
                             SqlHelper.Enumeradores.TipoResultado.DataSet, Nothing)
        Using principal As New FPrincipal
            Calcula(principal, "L")
            ' The status label is the failure message, so a failed run shows the program's own
            ' reason.
            Assert.True(principal.gbxReportes.Enabled, principal.lbEstado.Text)
            ' Only the first three summary lines are checked.
            Assert.StartsWith("MIL: 6" & Environment.NewLine & "MIDL: 2" & Environment.NewLine & "MIEL: 3", principal.txtResumen.Text)
            ' The sorted distinct ids must match exactly, so a missing or extra indicator fails
            ' the test.
            Assert.Equal({"%LIC", "%LIC_CONACYT", "%LIC_INT", "%LIC_JALVIVIO", "%LIC_NAC", "%LIC_OTROS", "%LIC_PRONABES", "%LIC_TOTALES", "LIC", "LIC_CONACYT",
                          "LIC_INT", "LIC_JALVIVIO", "LIC_NAC", "LIC_OTROS", "LIC_PRONABES", "LIC_TOTALES", "MELAA", "MELAN", "METL", "MIDL", "MIEL", "MIL", "MILAN",
                          "MIRL", "MITL", "MNL", "MNLC", "PROF_AREA", "PROF_PE", "TAES", "TEMA", "TEMAE"},
                         Filas(Consulta("SELECT DISTINCT id_indicador FROM PIFI_Reporte_IndicadoresEducativos ORDER BY 1")))

            principal.btnCohorte.PerformClick()
            ' Single fails if no report window opened, or if more than one did.
            Dim reporte = Application.OpenForms.OfType(Of FReportexCOH).Single
            Espera(Function() reporte.Cursor Is Cursors.Arrow)
            ' COUNT(*) comes back as a Long, so the grid count is converted to Long as well;
            ' otherwise the boxed Integer and Long would not be equal.
            Assert.Equal(Consulta("SELECT COUNT(*) FROM PIFI_Reporte_IndicadoresEducativos").Rows(0)(0),
                         CLng(reporte.ReportViewer1.Controls.OfType(Of DataGridView).Single.Rows.Count))
            reporte.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Un_grado_sin_periodo_lectivo_se_detiene_con_el_mensaje_sin_guardar_nada()
        Vacia()
        ' Only grade L gets a lectivo period, so the calculation for D finds none.
        Fila("periodo_lectivo", "L", 8)
        Using principal As New FPrincipal
            Calcula(principal, "D")
            Assert.False(principal.gbxReportes.Enabled)
            Assert.Equal("No hay periodo lectivo para el grado D.", principal.lbEstado.Text)
            ' Both counts being "0" shows that neither the report nor any indicator was stored.
            Assert.Equal({"0", "0"}, Filas(Consulta("SELECT COUNT(*) FROM PIFI_ReportexGeneracion UNION ALL SELECT COUNT(*) FROM PIFI_Reporte_IndicadoresEducativos")))
        End Using
    End Sub
End Class
