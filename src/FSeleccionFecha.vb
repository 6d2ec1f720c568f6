''' <summary>
''' Dialog that fills a combo box with the cohort's dates when it loads and selects the first one.
''' The caller reads fecha and Titulo after the dialog closes with OK.
''' </summary>
Friend Class FSeleccionFecha
    Private _fechasCohorte As FechasCohorte

    Public ReadOnly Property fecha As String
        Get
            ' Read this only after an OK result, because with no selection SelectedItem is
            ' Nothing.
            Return cbxFechaEntero.SelectedItem.ToString
        End Get
    End Property

    Public ReadOnly Property Titulo As String
        Get
            If cbxFechaEntero.SelectedIndex >= 0 Then
                ' The combo index is reused as the index into _fechasCohorte, which matches
                ' because items were added in Fechas order.
                Return _fechasCohorte.GetTextoCorte(cbxFechaEntero.SelectedIndex)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Friend Sub New(fechasCohorte As FechasCohorte)
        InitializeComponent()
        _fechasCohorte = fechasCohorte
    End Sub


    Private Sub FSeleccionFecha_Load(sender As Object, e As EventArgs) Handles Me.Load
        InicializarCbxFechaEntero()
    End Sub

    Private Sub InicializarCbxFechaEntero()
        cbxFechaEntero.Items.Clear()
        For Each fechaEntera As String In _fechasCohorte.Fechas
            cbxFechaEntero.Items.Add(fechaEntera)
        Next
        ' With an empty list SelectedIndex stays at -1, so Titulo returns empty and Aceptar gives
        ' Cancel.
        If cbxFechaEntero.Items.Count > 0 Then
            cbxFechaEntero.SelectedIndex = 0
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' OK tells the caller that fecha and Titulo hold a choice; with no dates there is none.
        Me.DialogResult = If(cbxFechaEntero.SelectedIndex >= 0, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Cancel)
        Me.Close()
    End Sub

End Class
