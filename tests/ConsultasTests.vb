''' <summary>
''' Runs the queries of ConsultasSQL against rows set up in each test, and checks both what they
''' return and the indicator rows they store for report id 7. Results of Filas, Consulta and
''' Indicadores are compared as space-separated row strings. The tests follow the order that
''' Calcular needs, with the stored generation list before the cohort rates. Counts are stored with
''' -1 as the decimal and proportions with -1 as the integer.
''' </summary>
Public Class ConsultasTests
    <Fact>
    Public Sub Regresa_PeriodoLectivo_da_el_del_grado_o_Nothing()
        Vacia()
        Fila("periodo_lectivo", "L", 9)
        ' Only grado L has a periodo lectivo row, so D must give Nothing, the case in which
        ' Calcular stops.
        Assert.Equal(9, CInt(Regresa_PeriodoLectivo_PE_LEC_BD("L"c).Rows(0)("pe_lec")))
        Assert.Null(Regresa_PeriodoLectivo_PE_LEC_BD("D"c))
    End Sub

    <Fact>
    Public Sub RegresaDatosIniciales_da_la_generacion_y_la_lista_reemplaza_PIFI_Testable()
        Vacia()
        Fila("alumnos_carreras", 1, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 2, "LAE", "L", "M", 2009)
        Fila("alumnos_carreras", 3, "LAE", "L", "M", 2010)
        Fila("alumnos_carreras", 4, "MAE", "M", "F", 2009)
        Fila("egresados", 2, "2014", "B", #6/20/2015#)
        Fila("titulados", 2)
        Dim datos = ConsultasSQL.RegresaDatosIniciales(2009, "L"c)
        ' Only the two L students of generation 2009 come back: student 3 is of 2010 and student 4
        ' of grado M. Student 2, with an egresado and a titulado row, is the only titulado, and
        ' KAR_TALL_10 has one row.
        Assert.Equal({"1 LAE L F", "2 LAE L M"}, Filas(datos.Tables(TABLAS_LIC_COHORTE.ALUM_CARR)))
        Assert.Equal({"2"}, Filas(datos.Tables(TABLAS_LIC_COHORTE.ALUM_TIT)))
        Assert.Single(datos.Tables(TABLAS_LIC_COHORTE.KAR_TALL_10).Rows)
        ' The ID table holds the same id that PIFI_ReportexGeneracion has for generation 2009.
        Assert.Equal(Filas(Consulta("SELECT id_pifi_reportexgeneracion FROM PIFI_ReportexGeneracion WHERE GCOH = 2009")), Filas(datos.Tables(TABLAS_LIC_COHORTE.ID)))

        ' Row 99, set up beforehand, is gone after the insert, so the list replaces the table. The
        ' booleans are stored as 1 and 0 in the order baja, titulado, egresado.
        Fila("PIFI_Testable", 99, "A", 1, 0, 0, "L")
        Assert.True(Inserta_lista_en_PIFI_TestTable(New List(Of Alumno) From {New Alumno("1", "A"c, True, False, False, "L"c), New Alumno("2", "A"c, False, True, True, "L"c)}))
        Assert.Equal({"1 A 1 0 0 L", "2 A 0 1 1 L"}, Filas(Consulta("SELECT * FROM PIFI_Testable ORDER BY clave_unica")))
    End Sub

    <Fact>
    Public Sub CalcularMIL_MNLCD_guarda_las_tasas_o_da_Nothing_sin_cohorte()
        Vacia()
        Fila("PIFI_ReportexGeneracion", 7, 2009, "L", Nothing)
        Fila("alumnos_carreras", 1, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 2, "LAE", "L", "M", 2009)
        Fila("alumnos_carreras", 3, "LCP", "L", "M", 2008)
        Fila("alumnos_carreras", 4, "LCP", "L", "M", 2010)
        Fila("ciclos_periodos", "2008", "A", #8/11/2008#, #12/12/2008#)
        Fila("ciclos_periodos", "2009", "A", #8/10/2009#, #12/11/2009#)
        Fila("kardex", 1, "2009", "A")
        Fila("kardex", 2, "2009", "A")
        Fila("kardex", 3, "2008", "A")
        Fila("kardex", 4, "2009", "A")
        Fila("egresados", 2, "2014", "B", #6/20/2015#)
        Fila("egresados", 3, "2008", "B", #6/19/2009#)
        Inserta_lista_en_PIFI_TestTable(New List(Of Alumno) From {New Alumno("1", "A"c, True, False, False, "L"c), New Alumno("2", "A"c, False, True, True, "L"c)})
        ' Inputs: generation 2009, cut 31/07/2015, report 7, cohort 6 and acohorte 2015, with the
        ' entry year 01/08/2009 to 31/07/2010 and the year before it.
        Dim resultado = CalcularMIL_MNLCD(2009, "L"c, #7/31/2015#, 7, 6, 2015, #8/1/2009#, #7/31/2010#, #8/1/2008#, #7/31/2009#)
        Assert.Equal({"2", "2 1"}, {Filas(resultado.Tables(0))(0), Filas(resultado.Tables(1))(0)})
        ' The call also writes the cut date onto the generation's report row.
        Assert.Equal({"31/07/2015"}, Consulta("SELECT fecha_cohorte FROM PIFI_ReportexGeneracion").AsEnumerable.Select(Function(r) CDate(r(0)).ToString("dd/MM/yyyy")))

        Dim tasas = ObtenerIndicadoresTasas(7)
        ' Each TASAS table is filtered to rows of its own indicator. MIRL has none, so nothing
        ' follows its colon.
        Assert.Equal("MIL: LAE F 1, LAE M 1 | MIDL: LAE F 1 | MIEL: LAE M 1 | MIRL:  | MNLC: LAE F 1, LAE M 1 | MNL: LAE F 1, LAE M 1, LCP M 1 | " &
                     "MILAN: LCP M 1 | MITL: LAE M 1 | METL: LAE M 1 | MELAN: LCP M 1",
                     String.Join(" | ", [Enum].GetValues(GetType(TASAS)).Cast(Of TASAS).Select(Function(t) t.ToString & ": " &
                         String.Join(", ", tasas.Tables(t).AsEnumerable.Where(Function(r) r("id_indicador") = t.ToString).Select(Function(r) r("clave_carrera") & " " & r("sexo") & " " & r("tipo_entero")).OrderBy(Function(s) s)))))

        ' With an empty stored list the same call gives Nothing, the case in which Calcular stops
        ' for lack of students.
        Inserta_lista_en_PIFI_TestTable(New List(Of Alumno))
        Assert.Null(CalcularMIL_MNLCD(2009, "L"c, #7/31/2015#, 7, 6, 2015, #8/1/2009#, #7/31/2010#, #8/1/2008#, #7/31/2009#))
    End Sub

    <Fact>
    Public Sub PIFI_Calcular_TASAS_APARENTES_guarda_egresados_de_cada_año_sobre_el_nuevo_ingreso()
        Vacia()
        ' With no rows at all the call gives Nothing.
        Assert.Null(PIFI_Calcular_TASAS_APARENTES_BD(2015, "L"c, #8/1/2009#, #7/31/2010#, #8/1/2014#, #7/31/2015#, 7, #8/1/2013#, #7/31/2014#, #8/1/2015#, #7/31/2016#))
        Fila("alumnos_carreras", 1, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 2, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 3, "LAE", "L", "F", 2005)
        Fila("ciclos_periodos", "2009", "A", #8/10/2009#, #12/11/2009#)
        Fila("kardex", 1, "2009", "A")
        Fila("kardex", 2, "2009", "A")
        Fila("egresados", 1, "2014", "B", #6/20/2015#)
        Fila("egresados", 2, "2013", "B", #6/20/2014#)
        Fila("egresados", 3, "2014", "B", #6/20/2015#)
        ' Students 1 and 2 entered LAE in 2009 and left in the year before the cut and the year
        ' ending at it. Student 3 entered in 2005 and left in the year ending at the cut.
        Dim resultado = PIFI_Calcular_TASAS_APARENTES_BD(2015, "L"c, #8/1/2009#, #7/31/2010#, #8/1/2014#, #7/31/2015#, 7, #8/1/2013#, #7/31/2014#, #8/1/2015#, #7/31/2016#)
        Assert.Equal({"2", "2"}, {Filas(resultado.Tables(0))(0), Filas(resultado.Tables(1))(0)})
        ' Only proportions are stored here, each with -1 in the integer value.
        Assert.Equal({"TAES LAE F -1 1.000", "TEMA LAE F -1 0.500", "TEMAE LAE F -1 0.000"}, Indicadores(7))
    End Sub

    <Fact>
    Public Sub Informe_Rector_guarda_MELAA_y_MEPAA_de_los_egresos_del_año()
        Vacia()
        Assert.Null(PIFI_Calcular_Informe_Rector_BD("L", #8/1/2014#, #7/31/2015#, 7, "MELAA"))
        Fila("alumnos_carreras", 1, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 2, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 3, "LCP", "L", "M", 2009)
        Fila("alumnos_carreras", 4, "MAE", "M", "F", 2012)
        Fila("ciclos_periodos", "2013", "B", #1/20/2014#, #6/13/2014#)
        Fila("ciclos_periodos", "2014", "B", #1/19/2015#, #6/12/2015#)
        Fila("egresados", 1, "2014", "B", #6/20/2015#)
        Fila("egresados", 2, "2014", "B", #6/20/2015#)
        Fila("egresados", 3, "2013", "B", #6/20/2014#)
        Fila("egresados", 4, "2014", "B", #6/20/2015#)
        ' An earlier MELAA row for LCP M under report 7 does not appear in the final result, so it
        ' does not survive the new insert.
        Fila("PIFI_Reporte_IndicadoresEducativos", "MELAA", Nothing, 9, -1, 7, "LCP", "M", 0, "L")

        Dim rector = PIFI_Calcular_Informe_Rector_BD("L", #8/1/2014#, #7/31/2015#, 7, "MELAA")
        Dim alumnos = rector.Tables(TABLAS_RECTOR.ALUM_CARR)
        Dim lista = Inicia_Insercion_Lista_MELAA(rector.Tables(TABLAS_RECTOR.CICL_PER), alumnos, rector.Tables(TABLAS_RECTOR.ALUM_EGRESADOS), "L"c)
        ' Student 5, of grado M and absent from the alumnos table, is added to the list; the
        ' expected rows show it adds no MELAA count.
        lista.Add(New Alumno("5", "A"c, True, False, True, "M"c))
        Assert.True(Insertar_indicadores_lista_MELAA(lista, alumnos, "L"c, 7))

        rector = PIFI_Calcular_Informe_Rector_BD("M", #8/1/2014#, #7/31/2015#, 7, "MEPAA")
        alumnos = rector.Tables(TABLAS_RECTOR.ALUM_CARR)
        lista = Inicia_Insercion_Lista_MEPAA(alumnos, rector.Tables(TABLAS_RECTOR.ALUM_EGRESADOS), "01/08/2014", "31/07/2015")
        ' Likewise, a grado D student absent from the alumnos table adds no MEPAA count.
        lista.Add(New Alumno("5", "A"c, True, False, True, "D"c))
        Assert.True(Insertar_indicadores_lista_MEPAA(lista, alumnos, "M"c, 7))
        ' MELAA counts the two LAE F egresados of 20/06/2015, while student 3 left on 20/06/2014,
        ' before the window. MEPAA counts student 4 of MAE.
        Assert.Equal({"MELAA LAE F 2 -1.000", "MEPAA MAE F 1 -1.000"}, Indicadores(7))
    End Sub

    <Fact>
    Public Sub Becas_del_año_guardan_cuenta_y_proporcion_de_la_matricula()
        Vacia()
        For clave = 1 To 4
            Fila("alumnos_carreras", clave, "LAE", "L", "F", 2009)
        Next
        Fila("alumnos_carreras", 5, "MAE", "M", "M", 2012)
        Fila("becas", 1, "CONACYT", #9/1/2014#)
        Fila("becas", 2, "PRONABES", #9/1/2014#)
        Fila("becas", 3, "CONACYT", #3/31/2014#)
        Fila("becas", 5, "CONACYT", #9/1/2014#)
        ' Becas dated 01/09/2014 count for 31/03/2015 and the one of 31/03/2014 does not.
        ' LIC_TOTALES adds both kinds for LAE F, and student 5's CONACYT goes to the posgrado
        ' table.
        Dim becasOtorgadas = PIFI_Regresa_BecasOtorgadas_BD(#3/31/2015#)
        Assert.Equal({"LAE F 2"}, Filas(becasOtorgadas.Tables(BECAS.LIC_TOTALES)))
        Assert.Equal({"MAE M 1"}, Filas(becasOtorgadas.Tables(BECAS.POS_CONACYT)))
        Assert.True(Calcular_BecaxIndicador("LIC_CONACYT", becasOtorgadas.Tables(BECAS.LIC_CONACYT), becasOtorgadas.Tables(BECAS.LIC_MATRICULA), "L", 7))
        ' The beca is stored twice: as the count 1 with -1 as decimal, and as the share 1/4 =
        ' 0.250 of the four-student matrícula, under a % prefix with -1 as integer.
        Assert.Equal({"%LIC_CONACYT LAE F -1 0.250", "LIC_CONACYT LAE F 1 -1.000"}, Indicadores(7))
    End Sub

    <Fact>
    Public Sub Movilidad_nacional_e_internacional_del_año_sobre_la_matricula()
        Vacia()
        Fila("alumnos_carreras", 1, "LAE", "L", "F", 2009)
        Fila("alumnos_carreras", 2, "LAE", "L", "F", 2009)
        Fila("movilidad", 1, "N", #9/15/2014#)
        Fila("movilidad", 2, "I", #2/10/2015#)
        Fila("movilidad", 1, "I", #2/10/2014#)
        ' For the year ending 31/07/2015 students 1 and 2 count once each; the internacional row
        ' of 10/02/2014 falls in the year before.
        Dim movilidadAcademica As DataSet = PIFI_Regresa_MovilidadAcademica_BD(#7/31/2015#)
        Assert.Equal({"LAE F 2"}, Filas(movilidadAcademica.Tables(MOVILIDAD.LIC)))
        Dim matricula = movilidadAcademica.Tables(MOVILIDAD.MAT_LIC)
        Assert.True(Calcular_BecaxIndicadorxNacional_o_Internacional("LIC_NAC", movilidadAcademica.Tables(MOVILIDAD.LIC_NAC), matricula, "L", True, 7))
        Assert.True(Calcular_BecaxIndicadorxNacional_o_Internacional("LIC_INT", movilidadAcademica.Tables(MOVILIDAD.LIC_INT), matricula, "L", False, 7))
        ' Nacional and internacional are each 1 of 2 students, stored both as the count 1 and as
        ' 0.500.
        Assert.Equal({"%LIC_INT LAE F -1 0.500", "%LIC_NAC LAE F -1 0.500", "LIC_INT LAE F 1 -1.000", "LIC_NAC LAE F 1 -1.000"}, Indicadores(7))
    End Sub

    <Fact>
    Public Sub DatosProfesores_cuenta_por_carrera_y_por_area_del_ciclo_periodo()
        Vacia()
        Fila("profesores", "LAE", "ECONOMICA", "F", "2014", "B")
        Fila("profesores", "LCP", "ECONOMICA", "F", "2014", "B")
        Fila("profesores", "LAE", "ECONOMICA", "M", "2013", "B")
        ' Only ciclo 2014 periodo B counts. PROF_AREA puts the area name where the carrera goes
        ' and adds up the two ECONOMICA teachers.
        Assert.Equal({"PROF_AREA ECONOMICA F 2", "PROF_PE LAE F 1", "PROF_PE LCP F 1"},
                     Filas(DatosProfesoresxProgramaxArea("2014", "B", #7/31/2015#).Tables(0)).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub Fill_del_adaptador_da_las_filas_del_ultimo_reporte_de_la_generacion()
        Vacia()
        For Each reporte In {New Object() {1, #7/31/2015#}, New Object() {2, #7/31/2015#}, New Object() {3, #7/31/2014#}}
            Fila("PIFI_ReportexGeneracion", reporte(0), 2009, "L", reporte(1))
            Fila("PIFI_Reporte_IndicadoresEducativos", "MIL", reporte(1), reporte(0), -1, reporte(0), "LAE", "F", 0, "L")
        Next
        Dim datos As New DataSet1
        Dim adaptador As New PIFI_RegresaDatosReporteTableAdapter With {.ClearBeforeFill = True}
        ' Fill runs twice with ClearBeforeFill, so the table holds a single load rather than two.
        adaptador.Fill(datos.PIFI_RegresaDatosReporte, 2009, "L", #7/31/2015#)
        adaptador.Fill(datos.PIFI_RegresaDatosReporte, 2009, "L", #7/31/2015#)
        ' Reports 1 and 2 share the cut 31/07/2015 and report 3 has another. Only the row of
        ' report 2, the latest with that cut, comes back.
        Assert.Equal({"MIL LAE F 2"}, datos.PIFI_RegresaDatosReporte.AsEnumerable.Select(Function(r) r("id_indicador") & " " & r("clave_carrera") & " " & r("sexo") & " " & r("tipo_entero")))
    End Sub
End Class
