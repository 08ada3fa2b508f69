' Deletes a queue of directories one at a time, in queue order, refusing any directory that still
' holds files or subdirectories. RunWorkerSincrono drives the run: OnDoWork stamps the start time
' and raises DoWork with a header report, each dequeued directory goes to
' BorradoRealDelDirectorioDelDisco, and ProgressChanged follows each deletion.
' OnRunWorkerCompleted then stamps the end time and raises RunWorkerCompleted with a closing
' report. Log text builds up in one shared LogSencillo and timing in one Iso8601Intervalo; the
' interface members only forward to them. All events are raised synchronously on the caller's
' thread, reusing System.ComponentModel argument types.
Imports System.ComponentModel
Imports System.Globalization
Imports BorradoSeguro2024.Util.Fechas
Imports BorradoSeguro2024.Util.Log

Public Class ProcesoBorradoDirectorios : Implements ILogSencillo, IIso8601Intervalo

   Public Event RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
   Public Event DoWork(sender As Object, e As DoWorkEventArgs)
   ''' <summary>
   ''' The ProgressPercentage of these arguments carries the number of directories still queued, not
   ''' a percentage; UserState carries the message for the directory just handled.
   ''' </summary>
   Public Event ProgressChanged(sender As Object, e As ProgressChangedEventArgs)

   ''' <summary>
   ''' Holds the caller's own queue, not a copy, so every Dequeue here also empties the caller's
   ''' queue. When it is Nothing, RunWorkerSincrono returns without raising any event.
   ''' </summary>
   Private _listaDirectoryInfo As Queue(Of IO.DirectoryInfo)

