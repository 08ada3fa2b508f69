Imports System.ComponentModel
Imports System.Threading
Imports BorradoSeguro2024.Util

Public MustInherit Class HiloBase
    Implements IDisposable
    Implements IHilosLanzador
    Implements IAsyncResult

#Region " Tarea a realizar por el subproceso "


    ''' <summary>
    ''' Método / Operación / Tarea que realizará el subproceso
    ''' </summary>
    Protected MustOverride Sub TareaRealQueHaceElsubproceso()

#End Region


#Region " Para realizar el informe de procesamiento "


    ''' <summary>
    ''' Objeto de bloqueo compartido para evitar el acceso simultáneo a este método (Threads)
    ''' </summary>
    Private Shared ReadOnly _getPrefijoLogLook As Object = New Object()


#End Region


#Region " Contrato de Servicio,  indicaciones para clases heredades. "


    ''' <summary>
    ''' Evento que se lanza para informar de un texto parcial durante el proceso
    ''' </summary>
    Public Event InformeParcial As EventHandler(Of HilosInformacionProcesoEventArgs) Implements IHilosLanzador.InformeParcial


    Public Event Disposed As EventHandler(Of HilosInformacionProcesoEventArgs) Implements IHilosLanzador.Disposed

    ''' <summary>
    ''' Asociado al evento HiloStart
    ''' </summary>
    Public Event DoWork As EventHandler(Of DoWorkEventArgs) Implements IHilosLanzador.DoWork

    Public Event RunWorkerCompleted As EventHandler(Of RunWorkerCompletedEventArgs) Implements IHilosLanzador.RunWorkerCompleted


    ''' <summary>
    ''' OnProgressChanged prepends the identification again, so the resulting line contains it
    ''' twice.
    ''' </summary>
    Public Sub ReportProgress(percentProgress As Integer) Implements IHilosLanzador.ReportProgress
        Dim texto As String = Me.GetIdentificacionHilo
        Me.ReportProgress(percentProgress, texto)
    End Sub

    ''' <summary>
    ''' Unlike OnProgressChanged, which returns silently, this throws when reporting is off. A
    ''' userState of Nothing fails on ToString.
    ''' </summary>
    Public Sub ReportProgress(percentProgress As Integer, userState As Object) Implements IHilosLanzador.ReportProgress
        If _workerReportsProgress = False Then
            Throw New InvalidOperationException("La propiedad WorkerReportsProgress esta establecida con valor False. ")
        End If

        Me.OnProgressChanged(percentProgress, userState.ToString())
    End Sub


    Public Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs) Implements IHilosLanzador.ProgressChanged

    ''' <summary>
    ''' Reporting is on by default. When it is off, ReportProgress throws while OnProgressChanged
    ''' ignores the call. LogProcesoWrite and LogProcesoWriteLine report regardless.
    ''' </summary>
    Private _workerReportsProgress As Boolean = True
    Public Property WorkerReportsProgress As Boolean Implements IHilosLanzador.WorkerReportsProgress
        Get
            Return _workerReportsProgress
        End Get
        Set(value As Boolean)
            _workerReportsProgress = value
        End Set
    End Property

#End Region

