Imports System.ComponentModel
Imports System.Globalization


Namespace Util.Fechas

#Region "Calculo del Timpo de duracion del proceso de borrado"

    ''' <summary>
    ''' Calcular el tiempo del proceso de borrado de los ficheros
    ''' </summary>
    <Serializable()> _
    Friend Class CalculoTiempoEstimadoDuracionProceso
        Implements IDisposable

        ''' <summary>
        ''' DateTime.MinValue means no start time. Both estimates return zero while it is set, and
        ''' Dispose puts it back.
        ''' </summary>
        Private _fechaStartProceso As DateTime = DateTime.MinValue

        ' To detect redundant calls
        <NonSerialized()> _
        Private _disposedValue As Boolean


        ' al devolver la estimacion parcial
        Private Shared _tiempoDuracionDelProcesoLock As Object = New Object()

        ' al devolver la estimacion hasta finalizar la operacion
        Private Shared _tiempoTerminacionDelProcesoLock As Object = New Object()


#Region "Constructors"

        ''' <summary>
        ''' The argument must be in UTC, because elapsed time is measured against DateTime.UtcNow. A
        ''' local time would shift every estimate by the UTC offset.
        ''' </summary>
        Public Sub New(ByVal fechaStartProcesoUtc As DateTime)
            MyBase.New()
            _fechaStartProceso = fechaStartProcesoUtc
        End Sub

        Public Sub New()
            Me.New(DateTime.UtcNow)
        End Sub

#End Region

        Public Property FechaStartProcesoUtc() As DateTime
            Get
                Return _fechaStartProceso
            End Get
            Set(ByVal value As DateTime)
                _fechaStartProceso = value
            End Set
        End Property
        Public Sub FechaStartProcesoUtcNow()
            _fechaStartProceso = DateTime.UtcNow
        End Sub
        Public Function FechaStartProcesoUtcToString() As String
            Return _fechaStartProceso.ToString("u", CultureInfo.CurrentCulture)
        End Function

        Public Function CalculoEstimadoDuracionProceso(ByVal porcentajeEjecutado As Integer) As TimeSpan
            Return CalculoEstimadoDuracionProceso(Me.FechaStartProcesoUtc, porcentajeEjecutado)
        End Function
        Public Function CalculoEstimadoDuracionProcesoToString(ByVal porcentajeEjecutado As Integer) As String
            Return CalculoEstimadoDuracionProcesoToString(Me.FechaStartProcesoUtc, porcentajeEjecutado)
        End Function

        ''' <summary>
        ''' estimacion de la duracion estimada del proceso hasta alcanzar el porcamtaje recubido como parametro
        ''' </summary>
        ''' <param name="fechaComienzoProcesoUtc">fecha utc de cuando se inicio el proceso</param>
        ''' <param name="porcentajeEjecutado">porcentaje de compleción, hasta donde estimaremos</param>
        ''' <returns>duración estimada del proceso hasta alcanzar el porcamtaje recubido como parametro. si es [0] es que hubo un error</returns>
        Public Shared Function CalculoEstimadoDuracionProceso(ByVal fechaComienzoProcesoUtc As DateTime, ByVal porcentajeEjecutado As Integer) As TimeSpan
            Try
                ' Both locks are Shared, so calls from every instance are serialized through them.
                SyncLock _tiempoDuracionDelProcesoLock

                    If (fechaComienzoProcesoUtc = DateTime.MinValue) Then
                        Return TimeSpan.Zero
                    End If

                    ' Below 3% the estimate returns zero instead of extrapolating from a tiny
                    ' sample. This also keeps the division away from zero and negative
                    ' percentages.
                    If (porcentajeEjecutado < 3) Then
                        Return TimeSpan.Zero
                    End If

                    Dim ts As TimeSpan = DateTime.UtcNow - fechaComienzoProcesoUtc
                    ' Elapsed time is rounded to whole seconds, with ties going to the even
                    ' number.
                    Dim transcurridoHastaAhora As Integer = CType(ts.TotalSeconds, Integer)

                    ' Total duration is elapsed × 100 / percent. For example, 30 s at 25% gives
                    ' 120 s. The percentage is not clamped, so 200% gives 15 s.
                    Dim duraciuonEstimada = TimeSpan.FromSeconds(((100 * transcurridoHastaAhora) / porcentajeEjecutado))

                    ' A start time in the future gives a negative span, which is clamped to zero.
                    If (duraciuonEstimada < TimeSpan.Zero) Then duraciuonEstimada = TimeSpan.Zero

                    Return duraciuonEstimada

                End SyncLock
            Catch ex As Exception
                Throw
            End Try
        End Function
        Public Shared Function CalculoEstimadoDuracionProcesoToString(ByVal fechaComienzoProcesoUtc As DateTime, ByVal porcentajeEjecutado As Integer) As String
            Return CalculoTiempoEstimadoDuracionProceso.FormatTimeSpan(CalculoTiempoEstimadoDuracionProceso.CalculoEstimadoDuracionProceso(fechaComienzoProcesoUtc, porcentajeEjecutado))
        End Function

        Public Function CalculoEstimadoHastaTerminacionProceso(ByVal porcentajeEjecutado As Integer) As TimeSpan
            Return CalculoEstimadoHastaTerminacionProceso(Me.FechaStartProcesoUtc, porcentajeEjecutado)
        End Function
        Public Function CalculoEstimadoHastaTerminacionProcesoToString(ByVal porcentajeEjecutado As Integer) As String
            Return CalculoEstimadoHastaTerminacionProcesoToString(Me.FechaStartProcesoUtc, porcentajeEjecutado)
        End Function

        ''' <summary>
        ''' cantidad de TimeSpan que faltan por ejecutarse 
        ''' </summary>
        ''' <param name="fechaComienzoProcesoUtc">fecha utc de cuando se inicio el proceso</param>
        ''' <param name="porcentajeEjecutado">porcentaje actual horientado al 100%</param>
        ''' <returns>cantidad de TimeSpan que faltan por ejecutarse , si es [0] es que hubo un error</returns>
        Public Shared Function CalculoEstimadoHastaTerminacionProceso(ByVal fechaComienzoProcesoUtc As DateTime, ByVal porcentajeEjecutado As Integer) As TimeSpan

            Try
                SyncLock _tiempoTerminacionDelProcesoLock

                    If (fechaComienzoProcesoUtc = DateTime.MinValue) Then
                        Return TimeSpan.Zero
                    End If

                    If (porcentajeEjecutado < 3) Then
                        Return TimeSpan.Zero
                    End If

                    ' Remaining time is elapsed × (100 − percent) / percent. For example, 30 s at
                    ' 25% gives 90 s, and 100% gives zero.
                    Dim ts As TimeSpan = DateTime.UtcNow - fechaComienzoProcesoUtc

                    ' tiempo consumido
                    Dim transcurridoHastaAhora As Integer = CType(ts.TotalSeconds, Integer)

                    ' tiempo hasta finalizar
                    Dim tiempoQueQueda = TimeSpan.FromSeconds(((100 - porcentajeEjecutado) * transcurridoHastaAhora) / porcentajeEjecutado)

                    If (tiempoQueQueda < TimeSpan.Zero) Then tiempoQueQueda = TimeSpan.Zero

                    Return tiempoQueQueda

                End SyncLock
            Catch ex As Exception
                Throw
            End Try
        End Function
        ''' <summary>
        ''' Convertir a texto el TImeSpan calculado con el proceso de borrado
        ''' </summary>
        ''' <param name="fechaComienzoProcesoUtc">fecha hora de inicio del proceso en GMT/UTC</param>
        ''' <param name="porcentajeEjecutado">porcentaje ejecutado del proceso que vigilamos, de 0 a 100%</param>
        ''' <returns>Convertir a texto el TImeSpan calculado con el proceso de borrado</returns>
        Public Shared Function CalculoEstimadoHastaTerminacionProcesoToString(ByVal fechaComienzoProcesoUtc As DateTime, ByVal porcentajeEjecutado As Integer) As String
            Return CalculoTiempoEstimadoDuracionProceso.FormatTimeSpan(CalculoTiempoEstimadoDuracionProceso.CalculoEstimadoHastaTerminacionProceso(fechaComienzoProcesoUtc, porcentajeEjecutado))
        End Function

        Private Shared Function FormatTimeSpan(ByVal tiempo As TimeSpan) As String
            Try

                ' Zero is also what "too early" and "no start" produce, so "00:00:00" cannot tell
                ' those cases from a finished process.
                If (tiempo.TotalSeconds = 0) Then
                    Return "00:00:00"
                End If

                ' Under four seconds, only the whole-second part is shown. For example, 2.6 s
                ' appears as "< 2 seg.".
                If (tiempo.TotalSeconds < 4) Then
                    Return String.Format(CultureInfo.CurrentCulture, "< {0,1:0} seg.", tiempo.Seconds())
                End If
                ' Only the hours component is printed, so days are dropped: 26 hours shows as
                ' "02:00:00".
                Return String.Format(CultureInfo.CurrentCulture, "{0,2:00}:{1,2:00}:{2,2:00}", tiempo.Hours(), tiempo.Minutes(), tiempo.Seconds())

            Catch ex As Exception
                Throw
            End Try
        End Function

#Region "IDisposable Support"

        ''' <summary>
        ''' se a llamado a este metodo
        ''' </summary>
        Public Event Disposed As EventHandler(Of EventArgs)

        ''' <summary>
        ''' metodo para llamar al evento de liberacion de recurso (Dispose() )
        ''' </summary>
        Protected Sub OnDisposed()
            RaiseEvent Disposed(Me, New EventArgs())
        End Sub
        ''' <summary>
        ''' Determina si se ha liberado el objrto.
        ''' </summary>
        Public ReadOnly Property IsDisposed() As Boolean
            Get
                Return _disposedValue
            End Get
        End Property

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Only the first call resets the start time and raises Disposed. Later calls just keep
            ' IsDisposed True.
            If Not Me._disposedValue Then
                If _fechaStartProceso <> DateTime.MinValue Then
                    _fechaStartProceso = DateTime.MinValue
                End If

                Me.OnDisposed()

            End If
            Me._disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region


    End Class

#End Region

End Namespace
