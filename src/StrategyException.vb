''' <summary>
''' Base exception of the Strategy errors, whose constructors pass their arguments straight to
''' System.Exception. Its shared ComponerMensajeError builds a plain-text error report: the location
''' as module&gt;class&gt;function, the current UTC time, the deletion system, file details when a
''' file is given, then the process log and the error log, with a " ---- ---- " line between
''' sections.
''' </summary>
<Serializable()>
Public Class StrategyException
    Inherits System.Exception


    ''' <summary>
    ''' One lock shared by all callers, so that only one report is composed at a time across
    ''' threads.
    ''' </summary>
    Private Shared _componerMensajeErrorLock As Object = New Object()

    Public Shared Function ComponerMensajeError(fichero As IO.FileSystemInfo, sistemaDeBorradoUsado As SistemasDeBorrado, modulo As String, clase As String, funcion As String, logDelProceso As String, logDelError As String) As String
        Try
            SyncLock _componerMensajeErrorLock
                Using strWriterMensaje As New IO.StringWriter(Globalization.CultureInfo.CurrentCulture)
                    strWriterMensaje.WriteLine(" ---- ---- ")
                    strWriterMensaje.WriteLine("ERROR EN: >" & modulo & ">" & clase & ">" & funcion)
                    strWriterMensaje.WriteLine("FECHA (UTC)  : " & Date.UtcNow.ToString("u", Globalization.CultureInfo.CurrentCulture))
                    strWriterMensaje.WriteLine(" ---- ---- ")
                    ' NoRelevante, like a Nothing file below, prints a placeholder line for calls
                    ' from shared code that have no file context.
                    If sistemaDeBorradoUsado = SistemasDeBorrado.NoRelevante Then
                        strWriterMensaje.WriteLine("Sistemas de borrado: No es relevante. Funcion Shared")
                    Else
                        strWriterMensaje.WriteLine("Sistemas de borrado: {0}", sistemaDeBorradoUsado.ToString())
                    End If

                    If fichero Is Nothing Then
                        strWriterMensaje.WriteLine("Fichero: No es relevante. Funcion Shared")
                    Else
                        strWriterMensaje.WriteLine("Fichero:  {0}", fichero.FullName)
                        ' The size line appears only when IsArchive holds, and the DirectCast to
                        ' FileInfo relies on that; for example, 3000 bytes gives 3000/1024 = 2.93,
                        ' floored to 2 Kb.
                        If UtilFileSystemInfo.IsArchive(fichero) Then
                            Dim objFileInfoTmp As IO.FileInfo = DirectCast(fichero, IO.FileInfo)
                            strWriterMensaje.WriteLine("Tamaño:   {0} Bytes  ({1} Kb) ", objFileInfoTmp.Length, Math.Floor(objFileInfoTmp.Length / 1024))
                        End If
                        ' This is the flags enum text, such as "ReadOnly, Archive" when several
                        ' attributes are set.
                        strWriterMensaje.WriteLine("Atributos {0} ", fichero.Attributes.ToString())
                        strWriterMensaje.WriteLine(" ---Fechas ---- ")
                        ' These are UTC times, as the Z of the "u" pattern says. {0,20}
                        ' right-aligns each one in 20 characters.
                        strWriterMensaje.WriteLine("Creación:        {0,20}  ", fichero.CreationTimeUtc.ToString("u", Globalization.CultureInfo.CurrentCulture))
                        strWriterMensaje.WriteLine("Último acceso:   {0,20}  ", fichero.LastAccessTimeUtc.ToString("u", Globalization.CultureInfo.CurrentCulture))
                        strWriterMensaje.WriteLine("Última escritura {0,20}  ", fichero.LastWriteTimeUtc.ToString("u", Globalization.CultureInfo.CurrentCulture))

                    End If
                    strWriterMensaje.WriteLine(" ---- ---- ")
                    strWriterMensaje.WriteLine("Log del proceso")
                    strWriterMensaje.WriteLine(logDelProceso)

                    strWriterMensaje.WriteLine(" ---- ---- ")
                    strWriterMensaje.WriteLine("Log del Error")
                    strWriterMensaje.WriteLine(logDelError)

                    strWriterMensaje.WriteLine(" ---- ---- ")

                    strWriterMensaje.Flush()
                    ' The writer is flushed before ToString, and the Return inside Using still
                    ' disposes the writer after the text is taken.
                    Return strWriterMensaje.ToString

                End Using
            End SyncLock

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
    ''' <summary>
    ''' Passing Nothing as the message makes System.Exception fall back to its default message text.
    ''' </summary>
    Public Sub New(innerException As Exception)
        MyBase.New(Nothing, innerException)
    End Sub
    Public Sub New(message As String, innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
