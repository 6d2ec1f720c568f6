''' <summary>
''' The years and cut dates that Calcula_Año_Fecha_Cohorte works out for a cohort, both for a whole
''' and for a decimal cohort; the dates are "dd/MM/yyyy" strings.
''' </summary>
Public Class InformacionCOH
    Public yearEntero As Integer
    Public yearDecimal As Integer
    Public fechaCohorteBecas As String
    Public fechaCohorteEntero As String
    Public fechaCohorteDecimal As String
End Class
