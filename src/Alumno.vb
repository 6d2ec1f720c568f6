''' <summary>
''' A student of the cohort lists. A class, so that Actualiza_lista marks the instance held in a list
''' or HashSet; two students are equal when their claveUnica is, so a HashSet drops repeats.
''' </summary>
Public Class Alumno
    Public Property claveUnica As String
    Public Property estado As Char
    Public Property Bajaxcohorte As Boolean
    Public Property Tituladoxcohorte As Boolean
    Public Property Egresadoxcohorte As Boolean
    Public Property Grado As Char

    ''' <summary>Egresadoxcohorte as a Short (True is -1), as the MELAA and MEPAA counts compare it.</summary>
    Public ReadOnly Property EgresadoxcohorteShort As Short
        Get
            Return CShort(Egresadoxcohorte)
        End Get
    End Property

    Public Sub New(claveUnica As String, estado As Char, baja As Boolean, titulado As Boolean, egresado As Boolean, grado As Char)
        Me.claveUnica = claveUnica
        Me.estado = estado
        Bajaxcohorte = baja
        Tituladoxcohorte = titulado
        Egresadoxcohorte = egresado
        Me.Grado = grado
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim otro = TryCast(obj, Alumno)
        Return otro IsNot Nothing AndAlso otro.claveUnica = claveUnica
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return If(claveUnica, "").GetHashCode()
    End Function
End Class
