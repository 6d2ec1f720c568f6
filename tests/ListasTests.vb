''' <summary>
''' Calls the list-building functions directly on in-memory tables made with Tabla, without the
''' database. Marcas turns each Alumno into its key, estado and short cohort-exit mark, sorted by
''' key, so a whole list compares as one array.
''' </summary>
Public Class ListasTests
    Private Shared Function Marcas(lista As List(Of Alumno)) As String()
        Return lista.OrderBy(Function(a) a.claveUnica).Select(Function(a) a.claveUnica & a.estado & a.EgresadoxcohorteShort).ToArray()
    End Function

    <Fact>
    Public Sub Inicia_Insercion_Lista_MELAA_deja_un_alumno_por_clave_y_marca_los_egresos_de_los_ciclos()
        Dim ciclos = Tabla("clave_ciclo_escolar,periodo", {"2014", "A"}, {"2014", "B"})
        Dim alumnos = Tabla("clave_unica,clave_grado", {"1 ", "L"}, {"1", "L"}, {"2", "L"}, {"3", "L"}, {"4", "M"})
        Dim egresados = Tabla("clave_unica,clave_ciclo_escolar,periodo", {"1", "2014", "B"}, {"2", "2013", "B"})
        ' "1 " and "1" end up as one entry, and 4 (grade M) is dropped. 1 left in 2014 B, one of
        ' the given cycles, and gets -1; 2 left in 2013 B and gets 0; 3 has no exit and is marked
        ' R0.
        Assert.Equal({"1A-1", "2A0", "3R0"}, Marcas(Inicia_Insercion_Lista_MELAA(ciclos, alumnos, egresados, "L"c)))
        ' With no cycle table the result is an empty list.
        Assert.Empty(Inicia_Insercion_Lista_MELAA(Nothing, alumnos, egresados, "L"c))
    End Sub

    <Fact>
    Public Sub Inicia_Insercion_Lista_MEPAA_marca_solo_los_egresos_dentro_de_las_fechas()
        Dim alumnos = Tabla("clave_unica,clave_grado", {"1", "M"}, {"2", "M"}, {"3", "D"})
        Dim egresados = Tabla("clave_unica,fecha_egreso", {"1", "31/07/2015"}, {"2", "31/07/2014"})
        ' 31/07/2015 falls inside the range and gives -1, while 31/07/2014 is one day before it
        ' and gives 0. Student 3 is grade D but is still listed.
        Assert.Equal({"1A-1", "2A0", "3R0"}, Marcas(Inicia_Insercion_Lista_MEPAA(alumnos, egresados, "01/08/2014", "31/07/2015")))
    End Sub

    <Fact>
    Public Sub Inserta_Lista_CarrxSex_suma_al_grupo_repetido_en_el_orden_en_que_aparecio()
        ' The list starts as Nothing, and the assertion reads it afterwards, so the first call
        ' must create it.
        Dim lista As ArrayList = Nothing
        Inserta_Lista_CarrxSex("LAE", "F"c, "MELAA", lista)
        Inserta_Lista_CarrxSex("LCP", "M"c, "MELAA", lista)
        Inserta_Lista_CarrxSex("LAE", "F"c, "MELAA", lista)
        Inserta_Lista_CarrxSex("LAE", "F"c, "MEPAA", lista)
        ' The repeated LAE F MELAA group is counted twice in its first position, and a different
        ' indicator starts a new entry.
        Assert.Equal({"LAE F MELAA 2", "LCP M MELAA 1", "LAE F MEPAA 1"},
                     lista.Cast(Of CARRXSEX).Select(Function(c) c.carrera & " " & c.sexo & " " & c.indicador & " " & c.cont))
    End Sub
End Class
