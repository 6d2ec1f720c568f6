''' <summary>
''' For each report window named in the theory data, stores one report with two indicators, finds
''' the type by name in the program's assembly, and builds the window through its constructor. The
''' test then loads the report, waits for the cursor to return to Arrow, and checks the grid rows
''' and the parameter label of the viewer.
''' </summary>
Public Class ReportesTests
    ''' <summary>
    ''' Each window is created as the program creates it, with its constructor's values: the key of
    ''' the stored report, and otherwise each argument's own name, so that every parameter it passes
    ''' shows a value.
    ''' </summary>
    <Theory>
    <InlineData("FReportexCOH")>
    <InlineData("FReportexCOH_POS")>
    <InlineData("FReportexCOH_TASAS")>
    <InlineData("FReportexTasasAparentes")>
    <InlineData("FReportexInformeRector")>
    <InlineData("FReportexInformeRector_POS")>
    <InlineData("FReportexBecas")>
    <InlineData("FReportexBecasPosgrado")>
    <InlineData("FReportexMovilidad")>
    <InlineData("FReportexMovilidad_POS")>
    <InlineData("FReportexMatricula")>
    <InlineData("FReportePlantaDocente")>
    <InlineData("FReportexDatosProfesores")>
    <InlineData("FReportexDatosProfesoresxCarrera")>
    Public Sub La_ventana_abre_con_las_filas_y_los_parametros_que_pasa(nombre As String)
        Vacia()
        Fila("PIFI_ReportexGeneracion", 3, 2009, "L", #7/31/2015#)
        Fila("PIFI_Reporte_IndicadoresEducativos", "MIL", #7/31/2015#, 6, -1, 3, "LAE", "F", 0, "L")
        Fila("PIFI_Reporte_IndicadoresEducativos", "MIDL", #7/31/2015#, 2, -1, 3, "LCP", "M", 0, "L")
        Dim tipo = GetType(FPrincipal).Assembly.GetType("IndicadoresPIFI." & nombre)
        ' Single requires each window to have exactly one constructor.
        Dim constructor = tipo.GetConstructors().Single()
        ' GCOH1 gets the Short 2009, gdo gets the Char "L" and fechaCohorte gets a date string, so
        ' these match the stored report's year, grade and date.
        Dim valores = constructor.GetParameters().Select(Function(p) If(p.Name = "GCOH1", 2009S, If(p.Name = "gdo", "L"c,
                                                                        If(p.Name = "fechaCohorte", "31/07/2015", CObj(p.Name))))).ToArray()
        Dim ventana As Form = constructor.Invoke(valores)
        Try
            ' Carga_Reporte is called late-bound through CObj, so every listed window must have
            ' that method.
            CObj(ventana).Carga_Reporte(Cursors.WaitCursor)
            Espera(Function() ventana.Cursor Is Cursors.Arrow)
            Dim visor As ReportViewer = ventana.Controls("ReportViewer1")
            ' The label lists one parameter per line as "name: value".
            Dim parametros = visor.Controls.OfType(Of Label).Single.Text.Split({Environment.NewLine}, StringSplitOptions.None)
            Dim filas = visor.Controls.OfType(Of DataGridView).Single
            Assert.True(filas.Visible, String.Join(" ", parametros))
            Assert.Equal({"MIL LAE F 6", "MIDL LCP M 2"}, filas.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells("id_indicador").Value, r.Cells("clave_carrera").Value, r.Cells("sexo").Value, r.Cells("tipo_entero").Value)))
            Assert.Contains("titulo: titulo1", parametros)
            Assert.Contains("nombre_facultad: nombre_facultad1", parametros)
            ' No parameter may be left empty, so every constructor argument has to reach the
            ' report.
            Assert.DoesNotContain(parametros, Function(p) p.EndsWith(": "))
        Finally
            ' The window is closed even when an assertion fails, so it does not remain in
            ' OpenForms, where other tests expect a single window.
            ventana.Close()
        End Try
    End Sub
End Class
