' Runs the program's stored procedures through one shared ConsultorSQL instance. Each function
' fills a name-to-value dictionary whose keys are the procedure's parameter names, then calls
' Ejecutar with the procedure name, True, the wanted result kind and that dictionary. It returns a
' DataSet, a DataTable or an Integer. InsertarDatosPIFITestable instead hands a whole DataTable
' and a column map to BulkInsert. Conexion has to be assigned before any of these functions runs.
Imports SqlHelper

Module ConsultasSQL
    ''' <summary>
    ''' Built with String.Empty, so the connection string must come through Conexion first; all
    ''' functions below share this one instance and its connection.
    ''' </summary>
    Private ReadOnly _consultor As New ConsultorSQL(String.Empty)

    ''' <summary>
    ''' Forwards to the shared consultor, so assigning it once changes the connection used by every
    ''' function in the module.
    ''' </summary>
    Friend Property Conexion() As String
        Get
            Return _consultor.Conexion
        End Get
        Set(ByVal value As String)
            _consultor.Conexion = value
        End Set
    End Property

    ''' <summary>
    ''' Each key must match the stored procedure's parameter name exactly. Dictionary.Add throws on
    ''' a repeated key, so every key appears once per call.
    ''' </summary>
    Friend Function RegresaDatosIniciales(ByVal GCOH As Int16, ByVal grado As Char) As DataSet
        Dim nombreSP As String = "PIFI_RegresaDatosIniciales2"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@GCOH", GCOH)
        parametros.Add("@grado", grado)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function DatosProfesoresxProgramaxArea(ByVal ciclo As String, ByVal periodo As String, ByVal fecha As Date) As DataSet
        Dim nombreSP As String = "PIFI_Regresa_Datos_ProfesoresxProgramaxArea"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@ciclo", ciclo)
        parametros.Add("@periodo", periodo)
        parametros.Add("@fecha", fecha)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function InformeRector(ByVal grado As String, ByVal fechaiRector As Date, ByVal fechafRector As Date, ByVal id As Long, ByVal nombreClave As String) As DataSet
        Dim nombreSP As String = "PIFI_Calcular_Informe_Rector2"

        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@grado", grado)
        parametros.Add("@fechai_rector", fechaiRector)
        parametros.Add("@fechaf_rector", fechafRector)
        parametros.Add("@id_pifi_reportexgeneracion", id)
        parametros.Add("@nombre_clave", nombreClave)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function ObtenerIndicadoresTasas(ByVal idReporte As Long) As DataSet
        Dim nombreSP As String = "PIFI_Regresar_Indicadores_Tasas"

        Dim parametros As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        parametros.Add("@id_pifi_reportexgeneracion", idReporte)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    ''' <summary>
    ''' Sends date, integer and decimal slots together on every call, whichever one the indicator
    ''' actually needs. The Integer comes from Ejecutar with TipoResultado.Entero through CType.
    ''' </summary>
    Friend Function InsertaReporteIndicadoresEducativos(ByVal indicador As String, ByVal fecha As Date, ByVal entero As Integer, ByVal decimales As Double, ByVal idReporte As Long, ByVal carrera As String, ByVal sexo As Char, ByVal esFecha As Boolean, ByVal grado As Char) As Integer
        Dim nombreSP As String = "PIFI_Reporte_IndicadoresEducativos_Inserta2"

        Dim parametros As New Dictionary(Of String, Object)

        ' Trim drops surrounding spaces from the indicator key. A Nothing indicador throws
        ' NullReferenceException here, before anything reaches the database.
        parametros.Add("@id_indicador", indicador.Trim())
        parametros.Add("@tipo_fecha", fecha)
        parametros.Add("@tipo_entero", entero)
        parametros.Add("@tipo_decimal", decimales)
        ' This procedure takes the report id as @id, not @id_pifi_reportexgeneracion like the
        ' other functions.
        parametros.Add("@id", idReporte)
        parametros.Add("@clave_carrera", carrera)
        parametros.Add("@sexo", sexo)
        ' IIf turns the Boolean into a number, so esFecha True sends 1 and False sends 0. IIf
        ' evaluates both branches and returns Object.
        parametros.Add("@fecha", IIf(esFecha = True, 1, 0))
        parametros.Add("@grado", grado)

        ' CType raises InvalidCastException if Ejecutar's result cannot convert to Integer.
        Return CType(_consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.Entero, parametros), Integer)
    End Function

    Friend Function CalculaMIL_MNLC(ByVal GCOH As Short, ByVal grado As Char, ByVal FCOH As Date, ByVal id As Long, ByVal COH As Double, ByVal ACOH As Short, _
                                     ByVal fechamat1 As Date, ByVal fechamat2 As Date, ByVal fechai_nil As Date, ByVal fechaf_nil As Date) As DataSet
        Dim nombreSP As String = "PIFI_Calcular_MIL_MNLC2"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@GCOH", GCOH)
        parametros.Add("@grado", grado)
        parametros.Add("@FCOH", FCOH)
        parametros.Add("@id_pifi_reportexgeneracion", id)
        parametros.Add("@COH", COH)
        parametros.Add("@ACOH", ACOH)
        parametros.Add("@fechamat1", fechamat1)
        parametros.Add("@fechamat2", fechamat2)
        ' The argument names differ from the keys: fechai_nil goes to @fechamat1_nil and
        ' fechaf_nil to @fechamat2_nil.
        parametros.Add("@fechamat1_nil", fechai_nil)
        parametros.Add("@fechamat2_nil", fechaf_nil)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function RegresaPeriodoLectivo(ByVal grado As Char) As DataTable
        Dim nombreSP As String = "Consulta_Periodo_Lectivo"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@grado", grado)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataTable, parametros)
    End Function

    Friend Function EliminarDatosPIFITestable() As DataTable
        Dim nombreSP As String = "PIFI_TestTable_Elimina_Datos"

        ' This procedure takes no arguments, so Nothing is passed in place of a parameter
        ' dictionary.
        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataTable, Nothing)
    End Function

    ''' <summary>
    ''' Each of the six entries pairs a column name with the same name, so DT needs columns named
    ''' exactly as listed. The Boolean from BulkInsert is returned unchanged.
    ''' </summary>
    Friend Function InsertarDatosPIFITestable(ByVal DT As DataTable) As Boolean
        ' This name goes to BulkInsert, not Ejecutar.
        Dim nombreSP As String = "PIFI_Testable"
        Dim columnas As New Dictionary(Of String, String)

        columnas.Add("clave_unica", "clave_unica")
        columnas.Add("edo", "edo")
        columnas.Add("bajaxcohorte", "bajaxcohorte")
        columnas.Add("tituladoxcohorte", "tituladoxcohorte")
        columnas.Add("egresadoxcohorte", "egresadoxcohorte")
        columnas.Add("grado", "grado")

        Return _consultor.BulkInsert(nombreSP, DT, columnas)
    End Function

    ''' <summary>
    ''' Eleven date-range and id arguments go to one procedure. Each start/end pair (last cohort,
    ''' current year, previous year, next year) is sent under its own key.
    ''' </summary>
    Friend Function CalcularTasasAparentes(ByVal ACOH As Int16, ByVal grado As Char, ByVal fechai_ultima_cohorte As Date, ByVal fechaf_ultima_cohorte As Date, _
                                           ByVal fechai_año_actual As Date, ByVal fechaF_año_actual As Date, ByVal id As Long, _
                                           ByVal fechai_año_anterior As Date, ByVal fechaF_año_anterior As Date, ByVal fechai_año_sig As Date, ByVal fechaf_años_sig As Date) As DataSet
        Dim nombreSP As String = "PIFI_Calcular_TASAS_APARENTES3"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@ACOH", ACOH)
        parametros.Add("@grado", grado)
        parametros.Add("@fechai_ultima_cohorte", fechai_ultima_cohorte)
        parametros.Add("@fechaf_ultima_cohorte", fechaf_ultima_cohorte)
        parametros.Add("@fechai_año_actual", fechai_año_actual)
        parametros.Add("@fechaf_año_Actual", fechaF_año_actual)
        parametros.Add("@id_pifi_reportexgeneracion", id)
        parametros.Add("@fechai_año_anterior", fechai_año_anterior)
        parametros.Add("@fechaf_año_anterior", fechaF_año_anterior)
        parametros.Add("@fechai_año_sig", fechai_año_sig)
        ' The argument fechaf_años_sig is sent as @fechaf_año_sig.
        parametros.Add("@fechaf_año_sig", fechaf_años_sig)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function RegresaMovilidadAcademica(ByVal fechaCohorte As Date) As DataSet
        Dim nombreSP As String = "PIFI_Regresa_MovilidadAcademica"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@fecha_cohorte", fechaCohorte)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    Friend Function RegresaBecasOtorgadas(ByVal fechaCohorte As Date) As DataSet
        Dim nombreSP As String = "PIFI_Regresa_BecasOtorgadas"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@fecha_cohorte", fechaCohorte)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataSet, parametros)
    End Function

    ''' <summary>
    ''' GCOH and fechaCohorte are nullable, and a value of Nothing is added to the dictionary
    ''' unchanged. FReportexMatricula fills the same-named report table through its own table
    ''' adapter.
    ''' </summary>
    Friend Function RegresaDatosReporte(ByVal GCOH As Decimal?, ByVal grado As String, ByVal fechaCohorte As Date?) As DataTable
        Dim nombreSP As String = "PIFI_RegresaDatosReporte"
        Dim parametros As New Dictionary(Of String, Object)

        parametros.Add("@GCOH", GCOH)
        parametros.Add("@grado", grado)
        parametros.Add("@fecha_cohorte", fechaCohorte)

        Return _consultor.Ejecutar(nombreSP, True, SqlHelper.Enumeradores.TipoResultado.DataTable, parametros)
    End Function
End Module