#Region "Intervalos"

   ''' <summary>
   ''' The start time is set before the header is built, so the interval covers the header logging
   ''' too. Each header line is both written to the shared log and collected into the report passed
   ''' as DoWorkEventArgs.Argument.
   ''' </summary>
   Protected Sub OnDoWork()

      SetFechaInicioIntervaloUtcNow()
      Using swInformeLocal As New IO.StringWriter()
         swInformeLocal.WriteLine(_logProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine("Borrado de Directorios ", TipoLogE.Informacion))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine("El proceso arranca ", TipoLogE.Informacion))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine("Fecha/Hora inicio ....................: " & Date.UtcNow.ToString("u", CultureInfo.CurrentCulture), TipoLogE.Informacion))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine("El proceso tratará ................... [" & _listaDirectoryInfo.Count & "] Directorios ", TipoLogE.Informacion))
         ' Write rather than WriteLine, so the StringWriter adds no newline after the closing
         ' rule.
         swInformeLocal.Write(_logProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
         swInformeLocal.Flush()
         RaiseEvent DoWork(Me, New DoWorkEventArgs(swInformeLocal.ToString))
      End Using

   End Sub
   ''' <summary>
   ''' result must not be Nothing, since ToString is called on it in both branches. When ex is set
   ''' its message is appended after a dash.
   ''' </summary>
   Protected Sub OnRunWorkerCompleted(result As Object, ex As Exception, cancelled As Boolean)

      ' The end time must be set before WriteInformeDuracionProceso runs below, or the duration
      ' would use a stale or unset end.
      SetFechaFinalIntervaloUtcNow()
      Dim resultado As String
      If ex Is Nothing Then
         resultado = result.ToString
      Else
         resultado = result.ToString & " - " & ex.Message
      End If

      Using swInformeLocal As New IO.StringWriter()
         swInformeLocal.WriteLine(_logProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine("El proceso finaliza ", TipoLogE.Informacion))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine(resultado, TipoLogE.Informacion))
         swInformeLocal.WriteLine(_logProceso.LogWriteLine(WriteInformeDuracionProceso, TipoLogE.Informacion))
         swInformeLocal.Write(_logProceso.LogWriteLine(New String("-"c, 70), TipoLogE.None))
         swInformeLocal.Flush()
         ' The event's Result is the whole closing report text, not the bare resultado string.
         RaiseEvent RunWorkerCompleted(Me, New RunWorkerCompletedEventArgs(swInformeLocal.ToString, ex, cancelled))
      End Using

   End Sub
   Public Sub New(listaDirectoryInfo As Queue(Of IO.DirectoryInfo))
      _listaDirectoryInfo = listaDirectoryInfo
   End Sub
   ''' <summary>
   ''' Shrinks by one after each deleted directory, so it can be polled from a ProgressChanged
   ''' handler.
   ''' </summary>
   Public ReadOnly Property PocesosPendientesDeTratar As Integer
      Get
         Return _listaDirectoryInfo.Count
      End Get
   End Property
   Public Sub RunWorkerSincrono()

      If _listaDirectoryInfo IsNot Nothing Then

         Dim resultado As String = String.Empty
         Dim miCulture = Globalization.CultureInfo.CurrentCulture

         ' Any exception ends the loop and is reported through RunWorkerCompleted with cancelled
         ' set to True instead of being rethrown; the failed directory has already been dequeued
         ' and the rest stay in the queue.
         Try
            OnDoWork()

            ' Order matters because non-empty directories are refused: for queue [A\B, A] B is
            ' deleted, then A; for [A, A\B] A still holds B and the run stops with an
            ' ArgumentException. A Nothing entry also stops the loop, leaving it and the rest
            ' queued.
            While _listaDirectoryInfo.Count >= 1 AndAlso _listaDirectoryInfo.Peek IsNot Nothing
               ' The name is read with Peek before Dequeue so the message exists before the
               ' directory leaves the queue.
               resultado = String.Format(miCulture, "Borrado el directorio [{0}] ", _listaDirectoryInfo.Peek.FullName)
               BorradoRealDelDirectorioDelDisco(_listaDirectoryInfo.Dequeue)
               Me.LogWriteLine(resultado)
               ' With three directories queued, the reported counts are 2, 1 and 0.
               RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(_listaDirectoryInfo.Count, resultado))
            End While
            resultado = "Proceso de borrado de directorios terminado"
            LogWriteLine(resultado)
            OnRunWorkerCompleted(resultado, Nothing, False)
         Catch ex As Reflection.TargetInvocationException
            resultado = ex.Message & Environment.NewLine & ex.ToString
            OnRunWorkerCompleted(resultado, ex, True)
         Catch ex As ArgumentException
            resultado = ex.Message & Environment.NewLine & ex.ToString
            OnRunWorkerCompleted(resultado, ex, True)
         Catch ex As Exception
            resultado = ex.Message & Environment.NewLine & ex.ToString
            OnRunWorkerCompleted(resultado, ex, True)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Returns True whenever it returns at all; every failure surfaces as an exception. A directory
   ''' that no longer exists is only logged and counts as handled.
   ''' </summary>
   Private Function BorradoRealDelDirectorioDelDisco(directorioABorrar As IO.DirectoryInfo) As Boolean

      Dim miCulture As CultureInfo = CultureInfo.CurrentCulture
      Dim resultado As Boolean
      Dim miDevolver As Boolean = True
      Me.LogWrite(String.Format(miCulture, "Iniciando el borrado del directorio [{0}] ", directorioABorrar.FullName))
      Try
         If IO.Directory.Exists(directorioABorrar.FullName) Then
            ' This check gives a logged, explanatory ArgumentException before IO.Directory.Delete,
            ' which is called without the recursive flag, is reached.
            If directorioABorrar.GetFiles.Count > 0 Then
               Dim cadenaLog As String = String.Format(miCulture, "PROBLEMA (Fallo en la lógica) no se puede borrar el directorio" & Environment.NewLine &
                                                       "[{0}] " & Environment.NewLine &
                                                       " porque aún quedan ficheros sin borrar", directorioABorrar.FullName)
               Me.LogWriteLine(" -------------------ERROR ------------------")
               Me.LogWriteLine(" -------------------ERROR ------------------")
               Me.LogWriteLine(cadenaLog)
               Throw New ArgumentException(cadenaLog)
            End If
            If directorioABorrar.GetDirectories.Count > 0 Then
               Dim cadenaLog As String = String.Format(miCulture, "PROBLEMA (Fallo en la lógica) no se puede borrar el directorio" & Environment.NewLine &
                                                      "[{0}] " & Environment.NewLine &
                                                      " porque aún quedan directorios sin borrar", directorioABorrar.FullName)
               Me.LogWriteLine(" -------------------ERROR ------------------")
               Me.LogWriteLine(" -------------------ERROR ------------------")
               Me.LogWriteLine(cadenaLog)
               Throw New ArgumentException(cadenaLog)
            End If

            ' Directory.Delete throws IOException on a read-only directory, so that attribute is
            ' cleared first and Normal added.
            If UtilFileSystemInfo.AttributesExist(directorioABorrar, IO.FileAttributes.ReadOnly) Then
               UtilFileSystemInfo.AttributesDelete(directorioABorrar, IO.FileAttributes.ReadOnly)
               UtilFileSystemInfo.AttributesAdd(directorioABorrar, IO.FileAttributes.Normal)
               Me.LogWrite("Se han cambiado los atributos a *normales*")
            End If

            IO.Directory.Delete(directorioABorrar.FullName)
            Me.LogWriteLine("'Exito - Directorio borrado")
         Else
            Dim cadenaLog As String = "'Problemas - El directorio No existe en el disco"
            Me.LogWriteLine(cadenaLog)
         End If
         resultado = miDevolver
      Catch ex As ArgumentException
         Throw
      Catch ex As Exception
         Dim cadenaLog As String = "'ERROR EN EL PROCESO DE BORRADO" & Environment.NewLine &
         ex.Message & Environment.NewLine & ex.ToString
         LogWriteLine(cadenaLog)
         Throw New Exception(cadenaLog, ex)
      End Try
      Return resultado

   End Function

#End Region

#Region "Objeto Iso8601Intervalo"

   Private WithEvents _objIso8601Intervalo As New Iso8601Intervalo
   ''' <summary>
   ''' Disposes the interval object only if it exists and has not been disposed yet, so repeated
   ''' calls do nothing.
   ''' </summary>
   Private Sub InterfazIntervaloDispose()
      If _objIso8601Intervalo IsNot Nothing AndAlso Not _objIso8601Intervalo.IsDisposed Then
         _objIso8601Intervalo.Dispose()
      End If
   End Sub

   ''' <summary>
   ''' This region forwards every IIso8601Intervalo member to the single interval object; OnDoWork
   ''' and OnRunWorkerCompleted set its start and end.
   ''' </summary>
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
      Return _objIso8601Intervalo.WriteFechaFinalIntervaloIso8601()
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

#Region "Objeto LogSencillo"

   ''' <summary>
   ''' The one log shared by the headers, per-directory messages and closing report, so LogToString
   ''' holds the whole run in order.
   ''' </summary>
   Private WithEvents _logProceso As New LogSencillo

   Public Event LogChanged As EventHandler(Of EventArgs) Implements ILogSencillo.LogChanged
   ''' <summary>
   ''' Relays the inner log's event, keeping the LogSencillo instance as sender rather than this
   ''' object.
   ''' </summary>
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
   ''' <summary>
   ''' The four write overloads forward to the shared log and return its result unchanged.
   ''' </summary>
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

End Class
