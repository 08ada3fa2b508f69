' Runs the deletion of one file as a HiloBase worker task. A constructor either takes a ready
' DatosFicheroCarpetaABorrar or builds one from a FileInfo and a SistemasDeBorrado, and stores it.
' When the task runs, TareaRealQueHaceElsubproceso passes that object to a new StrategyContexto
' and calls HacerTrabajoBorrarSeguro, all between TareasInicialesDelSubproceso and
' TareasFinalesDelSubproceso. It reports either a success log or a formatted log of the caught
' exception through OnRunWorkerCompleted. Dispose releases both the context and the data object.
Imports System.ComponentModel

Public Class HiloBorradoSeguroUnFichero
    Inherits HiloBase
    Implements IDatosFicheroCarpetaABorrar

    ''' <summary>
    ''' A new context is created on each run and kept here so that Dispose can release it.
    ''' </summary>
    Private _objEstrategiaContexto As StrategyContexto = Nothing
    ''' <summary>
    ''' Every constructor sets this through CrearObjetoDatosFicheroCarpetaBorrar, and the FullName,
    ''' SistemaDeBorradoUsado and GetObjetoDatosFicheroCarpetaABorrar members read it.
    ''' </summary>
    Private _objDatosFicheroCarpetaBorrar As DatosFicheroCarpetaABorrar = Nothing
    Public Sub New(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        MyBase.New()
        ' A Nothing argument throws here, so no worker exists without data to delete.
        If objDatosFicheroCarpetaABorrar Is Nothing Then
            Throw New ArgumentNullException("objDatosFicheroCarpetaABorrar", "*ArgumentException* El objeto DatosFicheroCarpetaABorrar tiene un valor 'Nothing'")
        End If
        CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaABorrar)
    End Sub
    Public Sub New(ByVal objFileInfo As IO.FileInfo, ByVal sistemaDeBorradoUsado As SistemasDeBorrado)
        MyBase.New()
        If objFileInfo Is Nothing Then
            Throw New ArgumentNullException("objFileInfo", "*ArgumentException* El objeto objFileInfo tiene un valor 'Nothing'")
        End If
        ' Builds the data object from the file and the chosen deletion system, then stores it the
        ' same way as the other constructor.
        Dim objDatosFicheroCarpetaBorrar As New DatosFicheroCarpetaABorrar(objFileInfo, sistemaDeBorradoUsado)

        CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaBorrar)
    End Sub

    ''' <summary>
    ''' On success it reports cancelled False with no error. SecurityException,
    ''' ThreadStateException, ThreadAbortException and any other Exception report cancelled True,
    ''' and all of them except ThreadAbortException wrap the log as the error. StrategyIOException
    ''' reports cancelled False with the error set. Only the four cancelled paths also send the log
    ''' to OnInformeParcial first.
    ''' </summary>
    Protected Overrides Sub TareaRealQueHaceElsubproceso()
        TareasInicialesDelSubproceso()
        Try
            Me.EstaLaTareaCompletada = False

            FechaStartProcesoUtc = Date.UtcNow

            ' The context is built from the stored data object, which the constructors guarantee
            ' is set.
            _objEstrategiaContexto = New StrategyContexto(GetObjetoDatosFicheroCarpetaABorrar)

            _objEstrategiaContexto.HacerTrabajoBorrarSeguro()

            Dim strLog As String = String.Empty
            ' For example, this gives the Informacion prefix, then the thread identification, then
            ' "Se Ha borrado [a.txt]".
            strLog = GetPrefijoLog(Util.Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & "Se Ha borrado [" & Me.FullName & "]"
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strLog, Nothing, False))
        Catch ex As System.Security.SecurityException
            Dim strLog As String = GetPrefijoLog(Util.Log.TipoLogE.Error) & Me.GetIdentificacionHilo & "**SecurityException** - El llamador no dispone del permiso requerido. " & Environment.NewLine & ex.Message
            Me.OnInformeParcial(strLog)
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strLog, New System.Security.SecurityException(strLog, ex), True))
        Catch ex As System.Threading.ThreadStateException
            Dim strLog As String = Me.GetPrefijoLog(Util.Log.TipoLogE.Error) & Me.GetIdentificacionHilo & "**ThreadStateException** - El subproceso que se va a anular está suspendido en este momento. " & Environment.NewLine & ex.Message
            Me.OnInformeParcial(strLog)
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strLog, New System.Threading.ThreadStateException(strLog, ex), True))
        Catch ex As System.Threading.ThreadAbortException
            Dim strLog As String = Me.GetPrefijoLog(Util.Log.TipoLogE.Error) & Me.GetIdentificacionHilo & "**ThreadAbortException** - Hilo detenido por el usuario. " & Environment.NewLine & ex.Message
            Me.OnInformeParcial(strLog)
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strLog, Nothing, True))
        Catch ex As StrategyIOException
            Dim strUltimaBarraMsg As String = String.Empty
            Dim strLog As String = GetPrefijoLog(Util.Log.TipoLogE.Problema) & Me.GetIdentificacionHilo
            Dim strMensaje As String = String.Empty
            strUltimaBarraMsg = Environment.NewLine
            ' Builds a framed block: a leading newline, then four lines that each start with the
            ' Problema prefix (a 40-dash rule, the file name, the exception message and another
            ' rule), with no newline after the last line.
            strMensaje = strLog & New String("-"c, 40)
            strUltimaBarraMsg &= strMensaje & Environment.NewLine

            strMensaje = strLog & "En el borrado del fichero [" & Me.FullName & "]"
            strUltimaBarraMsg &= strMensaje & Environment.NewLine

            strMensaje = strLog & ex.Message
            strUltimaBarraMsg &= strMensaje & Environment.NewLine

            strMensaje = strLog & New String("-"c, 40)
            strUltimaBarraMsg &= strMensaje
            ' The StrategyIOException constructor puts its fixed text ahead of this block, while
            ' ex keeps its own message as the inner exception.
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strUltimaBarraMsg, New StrategyIOException(strUltimaBarraMsg, ex), False))
        Catch ex As Exception
            Dim strLog As String = Me.GetPrefijoLog(Util.Log.TipoLogE.Error) & Me.GetIdentificacionHilo & "**Exception** - Error no esperado. " & Environment.NewLine & ex.Message
            Me.OnInformeParcial(strLog)
            Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(strLog, New System.Exception(strLog, ex), True))
        Finally
            ' Runs after success and after every caught failure alike.
            TareasFinalesDelSubproceso()
        End Try
    End Sub

