''' <summary>
''' The report windows' DataSet: table PIFI_RegresaDatosReporte holds the indicator rows of one
''' report, filled by its table adapter.
''' </summary>
Public Class DataSet1
    Inherits DataSet

    Public ReadOnly Property PIFI_RegresaDatosReporte As New PIFI_RegresaDatosReporteDataTable()

    Public Sub New()
        DataSetName = "DataSet1"
        Tables.Add(PIFI_RegresaDatosReporte)
    End Sub

    Public Class PIFI_RegresaDatosReporteDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("PIFI_RegresaDatosReporte")
            Columns.Add("id_indicador", GetType(String))
            Columns.Add("clave_carrera", GetType(String))
            Columns.Add("sexo", GetType(String))
            Columns.Add("tipo_entero", GetType(Integer))
            Columns.Add("tipo_decimal", GetType(Decimal))
            Columns.Add("tipo_fecha", GetType(Date))
            Columns.Add("fecha", GetType(Integer))
            Columns.Add("grado", GetType(String))
        End Sub
    End Class
End Class

Namespace DataSet1TableAdapters
    Public Class PIFI_RegresaDatosReporteTableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean = True

        ''' <summary>Adds to dataTable the indicator rows of the latest report with these three values.</summary>
        Public Function Fill(dataTable As DataSet1.PIFI_RegresaDatosReporteDataTable, GCOH As Decimal?, grado As String, fecha_cohorte As Date?) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Dim filas As DataTable = ConsultasSQL.RegresaDatosReporte(GCOH, grado, fecha_cohorte)
            dataTable.Load(filas.CreateDataReader())
            Return filas.Rows.Count
        End Function
    End Class
End Namespace
