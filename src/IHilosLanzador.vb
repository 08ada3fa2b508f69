Imports System.ComponentModel

''' <summary>
''' Un trabajo que ManejadorLanzadorHilos lanza en su propio hilo (HiloBase lo implementa).
''' </summary>
Public Interface IHilosLanzador
    Inherits IDisposable
    ''' <summary>
    ''' Besides the BackgroundWorker-style events below, a job raises InformeParcial and its own
    ''' Disposed, and both carry HilosInformacionProcesoEventArgs rather than plain EventArgs.
    ''' </summary>
    Event InformeParcial As EventHandler(Of HilosInformacionProcesoEventArgs)
    Event Disposed As EventHandler(Of HilosInformacionProcesoEventArgs)
    Event DoWork As EventHandler(Of DoWorkEventArgs)
    Event RunWorkerCompleted As EventHandler(Of RunWorkerCompletedEventArgs)
    Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs)
    Sub ReportProgress(percentProgress As Integer)
    Sub ReportProgress(percentProgress As Integer, userState As Object)
    Property WorkerReportsProgress As Boolean
    ReadOnly Property IsTareaCompletada As Boolean
    ReadOnly Property IsBusy As Boolean
    ReadOnly Property DuracionProceso As TimeSpan
    Function DuracionProcesoToString() As String
    Function DuracionProcesoGenerarInforme() As String
    Function HayErrores() As Boolean
    ''' <summary>
    ''' Start and RunWorkerAsync are two ways to start the job; Thread, Abort, IsAlive and
    ''' ThreadState work on its own Threading.Thread, while IsBusy, CancelAsync and
    ''' CancellationPending follow the BackgroundWorker members of the same names.
    ''' </summary>
    Sub Start()
    Sub RunWorkerAsync()
    Function Thread() As Threading.Thread
    Sub Abort()
    ReadOnly Property GetIdentificacionHilo As String
    Sub CancelAsync()
    ReadOnly Property CancellationPending As Boolean
    Property WorkerSupportsCancellation As Boolean
    ReadOnly Property IsAlive As Boolean
    ReadOnly Property ThreadState As Threading.ThreadState
    ReadOnly Property IsDisposed As Boolean
End Interface