#Region " Herramientas de Informe para heredar "


    ''' <summary>
    ''' Inicio del subproceso
    ''' </summary>
    ''' <remarks>
    ''' Tenemos el control de todos los subprocesos
    ''' </remarks>
    Protected Sub OnHiloStart()

        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        ' Each log line is prefix, then thread identification, then text. The event is raised
        ' before the line is appended to the log.
        Dim texto As String = Me.GetPrefijoLog(Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & " Start "

        'Informe de avance , progreso
        RaiseEvent DoWork(Me, New DoWorkEventArgs(texto))

        _SBLog.AppendLine(texto)

        'Para que se liberan los mensajes
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Siempre se lanza identifiacndo cuando finaliza el hilo 
    ''' </summary>
    ''' <param name="e">Objeto que describe el resultado de la operación.</param>
    Protected Sub OnRunWorkerCompleted(ByVal e As RunWorkerCompletedEventArgs)


        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        If _SBLog IsNot Nothing Then
            ' Reading e.Result throws InvalidOperationException when the args are marked
            ' cancelled. That case is swallowed below so RunWorkerCompleted still fires. Any other
            ' exception is rethrown, and then the event is not raised.
            Try
                ' Result is read only when Error is Nothing, because the Result getter throws when
                ' Error is set.
                If e.Error Is Nothing Then
                    'Todo ha sido fantastico el subhilo a funcionado MARAVILLOSAMENTE 


                    If e.Result Is Nothing Then
                        _SBLog.AppendLine("Terminado - Sin mensaje identificativo")
                    Else
                        _SBLog.AppendLine(e.Result.ToString)
                    End If

                Else
                    ' Ha Explotado el hilo voy a ver que pasa.
                    _SBLog.AppendLine(e.Error.Message)

                End If

            Catch ex As InvalidOperationException
                'quieren manipular el this

            Catch ex As Exception

                Throw
            End Try
        End If


        RaiseEvent RunWorkerCompleted(Me, e)

        'Para que se liberan los mensajes
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Protected Sub OnHiloDispose()

        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        Dim texto As String = Me.GetPrefijoLog(Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & " Eliminado "

        RaiseEvent Disposed(Me, New HilosInformacionProcesoEventArgs(texto))

        _SBLog.AppendLine(texto)

        'Para que se liberan los mensajes
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Protected Sub OnProgressChanged(progressPorcentaje As Integer, texto As String)
        If _workerReportsProgress = False Then
            Exit Sub
        End If

        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        Dim textoInternoIdentidades As String = Me.GetPrefijoLog(Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & texto

        'Informe de avance , progreso
        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(progressPorcentaje, textoInternoIdentidades))

        _SBLog.AppendLine(textoInternoIdentidades)

        'Para que se liberan los mensajes
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region


#Region " Herramientas de informe de Avance "


    ''' <summary>
    ''' Se lanza en mitad de la tarea
    ''' TEXTOS E INFORMACION PARCIAL
    ''' </summary>
    ''' <param name="textoInforme">Mensaje a mostrar en el informe parcial</param>
    ''' Para comunicar algo en medio del proceso
    Protected Sub OnInformeParcial(textoInforme As String)
        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        Dim texto As String = Me.GetPrefijoLog(Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & textoInforme

        'Informe de avance , progreso
        RaiseEvent InformeParcial(Me, New HilosInformacionProcesoEventArgs(texto))

        _SBLog.AppendLine(texto)

        'Para que se liberan los mensajes
        System.Windows.Forms.Application.DoEvents()
    End Sub


#End Region

#Region " Miembros del Hilo "


    Protected Property EstaLaTareaCompletada As Boolean = False

    ''' <summary>
    ''' Hilo en el que se ejecuta la tarea.
    ''' </summary>
    Private WithEvents _objHiloInterno As Thread = Nothing

    ''' <summary>
    ''' Objeto Thread que utilizamos dentro de la logica de esta clase
    ''' </summary>
    Public ReadOnly Property Thread As Thread
        Get
            Return _objHiloInterno

        End Get
    End Property


    ''' <summary>
    ''' Indica si la tarea está o no completada
    ''' </summary>
    Public ReadOnly Property IsTareaCompletada As Boolean Implements IHilosLanzador.IsTareaCompletada
        Get
            Return EstaLaTareaCompletada
        End Get
    End Property
    ''' <summary>
    ''' Indica si hay una operación en ejecución o no.
    ''' </summary>
    ''' <remarks>Indica si la tarea está o no completada</remarks>
    Public ReadOnly Property IsBusy As Boolean Implements IHilosLanzador.IsBusy
        Get
            Return Not EstaLaTareaCompletada
        End Get
    End Property
#End Region


#Region " Responsable de cuando se crea y cuando se termina Personalizacion del thread "
    Protected Sub New()
        _fechaStartProceso = DateTime.UtcNow
    End Sub


    Private _fechaStartProceso As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Inicio del hilo
    ''' </summary>
    Public Property FechaStartProcesoUtc As DateTime
        Get
            Return _fechaStartProceso
        End Get
        Set(value As DateTime)
            _fechaStartProceso = value
        End Set
    End Property

    Private _fechaStopProceso As DateTime = DateTime.MinValue
    ''' <summary>
    ''' La fecha en la que se completo el proceso 
    ''' Si es Minimal es porque no esta completo
    ''' </summary>
    Public Property FechaStopProcesoUtc As DateTime
        Get
            Return _fechaStopProceso
        End Get
        Set(value As DateTime)
            _fechaStopProceso = value
        End Set
    End Property

    ''' <summary>
    ''' El tiempo transcurrido desde el inicio del proceso o ,si ha terminado el proceso,la duración que ha tenido 
    ''' </summary>
    Public ReadOnly Property DuracionProceso As TimeSpan Implements IHilosLanzador.DuracionProceso
        Get
            ' Nothing returned as a TimeSpan is TimeSpan.Zero. The constructor sets the start, so
            ' MinValue is seen only if it is assigned through FechaStartProcesoUtc or after
            ' Dispose.
            If _fechaStartProceso = DateTime.MinValue Then
                Return Nothing
            End If


            Dim DuracionDelProceso As TimeSpan

            ' While the stop date is MinValue the value keeps growing with the clock. Example:
            ' start 10:00:00 and stop 10:01:30 give 00:01:30.
            If _fechaStopProceso = DateTime.MinValue Then
                'El sistema funcionando
                DuracionDelProceso = (DateTime.UtcNow - _fechaStartProceso)
            Else
                'Ya no funciona  entonces se muestra la duracion en la que se creo
                DuracionDelProceso = (_fechaStopProceso - _fechaStartProceso)
            End If

            Return DuracionDelProceso

        End Get
    End Property


    Public Function DuracionProcesoToString() As String Implements IHilosLanzador.DuracionProcesoToString


        Dim time As TimeSpan = DuracionProceso

        Dim sDuracion As String = String.Empty

        ' Examples: 90 seconds gives "           00:01:30". 1 day 2 h 3 min 4 s gives "  01 dia
        ' 02:03:04". 3 days gives "  03 dias  00:00:00". The leading spaces keep the clock part in
        ' the same column.
        Select Case time.Days
            Case Is < 1
                sDuracion = String.Format(Globalization.CultureInfo.CurrentCulture, _
                                "           {0,2:00}:{1,2:00}:{2,2:00}", _
                                time.Hours, time.Minutes, time.Seconds)
            Case 1
                sDuracion = String.Format(Globalization.CultureInfo.CurrentCulture, _
                                "  {0,2:00} dia   {1,2:00}:{2,2:00}:{3,2:00}", _
                                time.Days, time.Hours, time.Minutes, time.Seconds)

            Case Is > 1
                sDuracion = String.Format(Globalization.CultureInfo.CurrentCulture, _
                                "  {0,2:00} dias  {1,2:00}:{2,2:00}:{3,2:00}", _
                                time.Days, time.Hours, time.Minutes, time.Seconds)
        End Select

        Return sDuracion
    End Function

    Public Function DuracionProcesoGenerarInforme() As String Implements IHilosLanzador.DuracionProcesoGenerarInforme

        Dim strInstallInformation As String

        Using wr As New IO.StringWriter(Globalization.CultureInfo.CurrentCulture)
            wr.WriteLine("-------------------------------")
            wr.WriteLine("Proceso:")
            wr.WriteLine("Inicio    {0} ", _fechaStartProceso.ToString("u", Globalization.CultureInfo.CurrentCulture))
            ' Before completion the stop date is MinValue and prints as 0001-01-01 00:00:00Z. The
            ' "u" pattern is the same in every culture.
            wr.WriteLine("Final     {0} ", _fechaStopProceso.ToString("u", Globalization.CultureInfo.CurrentCulture))
            wr.WriteLine("Duración  {0} ", DuracionProcesoToString)
            wr.WriteLine("-------------------------------")

            wr.Flush()

            strInstallInformation = wr.ToString
        End Using

        Return strInstallInformation

    End Function
#End Region


#Region "Information de Proceso "


    ''' <summary>
    ''' All non-empty prefixes are 14 characters long so log lines stay aligned. Values outside the
    ''' enum throw InvalidEnumArgumentException.
    ''' </summary>
    Friend Shared Function GetPrefijoLog(ByVal tipoLog As Log.TipoLogE) As String

        'Evitar el acceso simultáneo por parte de otros procesos.
        SyncLock (_getPrefijoLogLook)

            Select Case tipoLog
                Case Log.TipoLogE.None
                    Return String.Empty
                Case Log.TipoLogE.Informacion
                    Return "Información.: "
                Case Log.TipoLogE.Problema
                    Return "Problema....: "
                Case Log.TipoLogE.Error
                    Return "Error.......: "
                Case Else
                    Throw New InvalidEnumArgumentException("tipoLog", tipoLog, GetType(Log.TipoLogE))
            End Select
        End SyncLock

    End Function

    ''' <summary>
    ''' Informe para el analisis. Este informe no se borrara hasta que todos los proyectos se eliminen
    ''' </summary>
    Private _SBLog As System.Text.StringBuilder = Nothing

    'Si se quiere dar informacion de como va el proceso.
    Protected Function LogProcesoWriteLine(ByVal progressPorcentaje As Integer, ByVal texto As String, ByVal tipoLog As Log.TipoLogE) As String
        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        Dim textoInternoIdentidades As String = String.Empty

        textoInternoIdentidades = Me.GetPrefijoLog(tipoLog) & Me.GetIdentificacionHilo & texto

        _SBLog.AppendLine(textoInternoIdentidades)

        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(progressPorcentaje, textoInternoIdentidades))

        System.Windows.Forms.Application.DoEvents()

        Return textoInternoIdentidades
    End Function
    ''' <summary>
    ''' Unlike LogProcesoWriteLine, this adds no line break and does not pump messages. Successive
    ''' calls join on one log line until a WriteLine call ends it.
    ''' </summary>
    Protected Function LogProcesoWrite(ByVal progressPorcentaje As Integer, ByVal texto As String, ByVal tipoLog As Log.TipoLogE) As String
        If _SBLog Is Nothing Then
            _SBLog = New Text.StringBuilder(512)
        End If

        Dim textoInternoIdentidades As String = String.Empty

        textoInternoIdentidades = Me.GetPrefijoLog(tipoLog) & Me.GetIdentificacionHilo & texto

        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(progressPorcentaje, textoInternoIdentidades))

        ' Logged after the event, the same order as the other report methods.
        _SBLog.Append(textoInternoIdentidades)

        Return textoInternoIdentidades
    End Function


    ''' <summary>
    ''' Todo lo que se ha hecho en el proceso 
    ''' INFORMACION DETALLE DE PROCESAMIENTO.
    ''' Si se quiere ver muchos datos en el informe
    ''' </summary>
    Public ReadOnly Property LogProceso As String
        Get

            If _SBLog Is Nothing Then
                Return String.Empty
            Else
                Return _SBLog.ToString()
            End If


        End Get
    End Property

#End Region

#Region " Errores "


    Private _SBError As System.Text.StringBuilder = Nothing

    Public ReadOnly Property LogErrores As String
        Get
            If _SBError Is Nothing Then
                Return String.Empty
            End If

            Return _SBError.ToString()
        End Get
    End Property


    'Ocurre cuando se esta ejecutando el hilo en si
    Protected Function OnHiloHayUnError(texto As String, ex As Exception) As String
        If _SBError Is Nothing Then
            _SBError = New Text.StringBuilder(512)
        End If

        Dim textoInternoIdentidades As String = String.Empty

        textoInternoIdentidades = Me.GetPrefijoLog(Log.TipoLogE.Error) & Me.GetIdentificacionHilo & texto & " - " & ex.Message

        _SBError.AppendLine(textoInternoIdentidades)


        ' Failure is reported straight to RunWorkerCompleted with Cancelled True, without going
        ' through OnRunWorkerCompleted. The message therefore lands only in the error log, not in
        ' LogProceso, and EstaLaTareaCompletada keeps its value. Reading Result on these args
        ' throws, so handlers must look at Error first.
        RaiseEvent RunWorkerCompleted(Me, New RunWorkerCompletedEventArgs(textoInternoIdentidades, ex, True))


        ' When this method was reached from Abort, this call returns at once because _abortEnCurso
        ' is still set.
        Abort()

        Return textoInternoIdentidades
    End Function

    ''' <summary>
    ''' El hilo ha fracasado  hay N veces un error Siempre sumando .
    ''' </summary>
    ''' <returns>Si tiene errores devolverá True en caso contrario dará False</returns>
    Public Function HayErrores() As Boolean Implements IHilosLanzador.HayErrores

        ' Only OnHiloHayUnError writes _SBError, so this becomes True after the first reported
        ' error and stays True until Dispose.
        If _SBError Is Nothing Then
            Return False
        End If

        If _SBError.Length > 0 Then
            Return True
        End If

        Return False

    End Function


#End Region

#Region " Apis "

    ''' <summary>
    ''' Si se llama de esta forma el efecto es como dibujar un elemento gráfico puro TODO es secuencial
    ''' </summary>
    Private _tareaHechaDeFormaAsicronaConUnHilo As Boolean = True

    ''' <summary>
    ''' en el caso de querere hacerlo de forma sicrona
    ''' </summary>
    Public Sub HacerElTrabajoSincrono()
        _tareaHechaDeFormaAsicronaConUnHilo = False
        Me.TareaRealQueHaceElsubproceso()

    End Sub

    ''' <summary>
    ''' Lanzar hilo con su propio hilo 
    ''' </summary>
    Public Sub HacerElTrabajoConUnHilo()

        _tareaHechaDeFormaAsicronaConUnHilo = True

        ' All events are raised on the thread that runs the task. Started this way, handlers run
        ' on the worker thread, not the form's thread.
        Dim objHiloStart As New ThreadStart(AddressOf Me.TareaRealQueHaceElsubproceso)

        _objHiloInterno = New Thread(objHiloStart)
        _objHiloInterno.Priority = ThreadPriority.AboveNormal
        ' _objHiloInterno is assigned just above, so the name carries the new thread's id. The
        ' date is the construction time, because TareasInicialesDelSubproceso only resets it once
        ' the task runs.
        _objHiloInterno.Name = String.Format(Globalization.CultureInfo.CurrentCulture, " {0}  Creado {1} - ", Me.GetIdentificacionHilo, _fechaStartProceso.ToString("u", Globalization.CultureInfo.CurrentCulture))
        _objHiloInterno.Start()

    End Sub

    ''' <summary>
    ''' Meant to be called by the subclass at the start of TareaRealQueHaceElsubproceso. Nothing in
    ''' this class calls it. It resets the start time, so the duration covers the task, not the time
    ''' since construction.
    ''' </summary>
    Protected Sub TareasInicialesDelSubproceso()
        EstaLaTareaCompletada = False
        _fechaStartProceso = DateTime.UtcNow

        Me.OnHiloStart()
    End Sub
    ''' <summary>
    ''' Completion and stop time are set before the event so handlers already see IsCompleted True
    ''' and the final duration.
    ''' </summary>
    Protected Sub TareasFinalesDelSubproceso()
        EstaLaTareaCompletada = True
        FechaStopProcesoUtc = DateTime.UtcNow

        Dim texto As String = Me.GetPrefijoLog(Log.TipoLogE.Informacion) & Me.GetIdentificacionHilo & " *Terminado* "

        Me.OnRunWorkerCompleted(New RunWorkerCompletedEventArgs(texto, Nothing, False))

    End Sub


    ''' <summary>
    ''' Obtiene la identificación del hilo actual para la identificación del proceso.
    ''' </summary>
    ''' <returns>Número de Hilo Actual</returns>
    Public ReadOnly Property GetIdentificacionHilo As String Implements IHilosLanzador.GetIdentificacionHilo
        Get
            Try
                If _objHiloInterno IsNot Nothing Then
                    ' The id is passed as a string, so the 000 part of the format has no effect
                    ' and only the width of 3 applies. Id 7 gives " - [Hilo id =   7] - ".
                    Return String.Format(Globalization.CultureInfo.CurrentCulture, " - [Hilo id = {0,3:000}] - ", _objHiloInterno.ManagedThreadId.ToString(Globalization.CultureInfo.CurrentCulture))
                Else
                    ' Before HacerElTrabajoConUnHilo runs, and always for inline runs, every log
                    ' line carries " --- " instead of an id.
                    Return " --- "
                End If
            Catch ex As Exception
                Return " --- "
            End Try
        End Get
    End Property
#End Region


#Region " Contrato de servicio Esto se jodera mas adelante "


    ''' <summary>
    ''' Lanza un hilo para que haga su tarea.
    ''' </summary>
    Public Sub Start() Implements IHilosLanzador.Start
        HacerElTrabajoConUnHilo()
    End Sub


    ''' <summary>
    ''' Lanza un hilo para que haga su tarea.
    ''' </summary>
    Public Sub RunWorkerAsync() Implements IHilosLanzador.RunWorkerAsync
        HacerElTrabajoConUnHilo()
    End Sub


    Public Function Get_objHiloInterno() As Threading.Thread Implements IHilosLanzador.Thread
        Return _objHiloInterno
    End Function

    ''' <summary>
    ''' Evita que un error dentro de Abort vuelva a llamar a Abort sin fin.
    ''' </summary>
    Private _abortEnCurso As Boolean = False

    'Nos puede salir mal.
    Public Sub Abort() Implements IHilosLanzador.Abort

        'Obtener la identificación del hilo actual para la identificación del proceso.
        If _objHiloInterno IsNot Nothing AndAlso Not _abortEnCurso Then

            Dim AbortIdentificacon As String = String.Empty

            ' Set before calling Abort because every exception except ThreadAbortException goes to
            ' OnHiloHayUnError, which calls Abort again. With the flag already set, that nested
            ' call returns at once instead of looping. The Finally clears it so a later Abort can
            ' run.
            _abortEnCurso = True
            Try
                'El hilo ha terminado o lo han parado 
                _fechaStopProceso = DateTime.UtcNow

                'Identificar la puntualización 
                AbortIdentificacon = Me.GetIdentificacionHilo() & " *** ABORT *** " & _fechaStopProceso

                _objHiloInterno.Abort(AbortIdentificacon)

            Catch ex1 As System.Security.SecurityException

                Me.OnHiloHayUnError(AbortIdentificacon & Environment.NewLine & "**SecurityException** - El llamador no dispone del permiso requerido. " & Environment.NewLine & ex1.Message, ex1)

            Catch ex2 As System.Threading.ThreadStateException

                Me.OnHiloHayUnError(AbortIdentificacon & Environment.NewLine & "**ThreadStateException** - El subproceso que se va a anular está suspendido en este momento. " & Environment.NewLine & ex2.Message, ex2)

            Catch ex3 As System.Threading.ThreadAbortException
                'No hago nada
            Catch ex4 As Exception
                Me.OnHiloHayUnError(AbortIdentificacon & Environment.NewLine & "**Exception** - Error no previsto en el proceso Abort " & Environment.NewLine & ex4.Message, ex4)
            Finally
                _abortEnCurso = False
            End Try

        End If

    End Sub

#End Region


#Region " Estado del hilo "


    ''' <summary>
    ''' Cancela la ejecución de una operación en segundo plano.
    ''' </summary>
    Public Sub CancelAsync() Implements IHilosLanzador.CancelAsync
        ' WorkerSupportsCancellation starts False, so it must be enabled before this call or it
        ' throws.
        If Not _workerSupportsCancellation Then
            Throw New InvalidOperationException("El valor de WorkerSupportsCancellation es false. Este subproceso no se puede cancelar")
        End If

        ' Set before Abort so CancellationPending is already True for any code that runs while the
        ' thread is being stopped.
        _cancellationPending = True

        Abort()
    End Sub
    ''' <summary>
    ''' Obtiene un valor que indica si la aplicación se ha solicitado para cancelar un proceso en segundo plano.
    ''' </summary>
    ''' <returns>true si la aplicación solicitado la cancelación de un subproceso en segundo plano</returns>
    Private _cancellationPending As Boolean = False

    Public ReadOnly Property CancellationPending As Boolean Implements IHilosLanzador.CancellationPending
        Get
            Return _cancellationPending
        End Get
    End Property


    ''' <summary>
    ''' Si este valor es true, el subproceso puede cancelarse.
    ''' </summary>
    Private _workerSupportsCancellation As Boolean = False
    Public Property WorkerSupportsCancellation As Boolean Implements IHilosLanzador.WorkerSupportsCancellation
        Get
            Return _workerSupportsCancellation
        End Get
        Set(value As Boolean)
            _workerSupportsCancellation = value
        End Set
    End Property

    ''' <summary>
    ''' Thread.IsAlive   Obtiene un valor que indica el estado de ejecución de este subproceso.
    ''' </summary>
    Public ReadOnly Property IsAlive As Boolean Implements IHilosLanzador.IsAlive
        Get
            If _objHiloInterno Is Nothing Then
                Return False
            ElseIf _objHiloInterno.IsAlive Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property ThreadState As Threading.ThreadState Implements IHilosLanzador.ThreadState
        Get
            If _objHiloInterno Is Nothing Then
                ' Unstarted is also returned for inline runs, which never create a thread.
                Return Threading.ThreadState.Unstarted
            End If

            Return _objHiloInterno.ThreadState
        End Get
    End Property

    'Nombre El hilo identificacion de hilos
    Public ReadOnly Property Name As String
        Get
            If _objHiloInterno Is Nothing Then
                Return "El Hilo tiene un valor Nothing"
            End If
            Return _objHiloInterno.Name
        End Get

    End Property

    ''' <summary>
    ''' obtener la identificacion del hilo
    ''' </summary>
    Public ReadOnly Property IdSubproceso As Integer
        Get
            If _objHiloInterno Is Nothing Then
                ' -1 means no thread has been created.
                Return -1
            End If

            Return _objHiloInterno.ManagedThreadId
        End Get
    End Property

    ''' <summary>
    ''' ha sido eliminado.
    ''' </summary>
    Private _disposedValue As Boolean

    Public ReadOnly Property IsDisposed As Boolean Implements IHilosLanzador.IsDisposed
        Get
            Return _disposedValue
        End Get
    End Property

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposedValue Then
            If disposing Then


                'OnDisposedEvent identificarlo en el informe que se elimina
                OnHiloDispose()

                'Si es true significa que le hemos indicado un Dispose
                _disposedValue = True

            End If

            ' liberar recursos finalizadores no administrados ( de memoria) 
            If _objHiloInterno IsNot Nothing Then
                ' After Dispose, LogProceso and LogErrores return empty strings, HayErrores
                ' returns False, and Name returns its Nothing message. The "Eliminado" line
                ' appended just above is discarded with the builder, so the Disposed event is the
                ' only place it survives.
                _objHiloInterno = Nothing
            End If


            If _SBError IsNot Nothing Then
                _SBError = Nothing
            End If


            If _SBLog IsNot Nothing Then
                _SBLog = Nothing
            End If

            ' Assigning Nothing sets these dates to DateTime.MinValue, so DuracionProceso then
            ' returns TimeSpan.Zero. Nothing on the Booleans below sets them to False.
            _fechaStartProceso = Nothing
            _fechaStopProceso = Nothing

            EstaLaTareaCompletada = Nothing
            _tareaHechaDeFormaAsicronaConUnHilo = Nothing

        End If


    End Sub

    ''' <summary>
    ''' Libere todos los recursos no administrados mediante esta clase.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Only Dispose(True) is called in this class, so the disposing branch always runs here and
        ' fires the Disposed event.
        Dispose(True)

        ' no cambie este código. Escriba el código de limpieza en el método Dispose(disposing As Boolean) anterior.
        GC.SuppressFinalize(Me)

    End Sub


#End Region

#Region " Heredado de IAsyncResult "


    ' Objeto definido por el usuario que califica o contiene información sobre la operación asincrónica.
    Public ReadOnly Property AsyncState As Object Implements IAsyncResult.AsyncState
        Get
            Return Me
        End Get
    End Property

    '   Obtiene un WaitHandle que se usa para sincronizar el objeto.
    Public ReadOnly Property AsyncWaitHandle As System.Threading.WaitHandle Implements IAsyncResult.AsyncWaitHandle
        Get
            Return Nothing
        End Get
    End Property

    ' Si la operación asincrónica se realizó sincrónicamente: True ; de lo contrario, false.
    Public ReadOnly Property CompletedSynchronously As Boolean Implements IAsyncResult.CompletedSynchronously
        Get
            Return Not _tareaHechaDeFormaAsicronaConUnHilo
        End Get
    End Property

    ' Si la operación asincrónica se ha completado: true; de lo contrario, false.
    Public ReadOnly Property IsCompleted As Boolean Implements IAsyncResult.IsCompleted
        Get
            Return EstaLaTareaCompletada
        End Get
    End Property

#End Region

End Class
