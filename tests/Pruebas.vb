' Test helpers: the stand-in database of the program's own setting, emptied and written with the
' rows that each test needs, and the pumping of the windows' messages.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Pruebas
    ''' <summary>
    ''' Vacia deletes from these tables in the listed order.
    ''' </summary>
    Private ReadOnly Tablas As String() = {"PIFI_ReportexGeneracion", "PIFI_Reporte_IndicadoresEducativos", "PIFI_Testable", "periodo_lectivo",
        "alumnos_carreras", "ciclos_periodos", "kardex", "egresados", "titulados", "becas", "movilidad", "profesores"}

    Friend Function Consultor() As SqlHelper.ConsultorSQL
        ' Setting the shared ConsultasSQL.Conexion makes the program's own queries use the same
        ' configured database as the tests.
        ConsultasSQL.Conexion = ConfigurationManager.ConnectionStrings("IndicadoresPIFI").ConnectionString
        Return New SqlHelper.ConsultorSQL(ConsultasSQL.Conexion)
    End Function

    Friend Function Consulta(sql As String, Optional parametros As Dictionary(Of String, Object) = Nothing) As DataTable
        ' Only the first table of the returned DataSet is kept.
        Return Consultor().Ejecutar(sql, False, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros).Tables(0)
    End Function

    Friend Sub Vacia()
        For Each nombre In Tablas
            Consultor().Ejecutar("DELETE FROM " & nombre, False, SqlHelper.Enumeradores.TipoResultado.DataSet, Nothing)
        Next
    End Sub

    Friend Sub Fila(tabla As String, ParamArray valores() As Object)
        ' Values become @p0, @p1 and so on by position. For example, Fila("periodo_lectivo", "L",
        ' 8) runs INSERT INTO periodo_lectivo VALUES (@p0, @p1), so the values must follow the
        ' table's column order.
        Dim parametros = valores.Select(Function(v, i) New KeyValuePair(Of String, Object)("@p" & i, v)).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        Consultor().Ejecutar("INSERT INTO " & tabla & " VALUES (" & String.Join(", ", parametros.Keys) & ")", False, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Sub

    ''' <summary>Each row of the table as its cells joined by spaces.</summary>
    Friend Function Filas(tabla As DataTable) As String()
        Return tabla.AsEnumerable.Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function

    ''' <summary>The indicators stored for a report, as "id_indicador clave_carrera sexo tipo_entero tipo_decimal".</summary>
    Friend Function Indicadores(id As Integer) As String()
        Return Filas(Consulta("SELECT id_indicador, clave_carrera, sexo, tipo_entero, tipo_decimal FROM PIFI_Reporte_IndicadoresEducativos WHERE id_pifi_reportexgeneracion = @id ORDER BY 1, 2, 3",
                              New Dictionary(Of String, Object) From {{"@id", id}}))
    End Function

    ''' <summary>
    ''' Columns keep DataTable's default String type, and each row array supplies its values in
    ''' column order.
    ''' </summary>
    Friend Function Tabla(columnas As String, ParamArray filas()() As Object) As DataTable
        Dim resultado As New DataTable
        For Each columna In columnas.Split(","c)
            resultado.Columns.Add(columna)
        Next
        For Each f In filas
            resultado.Rows.Add(f)
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Polls for up to 20 seconds, pumping messages so that window work on this thread can finish.
    ''' It returns without error on timeout, leaving the caller's assertion to report the failure.
    ''' </summary>
    Friend Sub Espera(condicion As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(20)
        Do Until condicion() OrElse Date.Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
