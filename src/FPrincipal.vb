''' <summary>
''' The main window: from the faculty, the grado and the año de cohorte it works out the cohort,
''' calculates the indicators of the generation and opens the report windows with them.
''' </summary>
Public Class FPrincipal
    ''' <summary>
    ''' Calcular fills these fields and the report handlers below read them. gbxReportes is enabled
    ''' only after Calcular returns True.
    ''' </summary>
    Dim GCOH As Int16
    Dim titulo As String
    Dim grado As Char
    Dim semestres As String
    ''' <summary>
    ''' The cohort length worked out from the semesters. For example, 9 semesters of grado L give
    ''' 6.5, 8 give 6.0, and 4 of grado M give 3.0, as the tests show.
    ''' </summary>
    Dim cohorte As Double
    Dim pe_coh As Int16
    ''' <summary>
    ''' The cohort year as text, which for a half cohort is one year before the chosen año: año 2015
    ''' with cohort 6.5 gives "2014", and with 6.0 gives "2015".
    ''' </summary>
    Dim acohorte As String
    Dim fechaCohorte As String
    ''' <summary>
    ''' Filled by Calcula_Año_Fecha_Cohorte. Its fechaCohorteBecas dates the becas query, and its
    ''' fechaCohorteEntero and fechaCohorteDecimal go to the report windows.
    ''' </summary>
    Dim informacion As InformacionCOH
    ''' <summary>
    ''' fechaf_cohorte ends the generation's first year on the day and month of the cut.
    ''' fechaf_año_actual is the cut itself, and fechaf_año_anterior is the same day one year
    ''' before. Each ends a one-year window that starts at Inicio of it.
    ''' </summary>
    Dim fechaf_cohorte, fechaf_año_anterior, fechaf_año_actual As Date

    Private Sub FPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string must be on ConsultasSQL before any query runs. ConnectionStrings
        ' gives Nothing for a name it lacks, so a config without "IndicadoresPIFI" fails here with
        ' a NullReferenceException.
        ConsultasSQL.Conexion = ConfigurationManager.ConnectionStrings("IndicadoresPIFI").ConnectionString
        ' Selecting index 0 gives grado a value before the first Calcular.
        cbxGrado.SelectedIndex = 0
    End Sub

    Private Sub btnCalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcular.Click
        Me.Cursor = Cursors.WaitCursor
        ' The report group is disabled before the run and enabled again only when Calcular returns
        ' True; every Detener path returns False.
        gbxReportes.Enabled = False
        txtResumen.Clear()
        gbxReportes.Enabled = Calcular()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the reason in lbEstado and returns False, so each early exit of Calcular is written as
    ''' Return Detener(...) and leaves the report group disabled.
    ''' </summary>
    Private Function Detener(ByVal mensaje As String) As Boolean
        lbEstado.Text = mensaje
        Return False
    End Function

    ''' <summary>The year that ends on fin: from the day after fin one year before.</summary>
    Private Shared Function Inicio(ByVal fin As Date) As Date
        ' Example: fin 31/07/2015 goes back to 31/07/2014 and forward one day, giving 01/08/2014,
        ' so the window is 01/08/2014 to 31/07/2015.
        Return fin.AddYears(-1).AddDays(1)
    End Function

    ''' <summary>
    ''' Writes dates as dd/MM/yyyy, the same form that FechasCohorte and InformacionCOH keep, for
    ''' the report windows and the MEPAA list.
    ''' </summary>
    Private Shared Function Texto(ByVal fecha As Date) As String
        Return fecha.ToString("dd/MM/yyyy")
    End Function

    ''' <summary>
    ''' Runs the calculation in a fixed order: cohort and cut, the generation list, the cohort rates
    ''' that read that list, tasas aparentes, informe del rector, becas, movilidad and profesores,
    ''' all stored under the generation's report id. It returns False at the first step that gives
    ''' no data or fails, so the later indicators are not stored.
    ''' </summary>
    Private Function Calcular() As Boolean
        ' Only the first character of the combo text is kept in the Char field.
        grado = cbxGrado.Text
        pe_coh = nudCohorte.Value

        'Cohorte, fecha de corte y generación
        Dim DT_PE_LEC As DataTable = Regresa_PeriodoLectivo_PE_LEC_BD(grado)
        ' Regresa_PeriodoLectivo_PE_LEC_BD gives Nothing when the grado has no periodo lectivo
        ' row; otherwise only its first row is read.
        If DT_PE_LEC Is Nothing Then Return Detener("No hay periodo lectivo para el grado " & grado & ".")
        semestres = DT_PE_LEC.Rows(0).Item("pe_lec")
        cohorte = Calcula_Cohorte_COH(semestres, grado)
        Dim fechas As New FechasCohorte
        informacion = New InformacionCOH
        ' Fills fechas, acohorte and informacion together, and returns False when a year falls
        ' outside Date, as año 10000 does in the tests. For cohort 6.5 and año 2015 it offers
        ' 31/12/2014, 31/12/2013 and 31/12/2012; for 6.0 it offers 31/07/2015, 31/07/2014 and
        ' 31/07/2013.
        If Not Calcula_Año_Fecha_Cohorte(cohorte, pe_coh, fechas, acohorte, informacion) Then Return Detener("El año de cohorte " & pe_coh & " no da fechas de corte.")
        ' The user picks one of the offered cuts. Any result other than OK, including an empty
        ' list of cuts, stops the run; fecha and Titulo are read before Using disposes the dialog.
        Using seleccion As New FSeleccionFecha(fechas)
            If seleccion.ShowDialog(Me) <> DialogResult.OK Then Return Detener("No se eligió la fecha de corte.")
            fechaCohorte = seleccion.fecha
            titulo = seleccion.Titulo
        End Using
        ' From the tests: acohorte "2015" with cohort 6.0 gives generation 2009, and "2014" with
        ' 6.5 gives 2008.
        GCOH = Calcula_Generacion_IngresoxCohorte_GCOH(acohorte, cohorte)

        'Alumnos de la generación: bajas, egresados y titulados
        Dim DS_INICIALES As DataSet = ConsultasSQL.RegresaDatosIniciales(GCOH, grado)
        ' The generation's report id from PIFI_ReportexGeneracion; every indicator below is stored
        ' under it.
        Dim id As Int64 = DS_INICIALES.Tables(TABLAS_LIC_COHORTE.ID).Rows(0).Item("id")
        Dim lista As New List(Of Alumno)
        For Each fila As DataRow In DS_INICIALES.Tables(TABLAS_LIC_COHORTE.ALUM_CARR).Rows
            ' Each student starts as estado A, baja, and neither titulado nor egresado. The key is
            ' trimmed before it is looked up in the kardex tables and stored.
            Dim alumno As New Alumno(CStr(fila("clave_unica")).Trim, "A"c, True, False, False, grado)
            Dim egresado As Boolean = Busca_ClaveUnica_Kardex(alumno.claveUnica, DS_INICIALES.Tables(TABLAS_LIC_COHORTE.KAR_TALL_10))
            ' A student found in KAR_TALL_10 is egresado and also gets mark B, as does one found
            ' only in KAR_CIC_PER. Actualiza_lista marks this same instance, which is added to the
            ' list after all three checks.
            If egresado OrElse Busca_ClaveUnica_Kardex(alumno.claveUnica, DS_INICIALES.Tables(TABLAS_LIC_COHORTE.KAR_CIC_PER)) Then Actualiza_lista(alumno, "B")
            If egresado Then Actualiza_lista(alumno, "E")
            If Busca_ClaveUnica_Kardex(alumno.claveUnica, DS_INICIALES.Tables(TABLAS_LIC_COHORTE.ALUM_TIT)) Then Actualiza_lista(alumno, "T")
            lista.Add(alumno)
        Next
        ' The list must be stored before CalcularMIL_MNLCD, which reads it. The tests show the
        ' insert replacing the table's earlier rows, and an empty list making CalcularMIL_MNLCD
        ' give Nothing.
        If Not Inserta_lista_en_PIFI_TestTable(lista) Then Return Detener("No se pudo guardar la lista de la generación.")

        'Tasas por cohorte: el año que termina en el corte, el anterior, el siguiente y el año de ingreso
        Dim corte As Date = CDate(fechaCohorte)
        fechaf_año_actual = corte
        fechaf_año_anterior = corte.AddYears(-1)
        ' Example: generation 2009 and cut 31/07/2015 give 31/07/2010. The entry year then runs
        ' from 01/08/2009 to 31/07/2010 and the year before it from 01/08/2008 to 31/07/2009;
        ' these are the windows passed below.
        fechaf_cohorte = New Date(GCOH + 1, corte.Month, corte.Day)
        ' Gives Nothing when the stored list has no student of this generation and grado.
        ' Otherwise it stores the cohort rates under id and writes the cut date onto the
        ' generation's report row.
        If CalcularMIL_MNLCD(GCOH, grado, corte, id, cohorte, acohorte, Inicio(fechaf_cohorte), fechaf_cohorte, Inicio(fechaf_cohorte.AddYears(-1)), fechaf_cohorte.AddYears(-1)) Is Nothing Then
            Return Detener("La generación " & GCOH & " no tiene alumnos del grado " & grado & ".")
        End If
        Dim DS_TASAS As DataSet = ObtenerIndicadoresTasas(id)
        ' Tables(tasa) uses the enum value as a table index, so the order of TASAS must match the
        ' tables that ObtenerIndicadoresTasas returns. Each summary line sums tipo_entero over its
        ' table: MIL rows LAE F 1 and LAE M 1 show as "MIL: 2".
        For Each tasa As TASAS In [Enum].GetValues(GetType(TASAS))
            txtResumen.AppendText(tasa.ToString & ": " & DS_TASAS.Tables(tasa).AsEnumerable.Sum(Function(r) CInt(r("tipo_entero"))) & Environment.NewLine)
        Next

        ' Passes four one-year windows: the entry year, the year ending at the cut, the year
        ' before it, and the year after it. For cut 31/07/2015 and generation 2009 these are
        ' 01/08/2009 to 31/07/2010, 01/08/2014 to 31/07/2015, 01/08/2013 to 31/07/2014, and
        ' 01/08/2015 to 31/07/2016.
        If PIFI_Calcular_TASAS_APARENTES_BD(acohorte, grado, Inicio(fechaf_cohorte), fechaf_cohorte, Inicio(corte), corte, id,
                                            Inicio(fechaf_año_anterior), fechaf_año_anterior, corte.AddDays(1), corte.AddYears(1)) Is Nothing Then
            Return Detener("No hay nuevo ingreso ni egresados para las tasas aparentes.")
        End If

        'Informe del rector sobre el año que termina en el corte
        Dim DS_RECTOR As DataSet = PIFI_Calcular_Informe_Rector_BD(grado, Inicio(corte), corte, id, If(grado = "L", "MELAA", "MEPAA"))
        If DS_RECTOR Is Nothing Then Return Detener("No hay datos para el informe del rector.")
        Dim DT_ALUM_CARR As DataTable = DS_RECTOR.Tables(TABLAS_RECTOR.ALUM_CARR)
        Dim DT_EGRESADOS As DataTable = DS_RECTOR.Tables(TABLAS_RECTOR.ALUM_EGRESADOS)
        Dim rector As Boolean
        ' Grado L builds its list from the year's ciclos and periodos; the other grados build it
        ' from the year's start and end as dd/MM/yyyy text.
        If grado = "L" Then
            rector = Insertar_indicadores_lista_MELAA(Inicia_Insercion_Lista_MELAA(DS_RECTOR.Tables(TABLAS_RECTOR.CICL_PER), DT_ALUM_CARR, DT_EGRESADOS, grado), DT_ALUM_CARR, grado, id)
        Else
            rector = Insertar_indicadores_lista_MEPAA(Inicia_Insercion_Lista_MEPAA(DT_ALUM_CARR, DT_EGRESADOS, Texto(Inicio(corte)), fechaCohorte), DT_ALUM_CARR, grado, id)
        End If
        If Not rector Then Return Detener("No se completó el informe del rector.")

        'Becas y movilidad del nivel
        Dim licenciatura As Boolean = grado = "L"
        ' Becas are dated by informacion.fechaCohorteBecas, not by the chosen cut; for año 2015
        ' the tests show 31/03/2015.
        Dim DS_BECAS As DataSet = PIFI_Regresa_BecasOtorgadas_BD(CDate(informacion.fechaCohorteBecas))
        If DS_BECAS Is Nothing Then Return Detener("No hay datos de becas.")
        Dim primera As BECAS = If(licenciatura, BECAS.LIC_CONACYT, BECAS.POS_CONACYT)
        ' Walks five consecutive BECAS values from the level's first one, so the enum must keep
        ' the level's five beca kinds together in that order. Each is stored as a count and as its
        ' share of the level's matrícula; for example, 1 of 4 students is stored as 1 and as
        ' 0.250.
        For beca As BECAS = primera To primera + 4
            If Not Calcular_BecaxIndicador(beca.ToString, DS_BECAS.Tables(beca), DS_BECAS.Tables(If(licenciatura, BECAS.LIC_MATRICULA, BECAS.POS_MATRICULA)), grado, id) Then
                Return Detener("No se completaron las becas.")
            End If
        Next
        Dim DS_MOVILIDAD As DataSet = PIFI_Regresa_MovilidadAcademica_BD(corte)
        If DS_MOVILIDAD Is Nothing Then Return Detener("No hay datos de movilidad.")
        Dim DT_MATRICULA As DataTable = DS_MOVILIDAD.Tables(If(licenciatura, MOVILIDAD.MAT_LIC, MOVILIDAD.MAT_POS))
        Dim todos As MOVILIDAD = If(licenciatura, MOVILIDAD.LIC, MOVILIDAD.POS)
        Dim nacional As MOVILIDAD = If(licenciatura, MOVILIDAD.LIC_NAC, MOVILIDAD.POS_NAC)
        Dim internacional As MOVILIDAD = If(licenciatura, MOVILIDAD.LIC_INT, MOVILIDAD.POS_INT)
        ' AndAlso stops at the first indicator that fails, so the later ones are not stored. The
        ' True and False arguments choose nacional and internacional.
        If Not (Calcular_BecaxIndicador(todos.ToString, DS_MOVILIDAD.Tables(todos), DT_MATRICULA, grado, id) AndAlso
                Calcular_BecaxIndicadorxNacional_o_Internacional(nacional.ToString, DS_MOVILIDAD.Tables(nacional), DT_MATRICULA, grado, True, id) AndAlso
                Calcular_BecaxIndicadorxNacional_o_Internacional(internacional.ToString, DS_MOVILIDAD.Tables(internacional), DT_MATRICULA, grado, False, id)) Then
            Return Detener("No se completó la movilidad.")
        End If

        'Profesores del ciclo y periodo
        For Each fila As DataRow In DatosProfesoresxProgramaxArea(txtCiclo.Text, txtPeriodo.Text, corte).Tables(0).Rows
            If Not PIFI_Reporte_IndicadoresEducativos_Inserta_BD(fila("id_indicador"), corte, fila("no_profesores"), -1, id, fila("clave_carrera"), fila("sexo"), False, grado) Then
                Return Detener("No se guardaron los datos de profesores.")
            End If
        Next
        lbEstado.Text = "Indicadores calculados para la generación " & GCOH & " al " & fechaCohorte & "."
        Return True
    End Function

    ''' <summary>
    ''' Each report handler hands the fields of the last Calcular to its window, with GCOH filling
    ''' two of the parameters. Grado L opens the licenciatura window and any other grado opens the
    ''' _POS one.
    ''' </summary>
    Private Sub btnCohorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCohorte.Click
        If grado = "L" Then
            Dim reporte As New FReportexCOH(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        Else
            Dim reporte As New FReportexCOH_POS(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        End If
    End Sub

    Private Sub btnTasasCohorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTasasCohorte.Click
        Dim reporte As New FReportexCOH_TASAS(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub

    ''' <summary>
    ''' Passes three of the windows that Calcular used, as dd/MM/yyyy text: the entry year, the year
    ''' before the cut and the year ending at the cut.
    ''' </summary>
    Private Sub btnTasasAparentes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTasasAparentes.Click
        Dim reporte As New FReportexTasasAparentes(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte,
                                                   Texto(Inicio(fechaf_cohorte)), Texto(fechaf_cohorte), Texto(Inicio(fechaf_año_anterior)), Texto(fechaf_año_anterior), Texto(Inicio(fechaf_año_actual)), Texto(fechaf_año_actual), fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub

    ''' <summary>
    ''' Passes the year ending at the cut, the same window the informe del rector was calculated
    ''' over.
    ''' </summary>
    Private Sub btnInformeRector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformeRector.Click
        If grado = "L" Then
            Dim reporte As New FReportexInformeRector(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, Texto(Inicio(fechaf_año_actual)), Texto(fechaf_año_actual), fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        Else
            Dim reporte As New FReportexInformeRector_POS(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, Texto(Inicio(fechaf_año_actual)), Texto(fechaf_año_actual), fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        End If
    End Sub

    Private Sub btnBecas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBecas.Click
        If grado = "L" Then
            Dim reporte As New FReportexBecas(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        Else
            Dim reporte As New FReportexBecasPosgrado(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        End If
    End Sub

    Private Sub btnMovilidad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovilidad.Click
        If grado = "L" Then
            Dim reporte As New FReportexMovilidad(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        Else
            Dim reporte As New FReportexMovilidad_POS(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, semestres, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal, cohorte, pe_coh, GCOH, acohorte, fechaCohorte)
            reporte.Carga_Reporte(Cursors.WaitCursor)
        End If
    End Sub

    Private Sub btnMatricula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMatricula.Click
        ' Matrícula takes the ciclo from the text box instead of a cut window.
        Dim reporte As New FReportexMatricula(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, txtCiclo.Text, pe_coh, fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub

    Private Sub btnPlantaDocente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlantaDocente.Click
        Dim reporte As New FReportePlantaDocente(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub

    Private Sub btnDatosProfesores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatosProfesores.Click
        Dim reporte As New FReportexDatosProfesores(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, informacion.fechaCohorteEntero, pe_coh, fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub

    Private Sub btnDatosProfesoresxPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatosProfesoresxPE.Click
        Dim reporte As New FReportexDatosProfesoresxCarrera(GCOH, titulo, txtNombreFacultad.Text, txtFacultad.Text, grado, informacion.fechaCohorteEntero, pe_coh, fechaCohorte)
        reporte.Carga_Reporte(Cursors.WaitCursor)
    End Sub
End Class
