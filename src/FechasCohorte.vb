''' <summary>
''' The cut dates offered for a cohort, kept as "dd/MM/yyyy" strings in the order they are added.
''' </summary>
Public Class FechasCohorte
    Public ReadOnly Property Fechas As New List(Of String)

    Public Sub AddFechaCohorte(fecha As Date)
        Fechas.Add(fecha.ToString("dd/MM/yyyy"))
    End Sub

    ''' <summary>The report title for the cut at that index.</summary>
    Public Function GetTextoCorte(index As Integer) As String
        Return "INDICADORES EDUCATIVOS CON FECHA DE CORTE AL " & Fechas(index)
    End Function
End Class
