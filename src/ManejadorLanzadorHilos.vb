Imports System.ComponentModel
Imports System.Windows.Forms
Imports BorradoSeguro2024.Util.Fechas
Imports BorradoSeguro2024.Util.Interfaces
Imports BorradoSeguro2024.Util.Log
Imports BorradoSeguro2024.Util.Numeros.CalculosPorcentajes


''' <summary>
''' Runs a queue of IHilosLanzador jobs with at most HilosCapacidadMaxima running at once. A
''' slot is refilled each time a job finishes. The class exposes the same members as
''' BackgroundWorker and logs the start, end and duration of each run.
''' </summary>
Public Class ManejadorLanzadorHilos

    Implements IDisposable
    Implements IBackgroundWorker
    Implements ILogSencillo
    Implements IIso8601Intervalo


    ''' <summary>
    ''' This default is an upper bound, not a count: ReDim with 15 gives 16 slots, and
    ''' HilosCapacidadMaxima then reads 16.
    ''' </summary>
    Private Const _NUMERO_HILOS_DEFECTO As Integer = 15
    Private _NUMERO_HILOS_TRABAJO As Integer = _NUMERO_HILOS_DEFECTO

    Private _matrizHilos() As IHilosLanzador
    Private _colaHilos As System.Collections.Generic.Queue(Of IHilosLanzador) = Nothing
    Private _colaHilosElementosInicialesDeLaColaDeHilos As Integer = 0
    Private _nombreClase As String = String.Empty
    Private _estaLaTareaCompletada As Boolean = False

    Public Sub New()
        Me.New(_NUMERO_HILOS_DEFECTO, New System.Collections.Generic.Queue(Of IHilosLanzador)(), False)
    End Sub

    Public Sub New(numeroDeHilosLanzados As Integer)
        Me.New(numeroDeHilosLanzados, New System.Collections.Generic.Queue(Of IHilosLanzador)(), False)
    End Sub

    Public Sub New(colaHilos As System.Collections.Generic.Queue(Of IHilosLanzador))
        Me.New(_NUMERO_HILOS_DEFECTO, colaHilos, False)
    End Sub

    Public Sub New(numeroDeHilosLanzados As Integer, colaHilos As System.Collections.Generic.Queue(Of IHilosLanzador))
        Me.New(numeroDeHilosLanzados, colaHilos, False)
    End Sub


    ''' <summary>
    ''' Crea un objeto manejadorHilos que será el encargado de lanzar los 
    ''' diferentes hilos de que contendrá el proceso.
    ''' </summary>
    ''' <param name="numeroDeHilosLanzados">Tamaño de la matriz de hilos con tratamiento paralelo </param>
    ''' <param name="colaHilos">Matriz donde se irán cargando los diferentes hilos</param>
    ''' <remarks></remarks>
    Public Sub New(numeroDeHilosLanzados As Integer, colaHilos As System.Collections.Generic.Queue(Of IHilosLanzador), workerReportsProgress As Boolean)

        Me.HilosCapacidadMaxima = numeroDeHilosLanzados
        ' The ColaHilos property setter already sized the array to the same upper bound. This
        ' keeps the array sized even if that setter skipped the resize.
        ReDim Me._matrizHilos(_NUMERO_HILOS_TRABAJO)
        Me._colaHilos = New System.Collections.Generic.Queue(Of IHilosLanzador)()
        ' This must run before ColaHilos is assigned, because the ColaHilos setter copies
        ' WorkerReportsProgress onto every job already in the queue.
        Me.WorkerReportsProgress = workerReportsProgress
        Me.ColaHilos = colaHilos
    End Sub

    Public Property ColaHilos As System.Collections.Generic.Queue(Of IHilosLanzador)
        Get
            Return Me._colaHilos
        End Get
        Private Set(value As System.Collections.Generic.Queue(Of IHilosLanzador))
            Me._colaHilos = New System.Collections.Generic.Queue(Of IHilosLanzador)()
            ' The manager keeps the caller's queue object itself, so jobs the caller enqueues
            ' later are loaded too, and Abort empties the caller's queue.
            Me._colaHilos = value
            For Each objHilo As IHilosLanzador In Me._colaHilos
                If Not objHilo Is Nothing Then
                    objHilo.WorkerReportsProgress = Me.WorkerReportsProgress
                End If
            Next
        End Set
    End Property

