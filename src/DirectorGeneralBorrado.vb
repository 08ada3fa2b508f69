' Runs a secure deletion job for one DatosFicheroCarpetaABorrar in two stages, files first and
' then directories. The constructor creates an ExploradorDirectorios for the target.
' RunWorkerSincrono queues one HiloBorradoSeguroUnFichero per file on a ManejadorLanzadorHilos and
' prepares a ProcesoBorradoDirectorios for the directories. The file stage runs asynchronously,
' and its completion handler starts the directory stage, whose completion becomes this class's
' RunWorkerCompleted. Work, progress and completion events from both workers are written to an
' internal LogSencillo and re-raised, while an Iso8601Intervalo records when the run started.
Imports System.ComponentModel
Imports System.IO
Imports BorradoSeguro2024.Util.Fechas
Imports BorradoSeguro2024.Util.Log

<Serializable()> Friend Class DirectorGeneralBorrado
    Implements IDisposable
    Implements Util.Log.ILogSencillo
    Implements IIso8601Intervalo

    ''' <summary>
    ''' These events use BackgroundWorker argument types. Several handlers below forward their own
    ''' sender, so listeners of ProgressChanged and RunWorkerCompleted may receive an inner worker
    ''' rather than this object.
    ''' </summary>
    Public Event RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
    Public Event DoWork(sender As Object, e As DoWorkEventArgs)
    Public Event ProgressChanged(sender As Object, e As ProgressChangedEventArgs)

    Private _objExplorador As ExploradorDirectorios
    ''' <summary>
    ''' Created by the first RunWorkerSincrono and kept afterwards. WithEvents wires the handlers
    ''' below, so the manager must be assigned through this field for them to fire.
    ''' </summary>
    Private WithEvents _objManejadorHilosBorradoFicheros As ManejadorLanzadorHilos
    Private _objDatosABorrar As DatosFicheroCarpetaABorrar

    ''' <summary>
    ''' Assigned only when the explorer reports directories and stays Nothing otherwise;
    ''' SubprocesosPendientes checks it before use.
    ''' </summary>
    Private WithEvents _objManejadorBorradoDirectorios As ProcesoBorradoDirectorios

    ''' <summary>
    ''' Cache for SubprocesosIniciales, where 0 means not yet computed.
    ''' </summary>
    Private _subprocesosIniciales As Integer = 0

