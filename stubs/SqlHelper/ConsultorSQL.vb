' Stand-in for the maker's SqlHelper data library, which no registry serves. It keeps only the
' members that ConsultasSQL calls and hands the work to MySqlConnector, against the MariaDB
' stand-in database of stubs/db.
Namespace Enumeradores
    Public Enum TipoResultado
        DataSet
        DataTable
        Entero
    End Enum
End Namespace

Public Class ConsultorSQL
    Public Property Conexion As String

    Public Sub New(conexion As String)
        Me.Conexion = conexion
    End Sub

    ''' <summary>
    ''' Runs the procedure (or text) with the dictionary's keys as parameter names; Nothing means no
    ''' parameters. Gives one table per result set, the first table, or the Integer selected.
    ''' </summary>
    Public Function Ejecutar(nombre As String, esProcedimiento As Boolean, tipo As TipoResultado, parametros As Dictionary(Of String, Object)) As Object
        Dim resultado As New DataSet()
        Using cn As New MySqlConnection(Conexion), cmd As New MySqlCommand(nombre, cn), adaptador As New MySqlDataAdapter(cmd)
            cmd.CommandType = If(esProcedimiento, CommandType.StoredProcedure, CommandType.Text)
            If parametros IsNot Nothing Then
                For Each parametro In parametros
                    cmd.Parameters.AddWithValue(parametro.Key, parametro.Value)
                Next
            End If
            adaptador.Fill(resultado)
        End Using
        Select Case tipo
            Case TipoResultado.Entero
                Return CInt(resultado.Tables(0).Rows(0)(0))
            Case TipoResultado.DataTable
                Return resultado.Tables(0)
            Case Else
                Return resultado
        End Select
    End Function

    ''' <summary>
    ''' Inserts every row of datos into tabla, each key of columnas a column of datos and its value
    ''' the column of tabla, in one transaction.
    ''' </summary>
    Public Function BulkInsert(tabla As String, datos As DataTable, columnas As Dictionary(Of String, String)) As Boolean
        Dim origen = columnas.Keys.ToList()
        Dim sql = "INSERT INTO `" & tabla & "` (`" & String.Join("`, `", columnas.Values) & "`) VALUES (" &
                  String.Join(", ", origen.Select(Function(c, i) "@p" & i)) & ")"
        Using cn As New MySqlConnection(Conexion)
            cn.Open()
            Using transaccion = cn.BeginTransaction(), cmd As New MySqlCommand(sql, cn, transaccion)
                For Each fila As DataRow In datos.Rows
                    cmd.Parameters.Clear()
                    For i = 0 To origen.Count - 1
                        cmd.Parameters.AddWithValue("@p" & i, fila(origen(i)))
                    Next
                    cmd.ExecuteNonQuery()
                Next
                transaccion.Commit()
            End Using
        End Using
        Return True
    End Function
End Class