#Region "Impementacion de Contrato IDatosFicheroCarpetaABorrar"
    Public ReadOnly Property FullName As String Implements IDatosFicheroCarpetaABorrar.FullName
        Get
            ' Returns an empty string instead of throwing when no data object is held;
            ' SistemaDeBorradoUsado below has no such check.
            If _objDatosFicheroCarpetaBorrar Is Nothing Then
                Return String.Empty
            Else
                Return _objDatosFicheroCarpetaBorrar.FullName
            End If
        End Get
    End Property
    Public ReadOnly Property SistemaDeBorradoUsado As SistemasDeBorrado Implements IDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado
        Get
            Return _objDatosFicheroCarpetaBorrar.SistemaDeBorradoUsado
        End Get
    End Property
    Public ReadOnly Property GetObjetoDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar Implements IDatosFicheroCarpetaABorrar.GetObjetoDatosFicheroCarpetaABorrar
        Get
            Return _objDatosFicheroCarpetaBorrar
        End Get
    End Property

    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(ByVal objetoFileSystem As IO.FileSystemInfo, sistemaDeBorradoUsado As SistemasDeBorrado)
        _objDatosFicheroCarpetaBorrar = New DatosFicheroCarpetaABorrar(objetoFileSystem, sistemaDeBorradoUsado)

    End Sub

    ''' <summary>
    ''' Keeps a reference to the caller's object, so disposing this worker also disposes that
    ''' object.
    ''' </summary>
    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) Implements IDatosFicheroCarpetaABorrar.CrearObjetoDatosFicheroCarpetaBorrar
        _objDatosFicheroCarpetaBorrar = objDatosFicheroCarpetaABorrar
    End Sub

#End Region

#Region "IDisposable"
    ' Para detectar llamadas redundantes
    Private _disposedValueDerivada As Boolean
    ' IDisposable
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The flag turns repeated Dispose calls into no-ops. Owned objects are disposed only when
        ' disposing is True, and the base class is disposed once.
        If Not Me._disposedValueDerivada Then
            If disposing Then
                If Not _objEstrategiaContexto Is Nothing Then
                    _objEstrategiaContexto.Dispose()
                End If
                If Not _objDatosFicheroCarpetaBorrar Is Nothing Then
                    _objDatosFicheroCarpetaBorrar.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)  '--> Por si haya que hacer un release de algún recurso esclusivo de las clase derivada 

        End If
        Me._disposedValueDerivada = True
    End Sub
#End Region
End Class
