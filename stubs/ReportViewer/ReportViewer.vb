' Plain stand-in for the Microsoft ReportViewer control (a report renderer, which no registry here
' serves and which is not rebuilt). Only the members that the report windows call: it loads the
' program's embedded .rdlc, refuses a parameter that the report does not declare, and on
' RefreshReport shows the parameter values and the rows of the report's data set in a grid, or the
' error in their place.
Public Enum DisplayMode
    Normal
    PrintLayout
End Enum

Public Class ReportParameter
    Friend ReadOnly Name As String
    Friend ReadOnly Value As String

    Public Sub New(name As String, value As String)
        Me.Name = name
        Me.Value = value
    End Sub
End Class

Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class LocalReport
    Private _recurso As String
    Private _ensamblado As Assembly
    Friend ReadOnly Valores As New Dictionary(Of String, String)

    Public ReadOnly Property DataSources As New List(Of ReportDataSource)

    ''' <summary>The resource is looked up in the assembly that names it, as the real control does.</summary>
    Public Property ReportEmbeddedResource As String
        Get
            Return _recurso
        End Get
        <MethodImpl(MethodImplOptions.NoInlining)>
        Set(value As String)
            _recurso = value
            _ensamblado = Assembly.GetCallingAssembly()
        End Set
    End Property

    Friend Function Definicion() As XDocument
        Dim flujo = _ensamblado?.GetManifestResourceStream(_recurso)
        If flujo Is Nothing Then Throw New InvalidOperationException("No se encontró el informe incrustado '" & _recurso & "'.")
        Using flujo
            Return XDocument.Load(flujo)
        End Using
    End Function

    Friend Shared Function Nombres(definicion As XDocument, elemento As String) As List(Of String)
        Return definicion.Descendants().Where(Function(e) e.Name.LocalName = elemento).Select(Function(e) e.Attribute("Name").Value).ToList()
    End Function

    Public Sub SetParameters(parametros As IEnumerable(Of ReportParameter))
        Dim declarados = Nombres(Definicion(), "ReportParameter")
        Dim ajeno = parametros.FirstOrDefault(Function(p) Not declarados.Contains(p.Name))
        If ajeno IsNot Nothing Then Throw New ArgumentException("Se intentó establecer el parámetro '" & ajeno.Name & "', que el informe no declara.")
        For Each parametro In parametros
            Valores(parametro.Name) = parametro.Value
        Next
    End Sub
End Class

Public Class ReportViewer
    Inherits UserControl

    Private ReadOnly _encabezado As New Label With {.Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(6)}
    Private ReadOnly _filas As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public ReadOnly Property LocalReport As New LocalReport()
    Public Property ShowPromptAreaButton As Boolean

    Public Sub New()
        Controls.Add(_filas)
        Controls.Add(_encabezado)
    End Sub

    ''' <summary>The stand-in draws a single layout, whatever the mode.</summary>
    Public Sub SetDisplayMode(modo As DisplayMode)
    End Sub

    Public Sub RefreshReport()
        _filas.Rows.Clear()
        _filas.Columns.Clear()
        Try
            Dim definicion = LocalReport.Definicion()
            Dim conjunto = LocalReport.Nombres(definicion, "DataSet").First()
            Dim fuente = LocalReport.DataSources.FirstOrDefault(Function(d) d.Name = conjunto)
            If fuente Is Nothing Then Throw New InvalidOperationException("No se proporcionó el origen de datos '" & conjunto & "'.")
            _encabezado.Text = String.Join(Environment.NewLine,
                LocalReport.Nombres(definicion, "ReportParameter").Select(Function(p) p & ": " & If(LocalReport.Valores.ContainsKey(p), LocalReport.Valores(p), "")))
            Dim propiedades = ListBindingHelper.GetListItemProperties(fuente.Value).Cast(Of PropertyDescriptor)().ToList()
            For Each propiedad In propiedades
                _filas.Columns.Add(propiedad.Name, propiedad.DisplayName)
            Next
            For Each fila In ListBindingHelper.GetList(fuente.Value)
                _filas.Rows.Add(propiedades.Select(Function(p) p.GetValue(fila)).ToArray())
            Next
            _filas.Visible = True
            _encabezado.ForeColor = ForeColor
        Catch ex As Exception
            _filas.Visible = False
            _encabezado.ForeColor = Drawing.Color.Red
            _encabezado.Text = ex.Message
        End Try
    End Sub
End Class
