''' <summary>
''' Checks the cohort arithmetic and the cut-date dialog with fixed inputs. Calcula_Cohorte_COH
''' turns semesters into a whole or half cohort by grado. Calcula_Año_Fecha_Cohorte then gives the
''' cohort year, the three offered cuts and the dates of InformacionCOH, and
''' Calcula_Generacion_IngresoxCohorte_GCOH turns these into the generation. The dialog test builds
''' cuts as FPrincipal receives them and checks that the chosen index drives fecha and Titulo.
''' </summary>
Public Class CohorteTests
    <Fact>
    Public Sub Calcula_Cohorte_COH_da_cohorte_entera_o_decimal_segun_el_grado()
        Assert.Equal(6.0, Calcula_Cohorte_COH(8, "L"c))
        Assert.Equal(6.5, Calcula_Cohorte_COH(9, "L"c))
        Assert.Equal(3.0, Calcula_Cohorte_COH(4, "M"c))
        Assert.Equal(6.0, Calcula_Cohorte_COH(9, "D"c))
    End Sub

    <Fact>
    Public Sub Calcula_Año_Fecha_Cohorte_decimal_va_al_31_de_diciembre_del_año_anterior()
        Dim fechas As New FechasCohorte, informacion As New InformacionCOH, ACOH As String = Nothing
        Assert.True(Calcula_Año_Fecha_Cohorte(6.5, 2015, fechas, ACOH, informacion))
        Assert.Equal("2014", ACOH)
        Assert.Equal({"31/12/2014", "31/12/2013", "31/12/2012"}, fechas.Fechas)
        Assert.Equal("2015 2014 31/03/2015 31/07/2015 31/12/2014", String.Join(" ", informacion.yearEntero, informacion.yearDecimal,
                     informacion.fechaCohorteBecas, informacion.fechaCohorteEntero, informacion.fechaCohorteDecimal))
        Assert.Equal(2008S, Calcula_Generacion_IngresoxCohorte_GCOH(ACOH, 6.5))
    End Sub

    <Fact>
    Public Sub Calcula_Año_Fecha_Cohorte_entero_va_al_31_de_julio()
        Dim fechas As New FechasCohorte, ACOH As String = Nothing
        Assert.True(Calcula_Año_Fecha_Cohorte(6.0, 2015, fechas, ACOH, New InformacionCOH))
        Assert.Equal("2015", ACOH)
        Assert.Equal({"31/07/2015", "31/07/2014", "31/07/2013"}, fechas.Fechas)
        Assert.Equal(2009S, Calcula_Generacion_IngresoxCohorte_GCOH(ACOH, 6.0))
    End Sub

    <Fact>
    Public Sub Calcula_Año_Fecha_Cohorte_es_False_con_un_año_que_Date_no_admite()
        Dim fechas As New FechasCohorte, informacion As New InformacionCOH
        ' Año 10000 has no Date, so the call returns False after setting yearEntero but before
        ' storing any date or cut.
        Assert.False(Calcula_Año_Fecha_Cohorte(6.0, 10000, fechas, "", informacion))
        Assert.Equal(10000, informacion.yearEntero)
        Assert.Null(informacion.fechaCohorteBecas)
        Assert.Empty(fechas.Fechas)
    End Sub

    <Fact>
    Public Sub FSeleccionFecha_da_la_fecha_y_el_titulo_de_la_elegida()
        Dim fechas As New FechasCohorte
        For Each año In {2015, 2014, 2013}
            fechas.AddFechaCohorte(New Date(año, 7, 31))
        Next
        Using dialogo As New FSeleccionFecha(fechas)
            dialogo.Show()
            Assert.Equal("31/07/2015", dialogo.fecha)
            dialogo.cbxFechaEntero.SelectedIndex = 1
            dialogo.btnAceptar.PerformClick()
            Assert.Equal(DialogResult.OK, dialogo.DialogResult)
            Assert.Equal("31/07/2014", dialogo.fecha)
            Assert.Equal("INDICADORES EDUCATIVOS CON FECHA DE CORTE AL 31/07/2014", dialogo.Titulo)
        End Using
        ' An empty list of cuts must not let Aceptar close with OK; this is what makes Calcular
        ' stop when no cut is offered.
        Using dialogo As New FSeleccionFecha(New FechasCohorte)
            dialogo.Show()
            dialogo.btnAceptar.PerformClick()
            Assert.NotEqual(DialogResult.OK, dialogo.DialogResult)
        End Using
    End Sub
End Class