#Region "Eventos Picados"

    Public Event InformeParcial As EventHandler(Of HilosInformacionProcesoEventArgs) Implements IBackgroundWorker.InformeParcial
    ''' <summary>
    ''' This is raised once, at the end of the first Dispose call.
    ''' </summary>
    Public Event Disposed As EventHandler(Of HilosInformacionProcesoEventArgs)
    Public Event DoWork As EventHandler(Of DoWorkEventArgs) Implements IBackgroundWorker.DoWork
    Public Event RunWorkerCompleted As EventHandler(Of RunWorkerCompletedEventArgs) Implements IBackgroundWorker.RunWorkerCompleted
    Public Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs) Implements IBackgroundWorker.ProgressChanged


#End Region
#Region " BackgroundWorker  "

    'Misma funcionalidad  que System.ComponenteModel.BackgroundWorker


#Region " Variables de BackgroundWorker  "

    'Misma funcionalidad que System.ComponenteModel.BackgroundWorker
    Private _workerReportsProgress As Boolean = False
    Private _isBusy As Boolean = False
    Private _cancellationPending As Boolean = False
    Private _workerSupportsCancellation As Boolean = False

#End Region
#Region " Métodos propios de BackgroudWorker  "

    ''' <summary>
    ''' Se encarga de informar del proceso de porcentaje realizado de un proceso.
    ''' Se camufla en otros parámetros: cuanto se ha avanzado, comentarios...
    ''' Se envía en argumento "userState" lo que se desee.
    ''' Surge el evento ProgressChanged
    ''' </summary>
    ''' <param name="progressPorcentaje" >Porcentaje de progreso realizado</param>
    ''' <param name="userState">cualquier objeto con información del usuario</param>
    ''' <remarks> Se genera el evento ProgressChanged</remarks>
    Public Overloads Sub ReportProgress(progressPorcentaje As Integer)
        ' With no userState, the text sent is the class name in the form " - [ id =
        ' ManejadorLanzadorHilos] - ".
        Dim objNombreClaseActual As String = " - [ id = " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & "] - "

        Me.ReportProgress(progressPorcentaje, objNombreClaseActual)
    End Sub

    Public Overloads Sub ReportProgress(progressPorcentaje As Integer, userState As Object) Implements IBackgroundWorker.ReportProgress

        ' This throws when reporting is off, as BackgroundWorker does. userState must not be
        ' Nothing, since ToString is called on it.
        If Not Me._workerReportsProgress Then
            Throw New InvalidOperationException("La propiedad WorkerReportsProgress esta establecida con valor False. ")
        End If


        Me.OnProgressChanged(progressPorcentaje, userState.ToString, TipoLogE.Informacion)

    End Sub

    ''' <summary>
    ''' Obtiene o establece un valor que indica si el objeto BackgroundWorker puede informar de su progreso.
    ''' </summary>
    ''' <value>true si el objeto BackgroundWorker admite notificaciones de progreso; en caso contrario, false. El valor predeterminado es false</value>
    ''' <remarks></remarks>
    Public Property WorkerReportsProgress As Boolean Implements IBackgroundWorker.WorkerReportsProgress
        Get
            Return Me._workerReportsProgress
        End Get
        Set
            Me._workerReportsProgress = Value
        End Set
    End Property

#End Region
#Region " Eventos de BackgroundWorker "

    ''' <summary>
    ''' Inic Proceso, establece la propiedad BackgroundWorker Busy y abre la información log  
    ''' </summary>
    ''' <remarks>
    ''' OcurreCuando se produce  RunWorkerAsync
    ''' </remarks>
    Protected Sub OnDoWork()

        ' Each LogWriteLine call writes to the process log and returns the line written. Those
        ' returned lines are collected here so that DoWork subscribers receive the whole
        ' header as the event argument.
        Using strWriter As New System.IO.StringWriter()

            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("El proceso arranca ", TipoLogE.Informacion))
            ' The "u" format writes a sortable UTC stamp ending in Z, so the current culture
            ' does not change its layout.
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("Fecha/Hora inicio ....................: " & System.DateTime.UtcNow.ToString("u", System.Globalization.CultureInfo.CurrentCulture), TipoLogE.Informacion))

            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("La matriz de Hilos tiene ............. [" & Me.HilosCapacidadMaxima & "] posiciones", TipoLogE.Informacion))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("El proceso tratará ................... [" & Me._colaHilosElementosInicialesDeLaColaDeHilos & "] Hilos ", TipoLogE.Informacion))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("El proceso puede cancelarse .......... [" & Me._workerSupportsCancellation & "] ", TipoLogE.Informacion))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("El proceso tiene reportes de progreso. [" & Me._workerReportsProgress & "] ", TipoLogE.Informacion))
            strWriter.Write(Me.CampoLogProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
            strWriter.Flush()

            RaiseEvent DoWork(Me, New DoWorkEventArgs(strWriter.ToString))

        End Using


    End Sub

    ''' <summary>
    ''' Informa 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub OnInformeParcial(sender As Object, e As HilosInformacionProcesoEventArgs)

        Me.CampoLogProceso.LogWriteLine(e.TextoMensaje)
        Try
            ' Only messages containing the literal "*Terminado*", asterisks included, are kept
            ' out of InformeParcial. Every message is still written to the log first.
            If e.TextoMensaje.IndexOf("*Terminado*") = -1 Then
                RaiseEvent InformeParcial(sender, e)
            End If
        Catch Ex As System.NullReferenceException

        Catch Ex As Exception
            Throw
        End Try


    End Sub


    ''' <summary>
    ''' Fin del proceso, establece la porpiedad BackGroudWorket Busy y 
    ''' envia la informacion del proceso en los argumentos 
    ''' </summary>
    ''' <remarks>Solo en este punto se elimina el objeto manejador de hilos </remarks>
    Protected Sub OnRunWorkerCompleted(result As Object, ex As Exception, cancelled As Boolean)

        ' A run ends once, as BackgroundWorker's does: the late completions of jobs that were
        ' aborted or cancelled find the run already closed.
        If Not Me._isBusy Then Return

        ' DisposeHilosDeMatriz returns True once no slot holds a job. Application.DoEvents
        ' lets queued UI messages and handlers run while this waits, so code in this class can
        ' be re-entered here.
        Do While Me.DisposeHilosDeMatriz() = False
            Application.DoEvents()
        Loop

        ' The end time must be stamped before WriteInformeDuracionProceso below, which reports
        ' the interval from start to end.
        Me.SetFechaFinalIntervaloUtcNow()

        Me._estaLaTareaCompletada = True
        ' IsBusy is cleared before RunWorkerCompleted is raised, so a handler of that event
        ' can call RunWorkerAsync again without getting the busy exception.
        Me._isBusy = False

        Dim strTexto As String
        If ex Is Nothing Then
            ' result is the finishing job or the text "Proceso terminado" and must not be
            ' Nothing, since ToString is called on it.
            strTexto = result.ToString()
        Else
            strTexto = result.ToString() & " - " & ex.Message
        End If

        Using strWriter As New System.IO.StringWriter()

            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine("El proceso finaliza ", TipoLogE.Informacion))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine(strTexto, TipoLogE.Informacion))
            strWriter.WriteLine(Me.CampoLogProceso.LogWriteLine(Me.WriteInformeDuracionProceso(), TipoLogE.Informacion))
            strWriter.Write(Me.CampoLogProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
            strWriter.Flush()

            RaiseEvent RunWorkerCompleted(Me, New RunWorkerCompletedEventArgs(strWriter.ToString, ex, cancelled))

        End Using

    End Sub

    ''' <summary>
    ''' Envía información del progreso del proceso.
    ''' </summary>
    ''' <param name="progressPorcentaje" >TextoMensaje con informacion a tratar</param> 
    ''' <param name="Texto">TextoMensaje con informacion a tratar</param>
    ''' <param name="tipoLog" >Tipo de log</param>
    ''' <remarks> Genera el evento ProgressChanged</remarks>
    Protected Sub OnProgressChanged(progressPorcentaje As Integer, Texto As String, tipoLog As TipoLogE)
        ' When reporting is off this is a silent no-op: nothing is logged and no event is
        ' raised. The logged line has the prefix plus text; the event text also has the class
        ' id between them.
        If Me._workerReportsProgress Then
            Dim strTexto As String = LogSencillo.LogGetPrefijo(tipoLog) & Texto
            Me.CampoLogProceso.LogWriteLine(strTexto)
            strTexto = LogSencillo.LogGetPrefijo(tipoLog) & Me.GetNombreClase & Texto
            RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(progressPorcentaje, strTexto))
        End If
    End Sub

#End Region


#Region "Eventos Manejadores en Matriz"


    ''' <summary>
    ''' Maneja el evento Disposed 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Se ejecuta en el contexto de los hilos.
    ''' * Sin seguridad de hilos 
    ''' * No puede peticionarse desde un hilo secundario el control de un formulario
    ''' </remarks>
    Private Sub DelegadoHiloDispose(sender As Object, e As HilosInformacionProcesoEventArgs)

        ' All job handlers share one Shared lock, so log writes coming from different jobs,
        ' and from different instances, do not interleave.
        SyncLock _objBloqueadorTodosDelegadosLook
            Me.CampoLogProceso.LogWriteLine(e.TextoMensaje)
        End SyncLock

    End Sub


    ''' <summary>
    ''' Maneja el evento DoWork 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Se ejecuta en el contexto de los hilos.
    ''' * Sin seguridad de hilos 
    ''' * No puede peticionarse desde un hilo secundario el control de un formulario
    ''' </remarks>
    Private Sub DelegadoHiloDoWork(sender As Object, e As DoWorkEventArgs)
        SyncLock _objBloqueadorTodosDelegadosLook
            Me.CampoLogProceso.LogWriteLine(e.Argument.ToString())
        End SyncLock
    End Sub

    Private Shared _objBloqueadorTodosDelegadosLook As Object = New Object
    ''' <summary>
    ''' This runs when a job finishes. It holds the Shared delegate lock and then takes the
    ''' Shared loading lock in CargaMatrizConHilos. Code that needs both locks must take them in
    ''' that order.
    ''' </summary>
    Private Sub DelegadoHiloRunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        SyncLock _objBloqueadorTodosDelegadosLook

            Dim Texto As String = "Terminado - Sin mensaje identificativo"

            Try
                If Not e Is Nothing Then

                    If e.Error Is Nothing Then

                        If e.Result Is Nothing Then
                            Texto = "Terminado - Sin mensaje identificativo"
                        Else
                            Texto = e.Result.ToString
                        End If
                    Else
                        Texto = "ERROR - " & e.Error.Message
                    End If

                End If

                Me.OnInformeParcial(sender, New HilosInformacionProcesoEventArgs(Texto))

                ' The run is closed here only when a job reports Cancelled. A normal finish is
                ' detected later by CargaMatrizConHilos once no slot holds a job.
                If e.Cancelled Then
                    ' Abort empties the queue and aborts live jobs only when the cancelled job
                    ' also carries an error.
                    If (Not e.Error Is Nothing) Then
                        Me.Abort()
                    End If
                    Me.OnRunWorkerCompleted(sender, e.Error, e.Cancelled)
                End If

            Catch ex As System.Exception
                Me.OnInformeParcial(sender, New HilosInformacionProcesoEventArgs(ex.Message))
                Me.OnRunWorkerCompleted(sender, ex, True)
            End Try

            ' Refilling runs after every finished job while the run is open. Once the run has
            ' been closed, above or earlier, no queued job is started.
            If Me._isBusy Then Me.CargaMatrizConHilos()

        End SyncLock
    End Sub

    Private Sub DelegadoProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        SyncLock _objBloqueadorTodosDelegadosLook
            Me.CampoLogProceso.LogWriteLine(e.UserState.ToString())
        End SyncLock
    End Sub

    Private Sub DelegadoInformeParcial(sender As Object, e As HilosInformacionProcesoEventArgs)
        SyncLock _objBloqueadorTodosDelegadosLook
            Me.CampoLogProceso.LogWriteLine(e.TextoMensaje)
        End SyncLock
    End Sub


#End Region
#Region " Métodos implmentados manualmente porque difieren de los métodos de BackgroundWorker "

    ''' <summary>Obtiene un valor que indica si la aplicación está ejecutando una operación en un subproceso en segundo plano.</summary>
    ''' <returns>true si la aplicación está ejecutando una operación en un subproceso en segundo plano; en caso contrario, false</returns>
    ''' <remarks>Se diferencia de BackgroundWorker en que el BackgeoundWorker se puede estar ejecutando con mas de un hilo de trabajo. </remarks>
    Public ReadOnly Property IsBusy As Boolean Implements IBackgroundWorker.IsBusy
        Get
            Return Me._isBusy
        End Get
    End Property


    ''' <summary>Inicia esta operación en un segundo subproceso.    </summary>
    ''' <remarks>
    ''' 1.Crea los Hilos a arrancar al reves del proceso aplicado al podio de un sorteo de atletismo
    '''  2.Se hace de menor a mayor, preparamos los hilos para cada cambio de médalla en sentido inverso, 
    '''    Es decir, se prepara la cola y se arranca primero el último 2º del podio. 
    '''  3.Se recoge ese resultado el hilo que está en la matriz en que ha acabado el hilo, 
    '''    es decir entra el tercio y acaba rumbo al podio en esa posición del podio. 
    '''  4.Luego se prepara los hilos para el 1º y así...y entra el bronce, desde la cola de llegada y termina siendo el plata...
    '''    posteriormente se saca de la cola para preparar que entre el plata desde la posición donde estaba... 
    '''    y termine en plata. Y aqui se rellena la última posición del podio...
    ''' </remarks>

    Public Sub RunWorkerAsync() Implements IBackgroundWorker.RunWorkerAsync

        Me.Start()

    End Sub
    Private Sub Start()

        ' Only one run at a time per instance: a second call while busy throws, in the same
        ' way as BackgroundWorker.
        If Me._isBusy Then
            Throw New InvalidOperationException("El proceso esta trabajando y no puede arrancar una nueva tarea hasta que termine")
        End If

        Me._isBusy = True
        Me._cancellationPending = False

        Me._estaLaTareaCompletada = False

        Me.SetFechaInicioIntervaloUtcNow()

        ' The initial count must be read before CargaMatrizConHilos dequeues anything. Both
        ' the header and every percentage use it, and jobs enqueued after this point are not
        ' counted.
        Me._colaHilosElementosInicialesDeLaColaDeHilos = Me._colaHilos.Count


        Me.OnDoWork()
        Me.CargaMatrizConHilos()

    End Sub


    ''' <summary>
    ''' Cancelar la operación en segundo subproceso.
    ''' </summary>
    ''' <remarks>
    ''' Mata todos los hilos que se están ejecutando.
    ''' </remarks>
    Private Sub Abort()

        Try
            Dim Texto As String = String.Empty
            'Anulamos la cola de trabajo
            If Me._colaHilos.Count > 0 Then
                Texto = " -  ==== Abort ===  Inicio del proceso  "
                Me.OnInformeParcial(Me, New HilosInformacionProcesoEventArgs(Texto))
                System.Windows.Forms.Application.DoEvents()
                Me._colaHilos.Clear()
                Do While Me._colaHilos.Count > 0
                    Me._colaHilos.Dequeue()
                Loop
                Texto = " -  ==== Abort ===  Cola de hilos vaciada  "
                Me.OnInformeParcial(Me, New HilosInformacionProcesoEventArgs(Texto))
                System.Windows.Forms.Application.DoEvents()

            End If

            'Anulamos los hilos de la matriz
            Dim numeroHilo As Integer
            For numeroHilo = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)
                If Not Me._matrizHilos(numeroHilo) Is Nothing Then
                    If Me._matrizHilos(numeroHilo).IsAlive Then
                        Me._matrizHilos(numeroHilo).Abort()
                    End If
                End If
            Next
            Texto = " -  ==== Abort ===  Matriz de hilos vaciada  "
            Me.OnInformeParcial(Me, New HilosInformacionProcesoEventArgs(Texto))
            System.Windows.Forms.Application.DoEvents()

            Me.CargaMatrizConHilos()

        Catch Ex As System.Threading.ThreadAbortException

        Catch Ex As Exception
            Throw
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Cancelar la operación en segundo subproceso.
    ''' </summary>
    ''' <remarks>
    ''' Mata todos los hilos que se están ejecutando y limpia la cola de hilos que van a ser tratado.
    ''' </remarks>
    Public Sub CancelAsync() Implements IBackgroundWorker.CancelAsync

        ' Cancelling requires WorkerSupportsCancellation to be True beforehand, matching
        ' BackgroundWorker.
        If Not Me._workerSupportsCancellation Then
            Throw New InvalidOperationException("El valor de WorkerSupportsCancellation es false. Este subproceso no se puede cancelar")
        End If


        ' Start clears this flag again, as BackgroundWorker does for a new run.
        Me._cancellationPending = True

        Me.Abort()

    End Sub

    ''' <summary>Obtiene un valor que indica si la aplicación ha solicitado la cancelación de una operación en segundo plano.   </summary>
    ''' <returns>true si el subproceso ha solicitado cancelar; en caso contrario, false. </returns>
    Public ReadOnly Property CancellationPending As Boolean Implements IBackgroundWorker.CancellationPending
        Get
            Return Me._cancellationPending
        End Get
    End Property

    ''' <summary>
    ''' Obtiene o establece un valor que indica si el objeto BackgroundWorker admite notificaciones de cancelación. 
    ''' </summary>
    ''' <value> true si el objeto BackgroundWorker admite la cancelación; en caso contrario, false. El valor predeterminado es false.    </value>

    Public Property WorkerSupportsCancellation As Boolean Implements IBackgroundWorker.WorkerSupportsCancellation
        Get
            Return Me._workerSupportsCancellation
        End Get
        Set
            Me._workerSupportsCancellation = Value
        End Set
    End Property

    Private Shared _objCargaMatrizConHilosLook As Object = New Object
    ''' <summary>
    ''' This is the only place jobs move from the queue into the array and the only place a
    ''' normal end is detected. Pass one frees slots whose job reports IsTareaCompletada. Pass
    ''' two fills every empty slot from the head of the queue. If no slot holds a job
    ''' afterwards, the run is reported as finished.
    ''' </summary>
    Private Function CargaMatrizConHilos() As Boolean
        ' The lock object is Shared, so all instances of this class serialize their loading
        ' against each other, not only their own jobs.
        SyncLock _objCargaMatrizConHilosLook

            Dim Texto As String
            Dim indice As Integer = 0


            'Primer proceso: Borramos de la matriz los hilos que ya han terminado
            For indice = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)
                'Eliminar el objeto, _ liberar todos los recursos
                If Not Me._matrizHilos(indice) Is Nothing Then
                    If Me._matrizHilos(indice).IsTareaCompletada Then
                        Me._matrizHilos(indice).Dispose()
                        Me._matrizHilos(indice) = Nothing
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
            Next


            'Segundo proceso:  Cargamos los hilos de la cola para que salten 
            'Si hay hilos para procesar y huecos...
            Dim hayHilosProcesando As Boolean = False
            Dim hayHuecosEnMatriz As Boolean = False

            For indice = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)

                hayHuecosEnMatriz = False
                If Me._matrizHilos(indice) Is Nothing Then
                    hayHuecosEnMatriz = True
                Else
                    hayHilosProcesando = True
                End If

                If hayHuecosEnMatriz Then
                    ' A Nothing at the head of the queue stops loading. If no slot is busy at
                    ' that point, the run is reported as finished while entries are still
                    ' queued.
                    If Me._colaHilos.Count >= 1 AndAlso Not Me._colaHilos.Peek() Is Nothing Then
                        Me._matrizHilos(indice) = Me._colaHilos.Dequeue()
                        ' The current WorkerReportsProgress is copied again at load time, so a
                        ' change made after construction reaches the jobs loaded later.
                        Me._matrizHilos(indice).WorkerReportsProgress = Me.WorkerReportsProgress
                        ' Handlers are attached before Start so that no event from the job is
                        ' raised before the manager listens.
                        AddHandler Me._matrizHilos(indice).DoWork, AddressOf Me.DelegadoHiloDoWork
                        AddHandler Me._matrizHilos(indice).RunWorkerCompleted, AddressOf Me.DelegadoHiloRunWorkerCompleted
                        AddHandler Me._matrizHilos(indice).Disposed, AddressOf Me.DelegadoHiloDispose
                        AddHandler Me._matrizHilos(indice).ProgressChanged, AddressOf Me.DelegadoProgressChanged
                        AddHandler Me._matrizHilos(indice).InformeParcial, AddressOf Me.DelegadoInformeParcial
                        Me._matrizHilos(indice).Start()
                        Texto = ""
                        Texto = String.Format(System.Globalization.CultureInfo.CurrentCulture, " Matriz Posicion [{0,3:000}] ** Cargado  {1} ", indice, Me._matrizHilos(indice).GetIdentificacionHilo)
                        ' This runs after Dequeue, so the count passed in is what remains and
                        ' the percentage grows as the queue shrinks.
                        OnProgressChanged(Me.PorcentajeProcesoRealizadoInverso(Me._colaHilos.Count), Texto, TipoLogE.Informacion)
                        System.Windows.Forms.Application.DoEvents()

                        hayHilosProcesando = True

                    End If
                End If

            Next

            ' Reaching here with no occupied slot ends the run, even when this is called from
            ' Start with an empty queue. In that case RunWorkerCompleted is raised before
            ' RunWorkerAsync returns.
            If hayHilosProcesando = False Then
                Me.OnRunWorkerCompleted("Proceso terminado", Nothing, False)
                System.Windows.Forms.Application.DoEvents()
            End If

            Return hayHilosProcesando

        End SyncLock
    End Function

    ''' <summary>
    ''' Every job still in the array is aborted if alive, disposed if not yet disposed, and its
    ''' slot is set to Nothing. The return value is True only when the second pass finds every
    ''' slot empty.
    ''' </summary>
    Private Function DisposeHilosDeMatriz() As Boolean

        Dim Indice As Integer = 0
        Dim hayHilosVivos As Boolean = True

        For Indice = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)
            If Not Me._matrizHilos(Indice) Is Nothing Then
                If Me._matrizHilos(Indice).IsAlive Then
                    Me._matrizHilos(Indice).Abort()
                End If
                If Not Me._matrizHilos(Indice).IsDisposed Then
                    Me._matrizHilos(Indice).Dispose()
                End If
                Me._matrizHilos(Indice) = Nothing
            End If
        Next

        For Indice = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)
            If Not Me._matrizHilos(Indice) Is Nothing Then
                hayHilosVivos = False
                Exit For
            End If
        Next

        If hayHilosVivos Then
            ' The final 100 percent report is only emitted when reporting is on, because
            ' OnProgressChanged ignores calls otherwise.
            OnProgressChanged(100, "Todos los hilos han sido borrados.", TipoLogE.Informacion)
        End If

        Return hayHilosVivos

    End Function

#End Region

#End Region


    ''' <summary>
    ''' This returns the raw constant 15. A new instance's HilosCapacidadMaxima reads 16 because
    ''' that getter adds 1.
    ''' </summary>
    Public Shared ReadOnly Property HilosCapacidadMaximaDefecto As Integer
        Get
            Return _NUMERO_HILOS_DEFECTO
        End Get
    End Property

    ''' <summary>
    ''' Número de hilos que van a poder ser procesados a la vez.
    ''' </summary>
    ''' <value>Tamaño de la matriz de Hilos</value>
    ''' <returns>Numerod e hilos totales sumando 1: que es el proceso de espera</returns>
    ''' <remarks>El espacio reservado para el proceso de espera por el siempre está libre</remarks>
    Public Property HilosCapacidadMaxima As Integer
        Get
            Return _NUMERO_HILOS_TRABAJO + 1
        End Get
        Set(values As Integer)

            If Not Me.IsBusy Then
                If values < 1 Then
                    _NUMERO_HILOS_TRABAJO = _NUMERO_HILOS_DEFECTO
                Else
                    _NUMERO_HILOS_TRABAJO = values - 1
                End If
                ReDim Me._matrizHilos(_NUMERO_HILOS_TRABAJO)
            End If

        End Set

    End Property

    ''' <summary>
    ''' This counts only occupied slots whose job reports IsAlive. Jobs still waiting in the
    ''' queue are not counted.
    ''' </summary>
    Public ReadOnly Property NumeroHilosVivos As Integer
        Get
            Dim numeroHilo As Integer
            Dim Contador As Integer = 0
            For numeroHilo = Me._matrizHilos.GetLowerBound(0) To Me._matrizHilos.GetUpperBound(0)
                If Not Me._matrizHilos(numeroHilo) Is Nothing Then
                    If Me._matrizHilos(numeroHilo).IsAlive Then
                        Contador += 1
                    End If
                End If
            Next
            Return Contador
        End Get

    End Property


    ''' <summary>
    ''' Número de hilos totales a tratar.
    ''' Siempre el resultado de restarle : NumeroHilosVivos
    ''' </summary>
    ''' <value>Numero inicial de hilos</value>
    ''' <returns>Total de hilos</returns>
    Public ReadOnly Property SubprocesosTotales As Integer
        Get
            Return Me._colaHilosElementosInicialesDeLaColaDeHilos
        End Get
    End Property

    ''' <summary>
    ''' This reads the live queue, so it falls as jobs are loaded and drops to 0 after Abort.
    ''' </summary>
    Public ReadOnly Property SubprocesosPendientesDeTratar As Integer
        Get
            Return Me._colaHilos.Count
        End Get
    End Property

    ''' <summary>
    ''' The helper receives both the remaining count and the count captured at Start.
    ''' </summary>
    Private Function PorcentajeProcesoRealizadoInverso(numero As Integer) As Integer
        Return BorradoSeguro2024.Util.Numeros.CalculosPorcentajes.PorcentajeProcesoRealizadoInverso(numero, _colaHilosElementosInicialesDeLaColaDeHilos)
    End Function

    Private ReadOnly Property GetNombreClase As String
        Get
            If Me._nombreClase.Length = 0 Then
                ' The name is worked out on first use and cached, since the field starts as an
                ' empty string.
                Me._nombreClase = " - [ id = " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & "] - "
            End If
            Return Me._nombreClase
        End Get
    End Property

    ''' <summary>
    ''' Obtiene si el proceso en 2 plano ha terminado to tas las tareas.
    ''' </summary>
    ''' <value>
    ''' Accesible cuando se ha to tado la tarea en 2 plano con o sin exemptión 
    ''' </value>
    ''' <returns></returns>
    Public ReadOnly Property IsTareaCompletada As Boolean
        Get
            Return Me._estaLaTareaCompletada
        End Get
    End Property

