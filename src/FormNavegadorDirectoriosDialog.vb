''' <summary>
''' Dialog wrapper around UcNavegadorDirectorios1: OK and Cancel set DialogResult and close,
''' ZTextoSeleccionado reads and writes the embedded control's text, and GetTipoRecurso passes
''' straight through to UCNavegadorDirectorios.
''' </summary>
Public Class FormNavegadorDirectoriosDialog

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        ' Setting DialogResult before Close lets ShowDialog callers read which button ended the
        ' dialog.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Public Property ZTextoSeleccionado() As String
        Get
            Return UcNavegadorDirectorios1.ZText
        End Get
        Set(value As String)
            UcNavegadorDirectorios1.ZText = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so callers can classify a path without creating the dialog.
    ''' </summary>
    Public Shared Function GetTipoRecurso(unDirectorioOFichero As String) As TipoRecursoE
        Return UCNavegadorDirectorios.GetTipoRecurso(unDirectorioOFichero)
    End Function

End Class
