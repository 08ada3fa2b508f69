' User control that holds a chosen SistemasDeBorrado as text in TextBoxSistema. The text is filled
' by typing, by a selection dialog (Examinar button or double-click), or by the default button.
' ZSistemaBorrado parses the text back and flags the box through ErrorProvider1 on failure. Edits
' are re-raised as the control's own TextChanged event.
Option Infer Off

Imports BorradoSeguro2024.Util.Enumeraciones.UtilEnum

Public Class UCEscogeSistemaBorrado

    Private Sub ButtonExaminar_Click(sender As Object, e As EventArgs) Handles ButtonExaminar.Click
        Me.AccionExaminar()
    End Sub

    Public Event TextChanged As EventHandler(Of EventArgs)

    Private Sub TextBoxNombreFichero_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSistema.TextChanged
        ' Raised on every edit of the inner box, including programmatic sets through ZText or
        ' Text.
        RaiseEvent TextChanged(Me, New EventArgs)
    End Sub

    Private _FileSystemInfoABorrar As System.IO.FileSystemInfo
    Public Property ZValorFileStream() As System.IO.FileSystemInfo
        Get
            Return _FileSystemInfoABorrar
        End Get
        Set(value As System.IO.FileSystemInfo)
            _FileSystemInfoABorrar = value
        End Set
    End Property

    Public Sub ZClear()
        TextBoxSistema.Clear()
        Me.ZSetErrorClear()
    End Sub

    Public Sub ZSetErrorClear()
        Me.ZSetError(String.Empty)
    End Sub

    Public Sub ZSetError(mensajeError As String)
        Me.ErrorProvider1.SetError(Me.TextBoxSistema, mensajeError)
    End Sub

    Public Property ZText() As String
        Get
            Return TextBoxSistema.Text
        End Get
        Set(value As String)
            TextBoxSistema.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Redirects the control's Text to the text box, so setting Text fills the box.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return ZText
        End Get
        Set(value As String)
            ZText = value
        End Set
    End Property

    Public ReadOnly Property ZSistemaBorrado() As SistemasDeBorrado
        Get
            Dim resultado As SistemasDeBorrado = SistemasDeBorrado.None
            ' On a failed parse the getter has a side effect: it shows the error next to the box.
            If TryParse(ZText, resultado) = False Then
                ZSetError("PROBLEMAS - No se ha escogido ningun sistema de borrado")
                Return SistemasDeBorrado.None
            Else
                Return resultado
            End If
        End Get
    End Property

    Private Sub TextBoxSistema_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TextBoxSistema.MouseDoubleClick
        Me.AccionExaminar()
    End Sub

    Private Sub AccionExaminar()
        Using ucEscogeSistemaBorrado As FormUCEscogeSistemaBorradoDataTableDialog = New FormUCEscogeSistemaBorradoDataTableDialog()
            ' The dialog starts from the current text; only OK copies its value back, so Cancel
            ' leaves the box unchanged.
            ucEscogeSistemaBorrado.ZSistemaBorradoString = ZText
            If ucEscogeSistemaBorrado.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ZText = ucEscogeSistemaBorrado.ZSistemaBorradoString
            End If
            ucEscogeSistemaBorrado.Close()
            ucEscogeSistemaBorrado.Dispose()
        End Using
    End Sub

    Private Sub ButtonValorPorDefecto_Click(sender As Object, e As EventArgs) Handles ButtonValorPorDefecto.Click
        ' Writes the enum member's name, which ZSistemaBorrado can parse back.
        ZText = SistemasDeBorrado.DoD_5220_22_M.ToString
    End Sub

    ''' <summary>
    ''' True for both Nothing and an empty box; whitespace counts as not empty.
    ''' </summary>
    Public Function ZIsEmpry() As Boolean
        Return String.IsNullOrEmpty(ZText)
    End Function

End Class
