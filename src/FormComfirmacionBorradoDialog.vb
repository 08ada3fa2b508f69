''' <summary>
''' A confirmation dialog for deleting a file: OK is accepted only when the user has typed the word
''' "Borrar", in any mix of case, and the Cancel button closes it with Cancel. On load it clears
''' DialogResult and restores the saved window position and size from My.Settings. On closing it
''' writes the position and size back and saves them. The caller can set the message text through
''' ZMensaje before showing the dialog.
''' </summary>
Public Class FormComfirmacionBorradoDialog

    Public Property ZMensaje As String
        Get
            Return TextBoxAvisos.Text
        End Get
        Set(value As String)
            TextBoxAvisos.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Clearing DialogResult here means a result left over from an earlier showing of the same
    ''' instance is not reused.
    ''' </summary>
    Private Sub FormConfirmaBorrado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.DialogResult = System.Windows.Forms.DialogResult.None
        CargaDatosDeSettings()
    End Sub
    Private Sub FormConfirmaBorrado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        GuardaDatosEnSettings()
    End Sub

    Private Sub CargaDatosDeSettings()
        Try
            ' A saved Left of zero or less counts as no saved position, so the default placement
            ' is kept, including for a window that really sat at Left 0.
            If Convert.ToInt32(My.Settings.FormConfirmaBorrado_Left) > 0 Then
                Me.Left = My.Settings.FormConfirmaBorrado_Left
                Me.Top = My.Settings.FormConfirmaBorrado_Top
                Me.Width = My.Settings.FormConfirmaBorrado_Width
                Me.Height = My.Settings.FormConfirmaBorrado_Height
            End If
        Catch ce As Configuration.ConfigurationException
            My.Application.Log.WriteException(ce, TraceEventType.Warning, "Ocurrió durante el proceso de Lectura de datos de 'Settings' ")
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, "Ocurrió durante el proceso de Lectura de datos de 'Settings' ")
            ' Configuration errors are only logged, but any other exception is logged and then
            ' rethrown to the caller.
            Throw
        End Try
    End Sub
    Private Sub GuardaDatosEnSettings()
        Try
            ' When the window is maximized or minimized, only the RestoreBounds location is
            ' stored, so the last normal width and height saved earlier stay as they were.
            If Me.WindowState <> FormWindowState.Normal Then
                My.Settings.FormConfirmaBorrado_Left = Me.RestoreBounds.Left
                My.Settings.FormConfirmaBorrado_Top = Me.RestoreBounds.Top
            Else
                My.Settings.FormConfirmaBorrado_Left = Me.Left
                My.Settings.FormConfirmaBorrado_Top = Me.Top
                My.Settings.FormConfirmaBorrado_Width = Me.Width
                My.Settings.FormConfirmaBorrado_Height = Me.Height
            End If
            My.Settings.Save()
        Catch ce As Configuration.ConfigurationException
            My.Application.Log.WriteException(ce, TraceEventType.Warning, "Ocurrió durante el proceso de guardado de datos en 'Settings' ")
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, "Ocurrió durante el proceso de guardado de datos en 'Settings' ")
            Throw
        End Try

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Trimming and upper-casing lets input such as " borrar " match.
        If TextBoxBorrar.Text.Trim.ToUpper(Globalization.CultureInfo.CurrentCulture) = "BORRAR" Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else : TextBoxAvisos.BackColor = Color.Orange
            ' This warning replaces any message the caller set through ZMensaje.
            TextBoxAvisos.Text = "Si quieres borrar el fichero, escribe la palabra 'Borrar’ (no importa que este en mayúsculas o minúsculas o en una combinación de ambas)," &
                Environment.NewLine & " y después pulsa [Aceptar]." &
                Environment.NewLine & " El botón [Cancelar] detiene la operación de borrado"
            Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
