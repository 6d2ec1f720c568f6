' Computes cohort values and dates for educational-indicator reports, builds per-student lists
' from query results, groups them into counts by career and sex, and writes those counts and
' percentages to report tables through ConsultasSQL. A typical path turns a lective period and
' grade into a cohort with Calcula_Cohorte_COH, then into a cohort year and cutoff dates, then
' into a generation of entry. Student lists give estado "A" to graduates and "R" to everyone else,
' then flag graduates by cycle-period or by date range. Inserta_Lista_CarrxSex groups the lists,
' and the groups are inserted row by row. The database wrappers show any SqlException in a message
' box and return Nothing or False; other exception types reach the caller.
Imports System.Data.SqlClient

Module Compartida
    ''' <summary>
    ''' One aggregate bucket holds how many students (cont) share a career, a sex and an indicator
    ''' name. Because it is a value type, a copy taken out of an ArrayList must be written back for
    ''' a change to cont to persist, which Inserta_Lista_CarrxSex does.
    ''' </summary>
    Structure CARRXSEX 'Estructura para guardar la carrera y el sexo para el reporte
        Friend carrera As String
        Friend sexo As String
        Friend cont As Int16
        Friend indicador As String
        Friend Sub New(ByVal carrera1 As String, ByVal sexo1 As Char, ByVal cont1 As Int16, ByVal indicador1 As String)
            carrera = carrera1
            sexo = sexo1
            cont = cont1
            indicador = indicador1
        End Sub
    End Structure

    ''' <summary>
    ''' Uses floating division, so an odd period gives a half cohort. pe_lec 9 with grade "L" gives
    ''' 4.5 + 2 = 6.5, with "D" gives 4.5 + 1.5 = 6.0, and with "E", "M" or any other grade gives
    ''' 5.5. An even pe_lec such as 8 with "E" gives 5. Whether the result has a fraction decides
    ''' the date branch in Calcula_Año_Fecha_Cohorte.
    ''' </summary>
    Friend Function Calcula_Cohorte_COH(pe_lec As Int16, grado As Char) As Double 'Método que calcula el cohorte

        Select Case grado
            Case "L"
                Return pe_lec / 2 + 2
            Case "E"
                Return (pe_lec / 2) + 1
            Case "M"
                Return (pe_lec / 2) + 1
            Case "D"
                Return (pe_lec / 2) + 1.5
            Case Else
                Return pe_lec / 2 + 1
        End Select
    End Function

    ''' <summary>
    ''' Fills informacionCOH with the whole-cohort year PE_COH, the fractional-cohort year PE_COH -
    ''' 1 and their cutoff dates as dd/MM/yyyy text. It then picks ACOH and appends three yearly
    ''' cutoff dates to FCOH. Any exception, such as a year outside the range Date accepts, returns
    ''' False, and fields set before the failure stay set.
    ''' </summary>
    Friend Function Calcula_Año_Fecha_Cohorte(COH As Double, PE_COH As Int16,
                                              ByRef FCOH As FechasCohorte,
                                              ByRef ACOH As String,
                                              ByRef informacionCOH As InformacionCOH) As Boolean
        Try
            Dim cantidadFechas As Int16
            cantidadFechas = 3 'Indica la cantidad de fechas con las que se trabajará
            'Al tener cohorte decimal y entero las fechas para estos son diferentes
            'El sistema las genera automaticamente según el cohorte con el que sera realizado el calculo
            informacionCOH.yearEntero = PE_COH
            ' The fractional-cohort year and its 31 December date sit one year before PE_COH,
            ' matching the branch chosen below when COH has a fraction.
            informacionCOH.yearDecimal = PE_COH - 1
            informacionCOH.fechaCohorteBecas = New Date(PE_COH, 3, 31).ToString("dd/MM/yyyy")
            informacionCOH.fechaCohorteEntero = New Date(PE_COH, 7, 31).ToString("dd/MM/yyyy")
            informacionCOH.fechaCohorteDecimal = New Date(PE_COH - 1, 12, 31).ToString("dd/MM/yyyy")
            ' The default cutoff for a whole cohort is 31 July of PE_COH.
            Dim mm As Int16 = 7 'Por default las fechas son el 7/31/PE_COH
            Dim dd As Int16 = 31

            'Existe un decimal, se trata como cohorte decimal
            If ((COH * 1000) - (Math.Floor(CDec(COH)) * 1000)) > 0 Then
                ' This branch runs when COH has a fractional part, detected by the scaled
                ' difference being positive: COH 6.5 gives 6500 - 6000 = 500. The cohort year
                ' moves back one and the cutoff becomes 31 December. ACOH is a String, so it holds
                ' the year as text.
                ACOH = PE_COH - 1
                mm = 12
                dd = 31
            Else 'no existe decimal, se trata como entero

                ACOH = PE_COH
            End If
            Dim j As Integer
            ' With PE_COH 2020 and COH 6.5 the loop adds 31/12/2019, 31/12/2018 and 31/12/2017.
            ' With COH 6 it adds 31/07/2020, 31/07/2019 and 31/07/2018. ACOH - j converts the text
            ' year back to a number.
            For j = 0 To cantidadFechas - 1
                FCOH.AddFechaCohorte(New Date(ACOH - j, mm, dd))
            Next

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Friend Function Calcula_Generacion_IngresoxCohorte_GCOH(ACOH As Int16, COH As Double) As Int16 'Método que calcula la generación de Ingreso de acuerdo al cohorte
        ' Rounds the difference up, so a fractional cohort lands on the next whole year. ACOH 2019
        ' and COH 6.5 give 2012.5, returned as 2013; ACOH 2020 and COH 6 give 2014.
        Return Math.Ceiling(CDec(ACOH - COH))
    End Function

    ''' <summary>
    ''' Returns the table only when the query yields at least one row. An empty or Nothing result
    ''' and a SqlException both give Nothing.
    ''' </summary>
    Friend Function Regresa_PeriodoLectivo_PE_LEC_BD(grado As Char) As DataTable
        Try
            Dim DT_PE_LEC As DataTable = ConsultasSQL.RegresaPeriodoLectivo(grado)
            If DT_PE_LEC IsNot Nothing Then
                If DT_PE_LEC.Rows.Count > 0 Then
                    Return DT_PE_LEC
                End If
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Only "B", "E" and "T" change a flag; any other tipo leaves the student as it was. "B" sets
    ''' Bajaxcohorte to False, while "E" and "T" set their flags to True.
    ''' </summary>
    Friend Sub Actualiza_lista(ByRef alumno As Alumno, ByVal tipo As Char)
        Select Case tipo
            Case "B"

                alumno.Bajaxcohorte = False
            Case "E"

                alumno.Egresadoxcohorte = True
            Case "T"

                alumno.Tituladoxcohorte = True

        End Select
    End Sub
    ''' <summary>
    ''' The table is emptied before anything is inserted, so a Nothing or empty list still returns
    ''' True but leaves the table empty. If emptying fails, no insert is attempted and the result is
    ''' False.
    ''' </summary>
    Friend Function Inserta_lista_en_PIFI_TestTable(ByVal lista As List(Of Alumno)) As Boolean
        If Not Elimina_Datos_PIFI_TestTable_BD() Then Return False
        If lista Is Nothing Then Return True
        If lista.Count = 0 Then Return True
        Dim dt As DataTable = CrearDataTableAlumnos(lista)
        Return ConsultasSQL.InsertarDatosPIFITestable(dt)
    End Function

    ''' <summary>
    ''' Rows.Add matches values to columns by position, so its argument order must follow the column
    ''' order declared here. The three cohort flags land in Integer columns.
    ''' </summary>
    Private Function CrearDataTableAlumnos(lista As List(Of Alumno)) As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("clave_unica", GetType(Integer))
        dt.Columns.Add("edo", GetType(String))
        dt.Columns.Add("bajaxcohorte", GetType(Integer))
        dt.Columns.Add("tituladoxcohorte", GetType(Integer))
        dt.Columns.Add("egresadoxcohorte", GetType(Integer))
        dt.Columns.Add("grado", GetType(String))

        For Each alumno As Alumno In lista
            dt.Rows.Add(alumno.claveUnica, alumno.estado, alumno.Bajaxcohorte,
                    alumno.Tituladoxcohorte, alumno.Egresadoxcohorte, alumno.Grado)
        Next

        Return dt
    End Function
    ''' <summary>
    ''' Success means the first cell of the query's first row equals 1. Any other value, no rows,
    ''' Nothing or a SqlException yields False. The Return 1 becomes True through the Boolean return
    ''' type.
    ''' </summary>
    Private Function Elimina_Datos_PIFI_TestTable_BD() As Boolean
        Try
            Dim DT_ELIMINACION As DataTable = ConsultasSQL.EliminarDatosPIFITestable
            If DT_ELIMINACION IsNot Nothing Then 'Vaciar la tabla PIFI_TestTable
                If DT_ELIMINACION.Rows.Count > 0 Then
                    If DT_ELIMINACION.Rows(0).Item(0) = 1 Then
                        DT_ELIMINACION.Dispose() : DT_ELIMINACION = Nothing
                        Return 1
                    End If
                    DT_ELIMINACION.Dispose() : DT_ELIMINACION = Nothing
                End If
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Linear search that stops at the first row whose trimmed clave_unica equals the argument. The
    ''' argument itself is not trimmed, so callers pass an already trimmed key. On a match, sexo
    ''' gets the first character of the column and carrera the trimmed career key. With no match or
    ''' a Nothing table they are reset to "N" and "", so values from an earlier call never carry
    ''' over.
    ''' </summary>
    Friend Function Busca_ClaveUnica_AlumnosCarreras(clave_unica As String, DT_ALUM_CARRERAS As DataTable, ByRef sexo As Char, ByRef carrera As String)
        Dim i As Integer
        If DT_ALUM_CARRERAS IsNot Nothing Then      'revision1314componAcum
            For i = 0 To DT_ALUM_CARRERAS.Rows.Count - 1
                If clave_unica = CStr(DT_ALUM_CARRERAS.Rows(i).Item("clave_unica")).Trim Then
                    sexo = CStr(DT_ALUM_CARRERAS.Rows(i).Item("sexo"))
                    carrera = CStr(DT_ALUM_CARRERAS.Rows(i).Item("clave_carrera")).Trim
                    Return True
                End If
            Next
        End If
        sexo = "N"
        carrera = ""
        Return False
    End Function

    ''' <summary>
    ''' Counts one more student in the (carrera, sexo, indicador) bucket, creating the list if it is
    ''' Nothing; the caller sees the new list through ByRef. Buckets keep the order of first
    ''' appearance: calls with (A,F), (A,F), (B,M) leave [A F 2, B M 1]. Always returns True.
    ''' </summary>
    Friend Function Inserta_Lista_CarrxSex(ByVal carrera As String, ByVal sexo As Char, ByVal indicador As String, ByRef lista_carrxsex As ArrayList) As Boolean
        If lista_carrxsex Is Nothing Then
            lista_carrxsex = New ArrayList()
            'Reserva espacio en memoria
            lista_carrxsex.Add(New CARRXSEX(carrera, sexo, 1, indicador))
        Else
            If lista_carrxsex.Count > 0 Then
                'Busca Si la carrera ya esta en el arreglo
                Dim Item As CARRXSEX : Item = Nothing
                For i As Int16 = 0 To lista_carrxsex.Count - 1
                    If (DirectCast(lista_carrxsex(i), CARRXSEX).carrera = carrera AndAlso
                       DirectCast(lista_carrxsex(i), CARRXSEX).sexo = sexo AndAlso
                        DirectCast(lista_carrxsex(i), CARRXSEX).indicador = indicador) Then
                        Item = DirectCast(lista_carrxsex(i), CARRXSEX)
                        ' The item read from the ArrayList is an unboxed copy. The incremented
                        ' copy is therefore removed and reinserted at the same index, which stores
                        ' the new count without changing the order.
                        lista_carrxsex.RemoveAt(i)
                        Item.cont += 1
                        lista_carrxsex.Insert(i, Item)
                        Return True 'Ya no necesita agregar, ya que lo encontro salta del loop
                    End If
                Next
                'Si no salio del if, no encontro una coincidencia y por tanto se agrega al final
                lista_carrxsex.Add(New CARRXSEX(carrera, sexo, 1, indicador))
            Else
                'Agrega por primera vez a la carrera y al sexo
                lista_carrxsex.Add(New CARRXSEX(carrera, sexo, 1, indicador))
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True when ConsultasSQL reports zero or more. A negative result or a SqlException
    ''' returns False. The 1 and 0 are converted to Boolean.
    ''' </summary>
    Friend Function PIFI_Reporte_IndicadoresEducativos_Inserta_BD(ByVal indicador As String, ByVal fecha As Date, ByVal entero As Integer, decimales As Double, ByVal idReporte As Int64, ByVal carrera As String, ByVal sexo As Char, ByVal esFecha As Boolean, grado As Char) As Boolean
        Try
            If ConsultasSQL.InsertaReporteIndicadoresEducativos(indicador, fecha, entero, decimales, idReporte, carrera, sexo, esFecha, grado) >= 0 Then Return 1
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Existence check on the trimmed clave_unica column; a Nothing table or no match returns
    ''' False.
    ''' </summary>
    Friend Function Busca_ClaveUnica_Kardex(clave_unica As String, DT_KARDEX As DataTable)
        Dim i As Integer
        If DT_KARDEX IsNot Nothing Then      'revision1314componAcum
            For i = 0 To DT_KARDEX.Rows.Count - 1
                If clave_unica = CStr(DT_KARDEX.Rows(i).Item("clave_unica")).Trim Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Expects at least two result tables. The set is returned unless either table is empty or both
    ''' first cells hold "-1"; if only one holds "-1", the set is still returned. A rejected set is
    ''' disposed here before Nothing is returned.
    ''' </summary>
    Friend Function PIFI_Calcular_Informe_Rector_BD(grado As String, fechaiRector As Date, fechafRector As Date, id As Int64, nombreClave As String) As DataSet
        Try
            Dim DT_RECTOR As DataSet = ConsultasSQL.InformeRector(grado, fechaiRector, fechafRector, id, nombreClave)
            If DT_RECTOR IsNot Nothing Then
                If DT_RECTOR.Tables(0).Rows.Count > 0 AndAlso DT_RECTOR.Tables(1).Rows.Count > 0 Then
                    If DT_RECTOR.Tables(0).Rows(0).Item(0) = "-1" AndAlso DT_RECTOR.Tables(1).Rows(0).Item(0) = "-1" Then
                        'Encontro el beneficio de inscrito, pero no encontro el de activo en el sistema
                    Else
                        Return DT_RECTOR
                    End If
                End If
                DT_RECTOR.Dispose() : DT_RECTOR = Nothing
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error,
                    MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts, per career and sex, the students of grade claveGrado with estado "A" and
    ''' EgresadoxcohorteShort set, skipping any whose key is missing from DT_ALUM_CARRERAS. It then
    ''' inserts one "MEPAA" row per bucket with today's date and esFecha False. A Nothing or empty
    ''' list inserts nothing and returns True.
    ''' </summary>
    Friend Function Insertar_indicadores_lista_MEPAA(lista As List(Of Alumno), DT_ALUM_CARRERAS As DataTable, claveGrado As Char, id_pifi_reportexgeneracion As Int64) As Boolean
        Dim alumno As Alumno = Nothing
        Dim carrera As String = ""
        Dim sexo As Char
        Dim itemCARRXSEX As CARRXSEX
        itemCARRXSEX = Nothing
        Dim lista_carrxsex As New ArrayList
        If lista IsNot Nothing Then
            If lista.Count > 0 Then
                For ctas As Integer = 0 To lista.Count - 1
                    alumno = lista(ctas)
                    If alumno.estado = "A" AndAlso alumno.EgresadoxcohorteShort = True Then
                        If Busca_ClaveUnica_AlumnosCarreras(alumno.claveUnica, DT_ALUM_CARRERAS, sexo, carrera) = True Then
                            If alumno.Grado = claveGrado Then
                                '#Carreras de la Unidad
                                Inserta_Lista_CarrxSex(carrera, sexo, "MEPAA", lista_carrxsex)
                            End If
                        End If
                    End If
                Next
                ' lista_carrxsex was created above, so it is never Nothing here; only the count
                ' check decides whether rows are written.
                If lista_carrxsex IsNot Nothing Then
                    If lista_carrxsex.Count > 0 Then
                        For a As Int16 = 0 To lista_carrxsex.Count - 1
                            itemCARRXSEX = DirectCast(lista_carrxsex(a), CARRXSEX)
                            'MEPAA FSC
                            ' Counts go in entero with decimales -1, and percentage rows
                            ' elsewhere do the reverse. A failed insert stops the loop, but
                            ' rows already inserted stay.
                            If Not PIFI_Reporte_IndicadoresEducativos_Inserta_BD(itemCARRXSEX.indicador,
                                                                             Today.Date,
                                                                             itemCARRXSEX.cont,
                                                                             -1,
                                                                             id_pifi_reportexgeneracion,
                                                                             itemCARRXSEX.carrera,
                                                                             itemCARRXSEX.sexo, 0, claveGrado) Then
                                MessageBox.Show("Ocurrio un error, no se completaron los cálculos",
                                                "ERROR",
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Error)
                                Return False
                            End If
                        Next a
                    End If
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies the same filter, grouping and insertion as Insertar_indicadores_lista_MEPAA,
    ''' labelled "MELAA". A failed insert shows a message and returns False, and rows written before
    ''' it remain.
    ''' </summary>
    Friend Function Insertar_indicadores_lista_MELAA(ByVal lista_MELAA As List(Of Alumno), DT_ALUM_CARRERAS As DataTable, claveGrado As Char, id_pifi_reportexgeneracion As Int64) As Boolean
        Dim alumno As Alumno = Nothing
        Dim carrera As String = ""
        Dim sexo As Char
        Dim itemCARRXSEX As CARRXSEX
        itemCARRXSEX = Nothing
        Dim lista_carrxsex As New ArrayList
        If lista_MELAA IsNot Nothing Then
            If lista_MELAA.Count > 0 Then
                For ctas As Integer = 0 To lista_MELAA.Count - 1
                    alumno = lista_MELAA(ctas)
                    If alumno.estado = "A" AndAlso alumno.EgresadoxcohorteShort = True Then
                        If Busca_ClaveUnica_AlumnosCarreras(alumno.claveUnica, DT_ALUM_CARRERAS, sexo, carrera) = True Then

                            If alumno.Grado = claveGrado Then
                                '#Carreras de la Unidad
                                Inserta_Lista_CarrxSex(carrera, sexo, "MELAA", lista_carrxsex)
                            End If
                        End If
                    End If
                Next
                If lista_carrxsex IsNot Nothing Then
                    If lista_carrxsex.Count > 0 Then
                        For a As Int16 = 0 To lista_carrxsex.Count - 1
                            itemCARRXSEX = DirectCast(lista_carrxsex(a), CARRXSEX)
                            If Not PIFI_Reporte_IndicadoresEducativos_Inserta_BD(itemCARRXSEX.indicador,
                                                                                 Today.Date,
                                                                                 itemCARRXSEX.cont,
                                                                                 -1,
                                                                                 id_pifi_reportexgeneracion,
                                                                                 itemCARRXSEX.carrera,
                                                                                 itemCARRXSEX.sexo, 0, claveGrado) Then
                                MessageBox.Show("Ocurrio un error, no se completaron los cálculos",
                                                "ERROR",
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Error)
                                Return False
                            End If
                        Next a
                    End If
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds one Alumno per key of grade claveGrado in DT_ALUM_CARR. Each gets estado "A" when its
    ''' key is in DT_ALUM_EGRESADOS and "R" otherwise. The "A" students who appear in
    ''' DT_ALUM_EGRESADOS for any cycle-period of DT_CICL_PER are then marked as graduated. If
    ''' DT_CICL_PER or DT_ALUM_CARR is Nothing, the result is an empty list; DT_ALUM_EGRESADOS is
    ''' read without a Nothing check when both are present.
    ''' </summary>
    Friend Function Inicia_Insercion_Lista_MELAA(DT_CICL_PER As DataTable, DT_ALUM_CARR As DataTable, DT_ALUM_EGRESADOS As DataTable, ByVal claveGrado As Char) As List(Of Alumno)
        'revision1314componAcum
        Dim lista As New HashSet(Of Alumno)
        If DT_CICL_PER IsNot Nothing AndAlso DT_ALUM_CARR IsNot Nothing Then
            ' Trimmed graduate keys go into a set, so each membership test below is a hash lookup
            ' rather than a table scan.
            Dim egresadosSet As HashSet(Of String) =
                New HashSet(Of String)(
                 From r As DataRow In DT_ALUM_EGRESADOS
                 Select CStr(r("clave_unica")).Trim())

            Dim clavesAlumnosCarrera As List(Of String) =
                (From r As DataRow In DT_ALUM_CARR
                Where r("clave_grado").ToString() = claveGrado.ToString()
                Select CStr(r("clave_unica")).Trim()).ToList()

            ' The cycle-period row is not read inside the inner loop, so every row repeats the
            ' same additions. The HashSet absorbs the repeats only as far as Alumno's equality
            ' treats them as equal.
            For Each row In DT_CICL_PER.Rows
                For Each ClaveUnicaAlumnoCarrera As String In clavesAlumnosCarrera
                    Inserta_lista_MELAA_METLAA(ClaveUnicaAlumnoCarrera, egresadosSet, claveGrado, lista)
                Next
            Next
            ' Runs after the list is built, since it only updates students already in it with
            ' estado "A".
            Calcula_Egreso_Informe_Rector_MELAA(DT_CICL_PER, DT_ALUM_EGRESADOS, lista)
        End If
        Return lista.ToList
    End Function

    Friend Sub Inserta_lista_MELAA_METLAA(claveUnica As String, egresados As HashSet(Of String), claveGrado As Char, ByRef lista As HashSet(Of Alumno))
        ' A Nothing set is tolerated here and makes every student "R".
        Dim estado As Char = If(egresados IsNot Nothing AndAlso egresados.Contains(claveUnica), "A"c, "R"c)
        lista.Add(New Alumno(claveUnica, estado, True, False, False, claveGrado))
    End Sub


    ''' <summary>
    ''' Unlike the MELAA builder, this takes every row of DT_ALUM_CARR regardless of grade and keeps
    ''' each row's own clave_grado. Graduation is decided by fecha_egreso falling within
    ''' fechai..fechaf. Neither table is checked for Nothing.
    ''' </summary>
    Friend Function Inicia_Insercion_Lista_MEPAA(ByVal DT_ALUM_CARR As DataTable,
             ByVal DT_ALUMNOS_EGRESADOS As DataTable, ByVal fechai As String, ByVal fechaf As String) As List(Of Alumno)

        Dim lista As New HashSet(Of Alumno)
        Dim egresadosSet As HashSet(Of String) = New HashSet(Of String)(From r As DataRow In DT_ALUMNOS_EGRESADOS.AsEnumerable Select CStr(r("clave_unica")).Trim)

        For Each row In DT_ALUM_CARR.Rows
            Dim clave_unica = row("clave_unica").ToString.Trim
            Dim grado = row("clave_grado").ToString
            Inserta_lista_MEPAA_MEPTAA(clave_unica, egresadosSet, grado, lista)
        Next
        Calcula_Egreso_Informe_Rector_MEPAA(DT_ALUMNOS_EGRESADOS, fechai, fechaf, lista)
        Return lista.ToList
    End Function

    ''' <summary>
    ''' egresadosSet must not be Nothing here, since Contains is called on it directly.
    ''' </summary>
    Friend Sub Inserta_lista_MEPAA_MEPTAA(clave_unica As String, egresadosSet As HashSet(Of String), grado As String, ByRef lista As HashSet(Of Alumno))
        Dim estado = If(egresadosSet.Contains(clave_unica), "A"c, "R"c)
        lista.Add(New Alumno(clave_unica, estado, True, False, False, grado))
    End Sub


    ''' <summary>
    ''' Marks with "E" each student of estado "A" that has a graduation row within the date range;
    ''' other students are left unchanged.
    ''' </summary>
    Friend Sub Calcula_Egreso_Informe_Rector_MEPAA(DT_ALUMNOS_EGRESADOS As DataTable, fechai As String, fechaf As String, ByRef lista As HashSet(Of Alumno))
        For Each item As Alumno In lista
            If item.estado = "A" AndAlso
                Busca_ClaveUnica_FechaEgreso(item.claveUnica,
                                             DT_ALUMNOS_EGRESADOS,
                                             fechai,
                                             fechaf) Then
                Actualiza_lista(item, "E")
            End If
        Next
    End Sub

    ''' <summary>
    ''' The range is inclusive at both ends, and the date strings are parsed by CDate under the
    ''' current culture. A key may appear in several rows; the first one inside the range returns
    ''' True. With fechai "01/01/2020", fechaf "31/12/2020" and a fecha_egreso of 15 June 2020 the
    ''' result is True. A key found only with dates outside the range gives False.
    ''' </summary>
    Friend Function Busca_ClaveUnica_FechaEgreso(clave_unica As String,
                                                 DT_ALUMNOS_EGRESADOS As DataTable,
                                                 fechai As String,
                                                 fechaf As String)

        Dim i As Integer
        If DT_ALUMNOS_EGRESADOS IsNot Nothing Then
            For i = 0 To DT_ALUMNOS_EGRESADOS.Rows.Count - 1
                If clave_unica = CStr(DT_ALUMNOS_EGRESADOS.Rows(i).Item("clave_unica")).Trim Then
                    'Sube a nivel sql
                    If ((CDate(DT_ALUMNOS_EGRESADOS.Rows(i).Item("fecha_egreso"))) >= (CDate(fechai))) AndAlso ((CDate(DT_ALUMNOS_EGRESADOS.Rows(i).Item("fecha_egreso"))) <= (CDate(fechaf))) Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' For each cycle-period row, scans every student and, for each one with estado "A", the whole
    ''' DT_EGRESADOS table. The work therefore grows with the product of the three sizes. A student
    ''' is marked once any cycle-period matches; later matches set the same flag again.
    ''' </summary>
    Friend Sub Calcula_Egreso_Informe_Rector_MELAA(DT_CICL_PER As DataTable, DT_EGRESADOS As DataTable, ByRef lista As HashSet(Of Alumno))
        For Each row In DT_CICL_PER.Rows 'Por cada ciclo-periodos
            Dim clave_cicloPivote As String = row("clave_ciclo_escolar")
            Dim periodoPivote As String = row("periodo")

            For Each item As Alumno In lista
                'Si el Alumno(Carrera) existe en la tabla kardex en el ciclo periodo
                If item.estado = "A" AndAlso
                    Busca_ClaveUnica_KardexcCicloPeriodo(item.claveUnica,
                                                         DT_EGRESADOS,
                                                        clave_cicloPivote,
                                                        periodoPivote) Then
                    Actualiza_lista(item, "E")
                End If
            Next 'Por cada lista
        Next 'Ha recorrido todos los ciclosPeriodos 
    End Sub

    ''' <summary>
    ''' Uses the same acceptance rule as PIFI_Calcular_Informe_Rector_BD. The set is returned unless
    ''' either of the first two tables is empty or both first cells are "-1". A rejected set is not
    ''' disposed here.
    ''' </summary>
    Friend Function PIFI_Calcular_TASAS_APARENTES_BD(ACOH As Int16, grado As Char, fechai_ultima_cohorte As Date, fechaf_ultima_cohorte As Date, fechai_año_actual As Date, fechaF_año_actual As Date, id As Int64, fechai_año_anterior As Date, fechaF_año_anterior As Date, fechai_año_sig As Date, fechaf_años_sig As Date) As DataSet
        Try 'Calcula TAES, TEMA, TEMAE, TASAP, TASA10 
            Dim dt_temaxgeneracion As DataSet = ConsultasSQL.CalcularTasasAparentes(ACOH, grado, fechai_ultima_cohorte, fechaf_ultima_cohorte, fechai_año_actual, fechaF_año_actual, id, fechai_año_anterior, fechaF_año_anterior, fechai_año_sig, fechaf_años_sig)
            If dt_temaxgeneracion IsNot Nothing Then
                If dt_temaxgeneracion.Tables(0).Rows.Count > 0 AndAlso dt_temaxgeneracion.Tables(1).Rows.Count > 0 Then
                    If dt_temaxgeneracion.Tables(0).Rows(0).Item(0) = "-1" AndAlso dt_temaxgeneracion.Tables(1).Rows(0).Item(0) = "-1" Then

                    Else
                        Return dt_temaxgeneracion
                    End If
                End If
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' True only for a row that matches the trimmed key, the cycle and the period at once. The
    ''' cycle and period cells are compared as objects against strings through late binding.
    ''' </summary>
    Private Function Busca_ClaveUnica_KardexcCicloPeriodo(clave_unica As String,
                                                          DT_KARDEX As DataTable,
                                                          ciclo As String,
                                                          periodo As String)
        Dim i As Integer
        If DT_KARDEX IsNot Nothing Then      'revision1314componAcum
            For i = 0 To DT_KARDEX.Rows.Count - 1
                If clave_unica = CStr(DT_KARDEX.Rows(i).Item("clave_unica")).Trim Then
                    If DT_KARDEX.Rows(i).Item("clave_ciclo_escolar") = ciclo AndAlso
                       DT_KARDEX.Rows(i).Item("periodo") = periodo Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns whatever the query yields, without checking for rows, unlike most of the other
    ''' dataset wrappers.
    ''' </summary>
    Friend Function PIFI_Regresa_BecasOtorgadas_BD(ByVal fecha_cohorte As Date) As DataSet
        Try
            Dim DT_BECAS_OTORG As DataSet = ConsultasSQL.RegresaBecasOtorgadas(fecha_cohorte)
            If DT_BECAS_OTORG IsNot Nothing Then
                Return DT_BECAS_OTORG
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' For each career-sex row of DT, inserts the scholarship count. It then finds the first
    ''' DT_MATRICULA row with the same career and sex and inserts the share no_becas / no_alumnos
    ''' under "%" plus indicador. For example, 3 scholarships over 40 students stores 0.075, a
    ''' fraction rather than a value times 100. A Nothing or empty DT_MATRICULA inserts nothing and
    ''' returns True. A row without a matching enrollment gets only the count.
    ''' </summary>
    Friend Function Calcular_BecaxIndicador(indicador As String, DT As DataTable, DT_MATRICULA As DataTable, grado As String, id_pifi_reportexgeneracion As Int64) As Boolean
        Dim Carrera As String = ""
        Dim sexo As String = ""
        'PIFI_BecasOtorgadas BD
        If DT_MATRICULA IsNot Nothing AndAlso
        DT_MATRICULA.Rows.Count > 0 Then
            If DT IsNot Nothing Then
                If DT.Rows.Count > 0 Then
                    For ctas As Int16 = 0 To DT.Rows.Count - 1

                        Carrera = DT.Rows(ctas).Item("clave_carrera")
                        ' The result of the count insert that follows is not checked, so only a
                        ' failed percentage insert stops the loop.
                        sexo = DT.Rows(ctas).Item("sexo")
                        'MEPAB FSC
                        PIFI_Reporte_IndicadoresEducativos_Inserta_BD(indicador, Today.Date, DT.Rows(ctas).Item("no_becas"), -1, id_pifi_reportexgeneracion, Carrera, sexo, 0, grado)

                        For ctr As Int16 = 0 To DT_MATRICULA.Rows.Count - 1
                            'MEM1
                            If Carrera = DT_MATRICULA.Rows(ctr).Item("clave_carrera") AndAlso
                           sexo = DT_MATRICULA.Rows(ctr).Item("sexo") Then
                                'porcentaje FSC
                                If Not PIFI_Reporte_IndicadoresEducativos_Inserta_BD("%" & indicador,
                                    Today.Date,
                                    -1,
                                    Format(DT.Rows(ctas).Item("no_becas") / DT_MATRICULA.Rows(ctr).Item("no_alumnos"), "##,##0.000"), id_pifi_reportexgeneracion, Carrera, sexo, 0, grado) Then
                                    MessageBox.Show("Ocurrio un error, no se completaron los cálculos %" & indicador,
                                                                                    "ERROR",
                                                                                    MessageBoxButtons.OK,
                                                                                    MessageBoxIcon.Error)
                                    Return False
                                End If
                                ' Stops at the first enrollment match, so later DT_MATRICULA rows
                                ' with the same career and sex are ignored.
                                Exit For
                            End If
                        Next ctr
                        ' Lets the form process pending messages between rows, keeping the
                        ' interface responsive during long runs.
                        Application.DoEvents()
                    Next ctas
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the dataset typed as Object and without a row check. A Nothing result or a
    ''' SqlException gives Nothing.
    ''' </summary>
    Friend Function PIFI_Regresa_MovilidadAcademica_BD(ByVal fecha_cohorte As Date)
        Try
            Dim DT_MOVILIDAD_ACADEMICA As DataSet = ConsultasSQL.RegresaMovilidadAcademica(fecha_cohorte)
            If DT_MOVILIDAD_ACADEMICA IsNot Nothing Then
                Return DT_MOVILIDAD_ACADEMICA
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Performs the same per-row count and percentage insertion as Calcular_BecaxIndicador. The
    ''' count insert is likewise unchecked, and a failed percentage insert stops the loop and
    ''' returns False.
    ''' </summary>
    Friend Function Calcular_BecaxIndicadorxNacional_o_Internacional(indicador As String, DT As DataTable, DT_MATRICULA As DataTable, grado As String, destino_nacional As Boolean, id_pifi_reportexgeneracion As Int64) As Boolean
        Dim Carrera As String = ""
        Dim sexo As String = ""
        If DT_MATRICULA IsNot Nothing AndAlso
        DT_MATRICULA.Rows.Count > 0 Then
            If DT IsNot Nothing Then
                If DT.Rows.Count > 0 Then
                    For ctas As Int16 = 0 To DT.Rows.Count - 1

                        Carrera = DT.Rows(ctas).Item("clave_carrera")
                        sexo = DT.Rows(ctas).Item("sexo")
                        'MEPAB FSC
                        PIFI_Reporte_IndicadoresEducativos_Inserta_BD(indicador, Today.Date, DT.Rows(ctas).Item("no_becas"), -1, id_pifi_reportexgeneracion, Carrera, sexo, 0, grado)
                        For ctr As Int16 = 0 To DT_MATRICULA.Rows.Count - 1
                            'MEM1
                            If Carrera = DT_MATRICULA.Rows(ctr).Item("clave_carrera") AndAlso
                           sexo = DT_MATRICULA.Rows(ctr).Item("sexo") Then
                                'porcentaje FSC 
                                If Not PIFI_Reporte_IndicadoresEducativos_Inserta_BD("%" & indicador,
                                    Today.Date,
                                    -1,
                                    Format(DT.Rows(ctas).Item("no_becas") / DT_MATRICULA.Rows(ctr).Item("no_alumnos"), "##,##0.000"), id_pifi_reportexgeneracion, Carrera, sexo, 0, grado) Then
                                    MessageBox.Show("Ocurrio un error, no se completaron los cálculos %" & indicador,
                                                                                    "ERROR",
                                                                                    MessageBoxButtons.OK,
                                                                                    MessageBoxIcon.Error)
                                    Return False
                                End If
                                Exit For
                            End If
                        Next ctr
                        Application.DoEvents()
                    Next ctas
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Stricter than the other dataset wrappers: the set is returned only when both of the first
    ''' two tables have rows and neither first cell is "-1". Anything else returns Nothing, and the
    ''' rejected set is not disposed.
    ''' </summary>
    Friend Function CalcularMIL_MNLCD(GCOH As Int16, grado As Char, FCOH As Date, id As Int64, COH As Double, ACOH As Int16, fechamat1 As Date, fechamat2 As Date, fechai_nil As Date, fechaf_nil As Date)
        Try
            Dim DT_NEO_MATRICULADORXGENERA As DataSet = ConsultasSQL.CalculaMIL_MNLC(GCOH, grado, FCOH, id, COH, ACOH, fechamat1, fechamat2, fechai_nil, fechaf_nil)
            If DT_NEO_MATRICULADORXGENERA IsNot Nothing Then
                If DT_NEO_MATRICULADORXGENERA.Tables(0).Rows.Count > 0 AndAlso DT_NEO_MATRICULADORXGENERA.Tables(1).Rows.Count > 0 Then
                    'count(clave_unica), @NeoMatriculadoxGeneracion, @GenNivelanterior
                    If DT_NEO_MATRICULADORXGENERA.Tables(0).Rows(0).Item(0) <> "-1" AndAlso DT_NEO_MATRICULADORXGENERA.Tables(1).Rows(0).Item(0) <> "-1" Then
                        Return DT_NEO_MATRICULADORXGENERA
                    End If
                End If
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.ToString, "ERROR",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1)
        End Try
        Return Nothing
    End Function
End Module