#Region "Propiedades"


    ''' <summary>
    ''' Before the first run no manager exists, so the manager type's default capacity is reported
    ''' instead.
    ''' </summary>
    Public ReadOnly Property HilosIniciales As Integer
        Get
            If _objManejadorHilosBorradoFicheros Is Nothing Then
                Return ManejadorLanzadorHilos.HilosCapacidadMaximaDefecto
            Else
                Return _objManejadorHilosBorradoFicheros.HilosCapacidadMaxima
            End If
        End Get
    End Property
    Public ReadOnly Property HilosVivos As Integer
        Get
            If _objManejadorHilosBorradoFicheros Is Nothing Then
                Return 0
            Else
                Return _objManejadorHilosBorradoFicheros.NumeroHilosVivos
            End If
        End Get
    End Property
    Public ReadOnly Property SubprocesosIniciales() As Integer
        Get
            ' A computed 0 looks the same as the unset state, so an empty job recomputes on every
            ' read. For example, with 5 files and 2 directories and no run started, the first read
            ' stores 7, and later reads keep returning 7 as work completes.
            If (_subprocesosIniciales = 0) Then
                If (_objManejadorHilosBorradoFicheros Is Nothing) Then
                    If (_objExplorador Is Nothing) Then
                        _subprocesosIniciales = 0
                    Else
                        _subprocesosIniciales = _objExplorador.FicherosCountValorInicial() + _objExplorador.DirectoriosCountValorInicial()
                    End If
                Else
                    _subprocesosIniciales = _objManejadorHilosBorradoFicheros.SubprocesosTotales
                End If
            End If

            Return _subprocesosIniciales
        End Get
    End Property
    Public ReadOnly Property SubprocesosPendientes() As Integer
        Get
            Dim resultadoFuncion As Integer = 0

            If (_objManejadorHilosBorradoFicheros Is Nothing) Then
                resultadoFuncion = 0
            ElseIf (_objManejadorBorradoDirectorios Is Nothing) Then
                resultadoFuncion = _objManejadorHilosBorradoFicheros.SubprocesosPendientesDeTratar + _objExplorador.DirectoriosCountValorInicial
            Else
                resultadoFuncion = _objManejadorHilosBorradoFicheros.SubprocesosPendientesDeTratar + _objManejadorBorradoDirectorios.PocesosPendientesDeTratar
            End If

            Return resultadoFuncion
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Only the explorer is created here; the thread manager and the directory worker are created
    ''' by RunWorkerSincrono.
    ''' </summary>
    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        _objDatosABorrar = objDatosFicheroCarpetaABorrar
        _objExplorador = New ExploradorDirectorios(_objDatosABorrar)
    End Sub


    Public Sub RunWorkerSincrono()

        ' The start of the interval is stamped before any event is raised, so the measured
        ' duration includes the queueing steps.
        SetFechaInicioIntervaloUtcNow()

        RaiseEvent DoWork(Me, New DoWorkEventArgs("Inicio proceso"))

        ' Missing data ends the run with a completion whose Cancelled is False, before any worker
        ' is created.
        If _objDatosABorrar Is Nothing Then
            RaiseEvent RunWorkerCompleted(Me, New RunWorkerCompletedEventArgs("Proceso terminado por falta de datos", Nothing, False))
            Exit Sub
        End If

        ' An existing manager is reused, so a second call adds to the same ColaHilos.
        If (_objManejadorHilosBorradoFicheros Is Nothing) Then
            _objManejadorHilosBorradoFicheros = New ManejadorLanzadorHilos

            _objManejadorHilosBorradoFicheros.WorkerReportsProgress = True
        End If

        If _objExplorador.FicherosCount > 0 Then

            LogWriteLine(" - Operación Poner en cola los Hilos - Iniciada ", Util.Log.TipoLogE.Informacion)

            Dim objFileInfo As FileInfo

            ' Each file gets its own worker object carrying the explorer's single SistemaBorrado,
            ' so every file in a run is wiped with the same method.
            For Each objFileInfo In _objExplorador.FicherosQueue
                _objManejadorHilosBorradoFicheros.ColaHilos.Enqueue(New HiloBorradoSeguroUnFichero(objFileInfo, _objExplorador.SistemaBorrado))
            Next

            ' Reported at 0 percent after queueing, so listeners can refresh totals that now
            ' include the queued threads.
            RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(0, "Actualización de los valores iniciales del proceso"))

            LogWriteLine(" - Operación Poner en cola los Hilos - Terminada ", Util.Log.TipoLogE.Informacion)

            LogWriteLine(" - Proceso de ejecución de Hilos     - Iniciado - ", Util.Log.TipoLogE.Informacion)

            LogWriteLine(New String("-"c, 70), Util.Log.TipoLogE.None)
        End If

        If _objExplorador.DirectoriosCount > 0 Then


            LogWriteLine(" - Operación Poner en cola los Directorios - Iniciada ", Util.Log.TipoLogE.Informacion)

            ' The directory worker is only prepared here. RunBorradoDirectorios starts it once the
            ' file stage has finished, or at once when there are no files.
            _objManejadorBorradoDirectorios = New ProcesoBorradoDirectorios(_objExplorador.DirectoriosQueue)

            LogWriteLine(" - Operación Poner en cola los Directorios - Terminada ", Util.Log.TipoLogE.Informacion)

            LogWriteLine(New String("-"c, 70), Util.Log.TipoLogE.None)
        End If


        ' When there are files, this call returns as soon as the manager starts asynchronously,
        ' and completion arrives later through the handlers. With no files, the directory stage
        ' runs synchronously inside this call.
        RunBorradoFicherosConHilos()

    End Sub
 

    Private Sub RunBorradoFicherosConHilos()

        If _objExplorador.FicherosCount > 0 Then
            LogWriteLine(" - Proceso de ejecución de Hilos Borrado de ficheros    - Iniciado - ", Util.Log.TipoLogE.Informacion)

            _objManejadorHilosBorradoFicheros.RunWorkerAsync()
        Else
            RunBorradoDirectorios()
        End If
    End Sub
    ''' <summary>
    ''' Both branches end in a RunWorkerCompleted for callers: raised here when there are no
    ''' directories, otherwise through the directory worker's completion handler.
    ''' </summary>
    Private Sub RunBorradoDirectorios()
        If _objExplorador.DirectoriosCount > 0 Then
            _objManejadorBorradoDirectorios.RunWorkerSincrono()
        Else
            RaiseEvent RunWorkerCompleted(Me, New RunWorkerCompletedEventArgs("Proceso terminado", Nothing, False))
        End If

    End Sub
    Private Sub _objManejadorHilosBorradoFicheros_Disposed(sender As Object, e As HilosInformacionProcesoEventArgs) Handles _objManejadorHilosBorradoFicheros.Disposed

    End Sub
    Private Sub _objManejadorHilosBorradoFicheros_DoWork(sender As Object, e As DoWorkEventArgs) Handles _objManejadorHilosBorradoFicheros.DoWork

        Me.LogWriteLine(e.Argument.ToString)

        ' The same DoWorkEventArgs object is forwarded, so callers see the manager's argument
        ' unchanged.
        RaiseEvent DoWork(Me, e)

    End Sub
    Private Sub _objManejadorHilosBorradoFicheros_InformeParcial(sender As Object, e As HilosInformacionProcesoEventArgs) Handles _objManejadorHilosBorradoFicheros.InformeParcial
        Me.LogWriteLine(e.TextoMensaje)

    End Sub

    Private Sub _objManejadorHilosBorradoFicheros_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles _objManejadorHilosBorradoFicheros.ProgressChanged

        LogWriteLine(e.UserState.ToString)

        RaiseEvent ProgressChanged(sender, e)
    End Sub

    ''' <summary>
    ''' When files exist, this handler alone starts the directory stage. A cancelled file stage is
    ''' forwarded as the final completion, and the directories are left untouched.
    ''' </summary>
    Private Sub _objManejadorHilosBorradoFicheros_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _objManejadorHilosBorradoFicheros.RunWorkerCompleted
        ' Result throws when the run was cancelled or failed, so it is read only after this check.
        If (e.Cancelled = True) Then
            RaiseEvent RunWorkerCompleted(sender, e)
            Exit Sub
        End If
        Me.LogWriteLine(e.Result.ToString)

        RunBorradoDirectorios()
    End Sub
    ''' <summary>
    ''' Directory DoWork is only logged here, not re-raised as the file stage's DoWork is.
    ''' </summary>
    Private Sub _objManejadorBorradoDirectorios_DoWork(sender As Object, e As DoWorkEventArgs) Handles _objManejadorBorradoDirectorios.DoWork
        Me.LogWriteLine(e.Argument.ToString)

    End Sub
    Private Sub _objManejadorBorradoDirectorios_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles _objManejadorBorradoDirectorios.ProgressChanged

        LogWriteLine(e.UserState.ToString)

        RaiseEvent ProgressChanged(sender, e)


    End Sub
    Private Sub _objManejadorBorradoDirectorios_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _objManejadorBorradoDirectorios.RunWorkerCompleted
        Dim textoMensajeTerminar As String = String.Empty

        ' The logged text comes from Error when the directory worker failed and from Result
        ' otherwise; the event args are forwarded unchanged in both cases.
        If (e.Error Is Nothing) Then
            textoMensajeTerminar = e.Result.ToString
        Else
            textoMensajeTerminar = e.Error.Message
        End If


        LogWriteLine(textoMensajeTerminar)
        RaiseEvent RunWorkerCompleted(sender, e)
    End Sub
#Region "ILogSencillo"

    ''' <summary>
    ''' Every ILogSencillo member below delegates to this instance, and its LogChanged is re-raised
    ''' with the inner log as sender.
    ''' </summary>
    Private WithEvents _logProceso As LogSencillo = New LogSencillo

    Private Sub InterfazLogSencilloDispose()
        ' Hacer el Dispose de la propiedad que implementa la interfaz ILogSencillo
        If _logProceso IsNot Nothing AndAlso _logProceso.IsDisposed = False Then
            _logProceso.Dispose()
        End If
    End Sub
    Public Event LogChanged As EventHandler(Of EventArgs) Implements ILogSencillo.LogChanged
    Private Sub LogProcesoLogChanged(sender As Object, e As EventArgs) Handles _logProceso.LogChanged
        RaiseEvent LogChanged(sender, e)
    End Sub


    Public Sub LogClear() Implements ILogSencillo.LogClear
        _logProceso.LogClear()
    End Sub
    Public ReadOnly Property LogToString As String Implements ILogSencillo.LogToString
        Get
            Return _logProceso.LogToString
        End Get


    End Property

    Public Function LogWrite(texto As String) As String Implements ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto)
    End Function
    Public Function LogWrite(texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto, prefijoLog)
    End Function
    Public Function LogWriteLine(texto As String) As String Implements ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto)
    End Function
    Public Function LogWriteLine(texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto, prefijoLog)
    End Function
#End Region

#Region "IIso8601Intervalo"

    ''' <summary>
    ''' Holds the run's start and end times; RunWorkerSincrono sets the start through
    ''' SetFechaInicioIntervaloUtcNow.
    ''' </summary>
    Private WithEvents _objIso8601Intervalo As Iso8601Intervalo = New Iso8601Intervalo
    Private Sub InterfazIntervaloDispose()
        If _objIso8601Intervalo IsNot Nothing AndAlso _objIso8601Intervalo.IsDisposed = False Then
            _objIso8601Intervalo.Dispose()
        End If
    End Sub

    Public Property FechaFinalIntervaloUtc As Date Implements IIso8601Intervalo.FechaFinalIntervaloUtc
        Get
            Return _objIso8601Intervalo.FechaFinalIntervaloUtc
        End Get
        Set(value As Date)
            _objIso8601Intervalo.FechaFinalIntervaloUtc = value
        End Set
    End Property
    Public Property FechaInicioIntervaloUtc As Date Implements IIso8601Intervalo.FechaInicioIntervaloUtc
        Get
            Return _objIso8601Intervalo.FechaInicioIntervaloUtc
        End Get
        Set(value As Date)
            _objIso8601Intervalo.FechaInicioIntervaloUtc = value
        End Set
    End Property

    Public ReadOnly Property Intervalo As TimeSpan Implements IIso8601Intervalo.Intervalo
        Get
            Return _objIso8601Intervalo.Intervalo
        End Get
    End Property

    Public Sub SetFechaFinalIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaFinalIntervaloUtcNow
        _objIso8601Intervalo.SetFechaFinalIntervaloUtcNow()
    End Sub
    Public Sub SetFechaInicioIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaInicioIntervaloUtcNow
        _objIso8601Intervalo.SetFechaInicioIntervaloUtcNow()
    End Sub
    Public Function WriteFechaFinalIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaFinalIntervaloIso8601
        Return _objIso8601Intervalo.WriteFechaFinalIntervaloIso8601
    End Function
    Public Function WriteFechaInicioIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaInicioIntervaloIso8601
        Return _objIso8601Intervalo.WriteFechaInicioIntervaloIso8601()
    End Function
    Public Function WriteInformeDuracionProceso() As String Implements IIso8601Intervalo.WriteInformeDuracionProceso
        Return _objIso8601Intervalo.WriteInformeDuracionProceso
    End Function
    Public Function WriteIntervalo() As String Implements IIso8601Intervalo.WriteIntervalo
        Return _objIso8601Intervalo.WriteIntervalo
    End Function

#End Region


#Region "Dispose"

    Public Event Disposed As EventHandler(Of EventArgs)
    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Not serialized, so a deserialized copy starts with False and can run its disposal again.
    ''' </summary>
    <NonSerialized()> Private _DisposedValue As Boolean
    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _DisposedValue
        End Get
    End Property
    ' El Dispose debe liberar todos los recursos. Así que nos aseguraremos aquí de que libera los recursos de los objetos a los que tiene acceso
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposes the interval and log helpers, each guarded by its own IsDisposed check, then
        ' raises Disposed; later calls do nothing beyond setting the flag.
        If Not _DisposedValue Then

            ' Hacer el Dispose de la propiedad que implementa la interfaz IIso8601Intervalo
            InterfazIntervaloDispose()
            InterfazLogSencilloDispose()

            OnDisposed()
        End If
        _DisposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código de limpieza en el método Dispose(disposing As Boolean).
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
