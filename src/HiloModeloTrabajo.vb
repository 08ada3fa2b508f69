' Downloads the file at one URI into a given folder as a background task built on HiloBase, naming
' the local file after the last segment of the URI path. Every outcome except a Nothing URI is
' reported once through OnRunWorkerCompleted, with a log text built from GetPrefijoLog and
' GetIdentificacionHilo. Most error paths also send that text through OnInformeParcial first.
' TareasInicialesDelSubproceso runs before the work and TareasFinalesDelSubproceso after it.
' Dispose clears both fields before handing over to the base class.
Imports System.Net

Public Class HiloModeloTrabajo
    Inherits HiloBase

#Region "Atributos"

    ''' <summary>
    ''' Source address; when it is Nothing the task returns without downloading and without raising
    ''' any completion event.
    ''' </summary>
    Private _objUri As Uri
    ''' <summary>
    ''' Target folder; its FullName is read without a check, so Nothing ends in the general
    ''' Exception handler.
    ''' </summary>
    Private _objRutaDescargas As IO.DirectoryInfo

#End Region

    ' Constructor
    Public Sub New(objUri As Uri, objRutaDescargas As IO.DirectoryInfo)
        _objUri = objUri
        _objRutaDescargas = objRutaDescargas
    End Sub

    ' Te hereda de la clase HiloBase dos funcionalidades: OnRunWorkerCompleted para lanzar el evento y presentar loa resultados
    '                                                   OnInforParcial, para lanzar eventos parciales
    Protected Overrides Sub TareaRealQueHaceElsubproceso()

        TareasInicialesDelSubproceso()

        Dim objWebClient As WebClient = Nothing
        Dim nombreArchivoRuta As String = String.Empty

        ' Each Return inside this Try still runs the Finally block, so TareasFinalesDelSubproceso
        ' always follows TareasInicialesDelSubproceso.
        Try
            EstaLaTareaCompletada = False
            FechaStartProcesoUtc = DateTime.UtcNow
            If _objUri Is Nothing Then
                Return
            End If
            ' For a URI whose path is /docs/informe.pdf, Segments holds "/", "docs/" and
            ' "informe.pdf", and the last entry is appended to the folder path.
            nombreArchivoRuta = IO.Path.Combine(_objRutaDescargas.FullName, _objUri.Segments(_objUri.Segments.GetUpperBound(0)))
            objWebClient = New WebClient()
            objWebClient.DownloadFile(_objUri, nombreArchivoRuta)
            Dim textoCorrecto As String = String.Empty
            textoCorrecto = GetPrefijoLog(Util.Log.TipoLogE.Informacion) & GetIdentificacionHilo & "Se descargo la url: " & _objUri.AbsoluteUri
            ' Success carries the log text as Result, with no Error and Cancelled set to False.
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoCorrecto, Nothing, False))
            Return

        Catch ex As System.Security.SecurityException
            Dim textoError As String = GetPrefijoLog(Util.Log.TipoLogE.Error) & GetIdentificacionHilo & "**SecurityException** - El llamador no dispone del permiso requerido. " & System.Environment.NewLine & ex.Message
            OnInformeParcial(textoError)
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoError, New System.Security.SecurityException(textoError, ex), True))
            Return

        Catch ex As Threading.ThreadStateException
            Dim textoError As String = GetPrefijoLog(Util.Log.TipoLogE.Error) & GetIdentificacionHilo & "**ThreadStateException** - El subproceso que se va a anular está suspendido en este momento. " & System.Environment.NewLine & ex.Message
            OnInformeParcial(textoError)
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoError, New Threading.ThreadStateException(textoError, ex), True))
            Return

        Catch ex As Threading.ThreadAbortException
            Dim textoError As String = GetPrefijoLog(Util.Log.TipoLogE.Error) & GetIdentificacionHilo & "**ThreadAbortException** - Hilo detenido por el usuario. " & System.Environment.NewLine & ex.Message
            OnInformeParcial(textoError)
            ' An abort is reported as cancelled with no Error object, unlike the other error
            ' handlers, which wrap the exception.
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoError, Nothing, True))
            Return

        Catch ex As System.Net.WebException
            Dim textoError As String = String.Empty
            ' Download failures are logged at the Problema level as four lines framed by 40
            ' dashes. They skip OnInformeParcial and report Cancelled as False, with the wrapped
            ' WebException as Error.
            Dim prefijoLog As String = GetPrefijoLog(Util.Log.TipoLogE.Problema) & GetIdentificacionHilo
            Dim LogTexto As String = String.Empty
            textoError = System.Environment.NewLine
            LogTexto = prefijoLog & New String("-"c, 40)
            textoError &= LogTexto & System.Environment.NewLine
            LogTexto = prefijoLog & "En la descarga de la Url [" & _objUri.AbsoluteUri & "] "
            textoError &= LogTexto & System.Environment.NewLine
            LogTexto = prefijoLog & ex.Message
            textoError &= LogTexto & System.Environment.NewLine
            LogTexto = prefijoLog & New String("-"c, 40)
            textoError &= LogTexto
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoError, New Net.WebException(textoError, ex), False))
            Return

        Catch ex As Exception
            Dim textoError As String = GetPrefijoLog(Util.Log.TipoLogE.Error) & GetIdentificacionHilo & "**Exception** - Error no esperado. " & System.Environment.NewLine & ex.Message
            OnInformeParcial(textoError)
            OnRunWorkerCompleted(New System.ComponentModel.RunWorkerCompletedEventArgs(textoError, New System.Exception(textoError, ex), True))
            Return

        Finally

            ' The client is released on every path, including failures part way through
            ' DownloadFile.
            If objWebClient IsNot Nothing Then
                objWebClient.Dispose()
                objWebClient = Nothing
            End If

            nombreArchivoRuta = Nothing

            TareasFinalesDelSubproceso()

        End Try

    End Sub


#Region "IDisposable"

    Private _DisposedValueDerivada As Boolean ' Detectar llamadas redundantes

    ' Este Dispose se llama desde el Dispose de la clase base, para liberar los recursos propios 
    '     teniendo en cuenta la regla de liberar primero los recursos propios y de las clases derivadas 
    '     o hijas y despues los propios de la clase base
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The flag is set only when disposing is True, so a call with False clears the fields and
        ' calls the base class but can run again later.
        If Not Me._DisposedValueDerivada Then
            If disposing Then
                Me._DisposedValueDerivada = True
            End If

            '// Liberar los recursos que no son administrados.

            If _objUri IsNot Nothing Then
                _objUri = Nothing
            End If

            If _objRutaDescargas IsNot Nothing Then
                _objRutaDescargas = Nothing
            End If

            ' Liberar los recursos de la clase base // Liberar los recursos administrados de la clase base
            MyBase.Dispose(disposing)

        End If

    End Sub


#End Region

End Class
