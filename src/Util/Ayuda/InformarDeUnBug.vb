' Help-menu actions for the application. The bug-report action builds a mailto URI whose subject
' carries the application title and file version, then hands it to the shell so the default mail
' handler opens a new message. The other help actions only show an informational box. All members
' are shared, and every message box uses DefaultDesktopOnly.
Imports System
Imports System.Windows.Forms
Imports System.Diagnostics
Imports Microsoft.VisualBasic.ApplicationServices

Namespace Util.Ayuda
Friend NotInheritable Class InformarDeUnBug
    Private Sub New()

    End Sub
    Friend Shared Sub Informar()
        Dim appTitulo As String
        Dim appVersionInfo As FileVersionInfo = Nothing
        Dim appVersion As String = String.Empty

        ' An empty assembly title falls back to the assembly name without its extension, so the
        ' subject still names the program.
        If My.Application.Info.Title <> "" Then
            appTitulo = My.Application.Info.Title
        Else
            appTitulo = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        appVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        appVersion = appTitulo & " v" & appVersionInfo.FileVersion

        'Cuerpo del correo
        If My.Computer.Network.IsAvailable Then

            Dim direccionEmail As New System.Text.StringBuilder
            ' The mail is attempted only when a network is available; with none, a warning box is
            ' shown instead.
            direccionEmail.AppendFormat("mailto:soporte@borrado.example?subject=Bug o mejora en {0}", appVersion)

            ' UseShellExecute lets the registered handler open the mailto URI; the Using block
            ' disposes the Process object, not the mail program it started.
            Using proceso As New Process
                With proceso
                    .StartInfo.FileName = direccionEmail.ToString
                    .StartInfo.UseShellExecute = True
                    .StartInfo.CreateNoWindow = True
                    .Start()
                End With
            End Using
        Else
            Dim mensaje As String = "No hay conexion con internet "
            MessageBox.Show(mensaje, "PROBLEMA", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If
    End Sub
    ''' <summary>
    ''' Menu handlers: each only shows a fixed informational message.
    ''' </summary>
    Friend Shared Sub AccionDeMenuAyudaSoporteTecnico()
        Dim errorMessage As String

        errorMessage = "Pues no... no hay soporte técnico (de momento)"
        MessageBox.Show(errorMessage, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
    End Sub
    Friend Shared Sub AccionDeMenuAyudaContenidos()
        Dim errorMessage As String

        errorMessage = "Pues no... no hay ayuda [Contenidos] (de momento)"
        MessageBox.Show(errorMessage, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
    End Sub
    Friend Shared Sub AccionDeMenuAyudaAcercaDe()
        Dim errorMessage As String

        errorMessage = "Pues no... no hay ayuda [Acerca De...]  (de momento)"
        MessageBox.Show(errorMessage, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
    End Sub
    Friend Shared Sub AccionDeMenuAyudaInformarDeUnBUGOMejora()
        Informar()
    End Sub
End Class
End Namespace
