Imports System.ComponentModel

Namespace Util.Interfaces
''' <summary>
''' Los mismos miembros que System.ComponentModel.BackgroundWorker, mas el informe parcial.
''' </summary>
Public Interface IBackgroundWorker
    ''' <summary>
    ''' InformeParcial is the only member here with no BackgroundWorker counterpart.
    ''' </summary>
    Event InformeParcial As EventHandler(Of HilosInformacionProcesoEventArgs)
    Event DoWork As EventHandler(Of DoWorkEventArgs)
    Event RunWorkerCompleted As EventHandler(Of RunWorkerCompletedEventArgs)
    Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs)
    ''' <summary>
    ''' Only the two-argument ReportProgress is required here, while IHilosLanzador asks for both
    ''' overloads.
    ''' </summary>
    Sub ReportProgress(percentProgress As Integer, userState As Object)
    Property WorkerReportsProgress As Boolean
    ReadOnly Property IsBusy As Boolean
    Sub RunWorkerAsync()
    Sub CancelAsync()
    ReadOnly Property CancellationPending As Boolean
    Property WorkerSupportsCancellation As Boolean
End Interface
End Namespace