#Region " Log  -  ILogSencillo "

    ''' <summary>
    ''' Log changes are forwarded through LogChanged with the LogSencillo instance as sender,
    ''' not this manager.
    ''' </summary>
    Private WithEvents CampoLogProceso As New LogSencillo


    Public Event LogChanged As EventHandler(Of System.EventArgs) Implements ILogSencillo.LogChanged


    Private Sub LogProcesoLogChanged(sender As Object, e As System.EventArgs) Handles CampoLogProceso.LogChanged
        RaiseEvent LogChanged(sender, e)
    End Sub

    Public Sub LogClear() Implements ILogSencillo.LogClear
        Me.CampoLogProceso.LogClear()
    End Sub


    Public ReadOnly Property LogToString As String Implements ILogSencillo.LogToString
        Get
            Return Me.CampoLogProceso.LogToString
        End Get
    End Property


    ''' <summary>Escribe texto informativo en el Log </summary>
    ''' <param name="texto">Texto a escribir
    ''' </param>
    ''' <returns>Texto escrito</returns>
    ''' <remarks>
    ''' El texto escrito se dirige a Consola oculta y puede ser llamado por el 
    ''' final del proceso para volver a ver los comentarios tanto en formulario,
    ''' base de datos o WEB.
    ''' </remarks>
    Public Function LogWrite(texto As String) As String Implements ILogSencillo.LogWrite
        Return Me.CampoLogProceso.LogWrite(texto)
    End Function

    Public Function LogWrite(texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWrite
        Return Me.CampoLogProceso.LogWrite(texto, prefijoLog)
    End Function

    Public Function LogWriteLine(texto As String) As String Implements ILogSencillo.LogWriteLine
        Return Me.CampoLogProceso.LogWriteLine(texto)
    End Function

    Public Function LogWriteLine(texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWriteLine
        Return Me.CampoLogProceso.LogWriteLine(texto, prefijoLog)
    End Function

#End Region

#Region " Los pone a nothing "

    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New HilosInformacionProcesoEventArgs("Disposed"))
    End Sub

    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return Me._disposedValue
        End Get
    End Property

    ' Para detectar llamadas redundantes.
    Private _disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._disposedValue Then
            If disposing Then
                Me.DisposeHilosDeMatriz()
                If Not Me.CampoLogProceso Is Nothing Then
                    If Not Me.CampoLogProceso.IsDisposed Then
                        Me.CampoLogProceso.Dispose()
                    End If
                End If
                If Not Me._objIso8601Intervalo Is Nothing Then
                    If Not Me._objIso8601Intervalo.IsDisposed Then
                        Me._objIso8601Intervalo.Dispose()
                    End If
                End If

            End If

            If Not Me._colaHilos Is Nothing Then Me._colaHilos = Nothing
            If Not Me._matrizHilos Is Nothing Then Me._matrizHilos = Nothing
            Me._colaHilosElementosInicialesDeLaColaDeHilos = 0
            Me._estaLaTareaCompletada = False
            Me._nombreClase = Nothing
            Me._NUMERO_HILOS_TRABAJO = 0
            Me._workerReportsProgress = False

            ' Disposed is raised only on the first call, after the fields are cleared, so
            ' handlers see an empty manager.
            Me.OnDisposed()

        End If
        Me._disposedValue = True
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' No cambiar este código. Coloque el código de limpieza anterior
        ' en el método Dispose(disposing).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Interfaces"
#Region " Interface IControlMiEstadistica Miembros "

    Private _objIso8601Intervalo As Iso8601Intervalo = Nothing

    Public Property FechaFinalIntervaloUtc As Date Implements IIso8601Intervalo.FechaFinalIntervaloUtc
        Get
            ' Until a start or end time is set, both dates read as the current UTC time and
            ' Intervalo reads as zero.
            If Me._objIso8601Intervalo Is Nothing Then
                Return DateTime.UtcNow
            Else
                Return Me._objIso8601Intervalo.FechaFinalIntervaloUtc

            End If
        End Get
        Set(value As Date)
            ' The interval object is created on first write, so setting either date alone is
            ' enough to start timing.
            If Me._objIso8601Intervalo Is Nothing Then
                Me._objIso8601Intervalo = New Iso8601Intervalo()
            End If
            Me._objIso8601Intervalo.FechaFinalIntervaloUtc = value
        End Set
    End Property

    Public Property FechaInicioIntervaloUtc As Date Implements IIso8601Intervalo.FechaInicioIntervaloUtc
        Get
            If Me._objIso8601Intervalo Is Nothing Then
                Return DateTime.UtcNow
            Else
                Return Me._objIso8601Intervalo.FechaInicioIntervaloUtc
            End If

        End Get
        Set(value As Date)
            If Me._objIso8601Intervalo Is Nothing Then
                Me._objIso8601Intervalo = New Iso8601Intervalo()
            End If
            Me._objIso8601Intervalo.FechaInicioIntervaloUtc = value

        End Set
    End Property

    Public ReadOnly Property Intervalo As TimeSpan Implements IIso8601Intervalo.Intervalo
        Get
            If Me._objIso8601Intervalo Is Nothing Then
                Return TimeSpan.Zero
            Else
                Return Me._objIso8601Intervalo.Intervalo
            End If

        End Get
    End Property

    Public Sub SetFechaFinalIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaFinalIntervaloUtcNow
        If Me._objIso8601Intervalo Is Nothing Then
            Me._objIso8601Intervalo = New Iso8601Intervalo()
        End If
        Me._objIso8601Intervalo.SetFechaFinalIntervaloUtcNow()
    End Sub

    Public Sub SetFechaInicioIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaInicioIntervaloUtcNow
        If Me._objIso8601Intervalo Is Nothing Then
            Me._objIso8601Intervalo = New Iso8601Intervalo()
        End If
        Me._objIso8601Intervalo.SetFechaInicioIntervaloUtcNow()
    End Sub

    Public Function WriteFechaFinalIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaFinalIntervaloIso8601
        If Me._objIso8601Intervalo Is Nothing Then
            Return String.Empty
        Else
            Return Me._objIso8601Intervalo.WriteFechaFinalIntervaloIso8601()
        End If

    End Function

    Public Function WriteFechaInicioIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaInicioIntervaloIso8601
        If Me._objIso8601Intervalo Is Nothing Then
            Return String.Empty
        Else
            Return Me._objIso8601Intervalo.WriteFechaInicioIntervaloIso8601()
        End If

    End Function

    ''' <summary>
    ''' This returns an empty string when no time was ever recorded, so the end-of-run log then
    ''' gets an empty line.
    ''' </summary>
    Public Function WriteInformeDuracionProceso() As String Implements IIso8601Intervalo.WriteInformeDuracionProceso
        If Me._objIso8601Intervalo Is Nothing Then
            Return String.Empty
        Else
            Return Me._objIso8601Intervalo.WriteInformeDuracionProceso()
        End If

    End Function

    Public Function WriteIntervalo() As String Implements IIso8601Intervalo.WriteIntervalo
        If Me._objIso8601Intervalo Is Nothing Then
            Return String.Empty
        Else
            Return Me._objIso8601Intervalo.WriteIntervalo()
        End If

    End Function

#End Region

#End Region


End Class
