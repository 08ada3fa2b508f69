' Models a time interval held as a start and an end DateTime, each with a flag telling whether it
' has been set, and raises events when either changes. Constructors take two instants (swapped if
' out of order), or an instant plus a non-negative duration. Every write goes through a property
' setter and then SetInicio or SetFinalizacion, which maintain the set flags and raise the events.
' A read-only instance lets each endpoint be written only while its flag is unset. Intervalo
' derives the duration, which the Write functions render as ISO 8601-style or Spanish text.
Imports System.IO
Imports System.Globalization

Namespace Util.Fechas
''' <summary>
'''Intervalo de tiempo, un punto el tiempo inicial y otro punto es el periodo final
'''Parte de esos dos puntos que diferencian el periodo entre inicio y fin
'''   - El punto inicial.
'''   - El punto final.
''' </summary>
<Serializable()>
Public Class Iso8601Intervalo
    Implements IDisposable
    Implements IIso8601Intervalo
    ''' <summary>
    ''' Raised by SetInicio only when the stored start actually changes.
    ''' </summary>
    Public Event InicioChanged As EventHandler(Of EventArgs)

    Public Event FinalizacionChanged As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Both endpoints start at the current UTC time with their set flags false, so IsEmpty is true
    ''' and Intervalo is near zero until a setter runs.
    ''' </summary>
    Public Sub New()
        _fechaStartProceso = DateTime.UtcNow
        _fechaStopProceso = DateTime.UtcNow
        _hasInicio = False
        _hasFinalizacion = False
        _readOnly = False
    End Sub

    Public Sub New(inicio As Date, final As Date, isReadOnly As Boolean)
        ' Out-of-order arguments are swapped so the start never follows the end. Both are written
        ' through the setters before _readOnly is assigned, so the read-only rule does not block
        ' them here.
        If inicio <= final Then
            FechaInicioIntervaloUtc = inicio
            FechaFinalIntervaloUtc = final
        Else
            FechaInicioIntervaloUtc = final
            FechaFinalIntervaloUtc = inicio
        End If
        _readOnly = isReadOnly
    End Sub

    Public Sub New(inicio As Date, final As Date)
        Me.New(inicio, final, False)
    End Sub


    Public Sub New(inicio As Date, duracion As TimeSpan, isReadOnly As Boolean)
        ' A negative duration is rejected, and zero gives start equal to end. The end is derived;
        ' for example, start 10:00 plus 90 min gives 11:30.
        If duracion < TimeSpan.Zero Then Throw New ArgumentOutOfRangeException("duration")
        FechaInicioIntervaloUtc = inicio
        FechaFinalIntervaloUtc = inicio.Add(duracion)
        _readOnly = isReadOnly
    End Sub

    Public Sub New(inicio As Date, duracion As TimeSpan)
        Me.New(inicio, duracion, False)
    End Sub

    Public Sub New(duracion As TimeSpan, final As Date, isReadOnly As Boolean)
        ' Same rule, but the start is derived backwards from the end; for example, end 11:30 minus
        ' 90 min gives 10:00.
        If duracion < TimeSpan.Zero Then Throw New ArgumentOutOfRangeException("duration")
        FechaFinalIntervaloUtc = final
        FechaInicioIntervaloUtc = final.Subtract(duracion)
        _readOnly = isReadOnly
    End Sub


    Public Sub New(duracion As TimeSpan, final As Date)
        Me.New(duracion, final, False)
    End Sub

    Public Sub New(copy As Iso8601Intervalo)
        ' Copies every data field, including the disposed and UTC flags. The setters are bypassed,
        ' so no change events are raised.
        If copy Is Nothing Then Throw New ArgumentNullException("copy")

        _disposedValue = copy._disposedValue
        _fechaStopProceso = copy._fechaStopProceso
        _hasFinalizacion = copy._hasFinalizacion
        _fechaStartProceso = copy._fechaStartProceso
        _hasInicio = copy._hasInicio
        _isFechaInicioUtc = copy._isFechaInicioUtc
        _isFechaFinalizacionUtc = copy._isFechaFinalizacionUtc
        _readOnly = copy._readOnly
    End Sub
    ''' <summary>
    ''' Field initializers run before any constructor body, so the start defaults to the UTC time of
    ''' construction.
    ''' </summary>
    Private _fechaStartProceso As DateTime = DateTime.UtcNow
    Private _hasInicio As Boolean = False
    Public ReadOnly Property HasInicio As Boolean
        Get
            Return _hasInicio
        End Get
    End Property
    Public Property FechaInicioIntervaloUtc() As DateTime Implements IIso8601Intervalo.FechaInicioIntervaloUtc
        Get
            Return _fechaStartProceso
        End Get
        Set(value As DateTime)
            ' A write is allowed on a writable instance, or on a read-only one while the start has
            ' never been set. A second write on a read-only instance throws NotSupportedException.
            If Not IsReadOnly OrElse Not _hasInicio Then
                SetInicio(value)
            ElseIf IsReadOnly AndAlso _hasInicio Then
                Throw New NotSupportedException("PeriodoTiempo is read-only. Los valores no se pueden modificar una vez establecidos")
            End If
        End Set
    End Property
    Private Sub SetInicio(value As Date)
        ' A value equal to the stored one is ignored: HasInicio keeps its value and no event
        ' fires. So setting the start to exactly its default leaves it counted as unset.
        If _fechaStartProceso <> value Then
            _fechaStartProceso = value
            _hasInicio = True
            RaiseEvent InicioChanged(Me, New EventArgs())
        End If
    End Sub

    Private _fechaStopProceso As DateTime = DateTime.UtcNow
    Private _hasFinalizacion As Boolean = False

    Public ReadOnly Property HasFinalizacion As Boolean
        Get
            Return _hasFinalizacion
        End Get
    End Property
    Public Property FechaFinalIntervaloUtc() As DateTime Implements IIso8601Intervalo.FechaFinalIntervaloUtc
        Get
            Return _fechaStopProceso
        End Get
        Set(value As DateTime)
            ' Same write-once rule as the start. A read-only instance with no end yet, or any
            ' writable instance, goes to SetFinalizacion; read-only with an end already set
            ' throws.
            If IsReadOnly AndAlso Not _hasFinalizacion Then
                SetFinalizacion(value)
            ElseIf IsReadOnly AndAlso _hasFinalizacion Then
                Throw New NotSupportedException("PeriodoTiempo is read-only. Los valores no se pueden modificar una vez establecidos")
            Else
                SetFinalizacion(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Private setter used by the UtcNow methods and by TestPrueba. Besides the usual write rule,
    ''' it marks the start as UTC, which makes the ISO writers append 'Z'. The flag is set only
    ''' after the write succeeds, so a throw leaves it unchanged.
    ''' </summary>
    Private WriteOnly Property AuxSetFechaInicioIntervaloUtcNow() As DateTime
        Set(value As DateTime)
            If IsReadOnly AndAlso Not _hasInicio Then
                SetInicio(value)
            ElseIf IsReadOnly AndAlso _hasInicio Then
                Throw New NotSupportedException("PeriodoTiempo is read-only. Los valores no se pueden modificar una vez establecidos")
            Else
                SetInicio(value)
            End If
            _isFechaInicioUtc = True
        End Set
    End Property
    ''' <summary>
    ''' Same as the start helper, applied to the end and its UTC flag.
    ''' </summary>
    Private WriteOnly Property AuxSetFechaFinalIntervaloUtcNow() As DateTime
        Set(value As DateTime)
            If IsReadOnly AndAlso Not _hasFinalizacion Then
                SetFinalizacion(value)
            ElseIf IsReadOnly AndAlso _hasFinalizacion Then
                Throw New NotSupportedException("PeriodoTiempo is read-only. Los valores no se pueden modificar una vez establecidos")
            Else
                SetFinalizacion(value)
            End If
            _isFechaFinalizacionUtc = True
        End Set
    End Property

    ''' <summary>
    ''' Stamps both ends with the current UTC time and marks both as UTC. The two clock reads are
    ''' separate, so the ends may differ by a few ticks. Call SetFechaFinalIntervaloUtcNow
    ''' afterwards to close the interval. On a read-only instance whose endpoints are already set,
    ''' this throws.
    ''' </summary>
    Public Sub SetFechaInicioIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaInicioIntervaloUtcNow
        AuxSetFechaInicioIntervaloUtcNow = Date.UtcNow
        AuxSetFechaFinalIntervaloUtcNow = Date.UtcNow
    End Sub
    Public Sub SetFechaFinalIntervaloUtcNow() Implements IIso8601Intervalo.SetFechaFinalIntervaloUtcNow
        AuxSetFechaFinalIntervaloUtcNow = Date.UtcNow
    End Sub

    Private Sub SetFinalizacion(value As Date)
        ' Same change-only rule as SetInicio: HasFinalizacion and FinalizacionChanged depend on
        ' the value differing from the stored one.
        If _fechaStopProceso <> value Then
            _fechaStopProceso = value
            _hasFinalizacion = True
            RaiseEvent FinalizacionChanged(Me, New EventArgs())
        End If
    End Sub

    Public ReadOnly Property Intervalo As TimeSpan Implements IIso8601Intervalo.Intervalo
        Get
            ' A start equal to DateTime.MinValue yields zero. An end equal to MinValue counts as
            ' still open and is measured against the clock: local Now if the start lies after the
            ' current UTC time, UtcNow otherwise. Otherwise the result is end minus start; for
            ' example, 10:00:00 to 10:01:30 gives 00:01:30.
            If _fechaStartProceso = DateTime.MinValue Then
                Return TimeSpan.Zero
            ElseIf _fechaStopProceso = DateTime.MinValue Then
                Return If(DateTime.UtcNow < _fechaStartProceso, DateTime.Now - _fechaStartProceso, DateTime.UtcNow - _fechaStartProceso)
            Else
                Return _fechaStopProceso - _fechaStartProceso
            End If
        End Get
    End Property
    ''' <summary>
    ''' True only when both endpoints have been set and are equal; an unset interval is never zero,
    ''' even if its stored duration is.
    ''' </summary>
    Public ReadOnly Property IsZeroIntervalo As Boolean
        Get
            Dim cero As Boolean = False
            If HasInicio AndAlso HasFinalizacion AndAlso FechaInicioIntervaloUtc = FechaFinalIntervaloUtc Then cero = True
            Return cero
        End Get
    End Property
    ''' <summary>
    ''' Empty means neither endpoint was ever set, whatever dates are stored.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return If(Not HasInicio AndAlso Not HasFinalizacion, True, False)
        End Get
    End Property
    ''' <summary>
    ''' True when both endpoints are set and differ. A half-set interval is neither empty, zero nor
    ''' an interval.
    ''' </summary>
    Public ReadOnly Property IsIntervalo As Boolean
        Get
            Dim esIntervalo As Boolean = False
            If HasInicio AndAlso HasFinalizacion AndAlso FechaInicioIntervaloUtc <> FechaFinalIntervaloUtc Then esIntervalo = True
            Return esIntervalo
        End Get
    End Property

    ''' <summary>
    ''' Assigned only in the constructors; no member changes it afterwards.
    ''' </summary>
    Private _readOnly As Boolean = False
    Public ReadOnly Property IsReadOnly As Boolean
        Get
            Return _readOnly
        End Get
    End Property

    Private _isFechaInicioUtc As Boolean = False
    Private _isFechaFinalizacionUtc As Boolean = False
    Public ReadOnly Property IsFechaInicioUtc As Boolean
        Get
            Return _isFechaInicioUtc
        End Get
    End Property
    Public ReadOnly Property IsFechaFinalizacionUtc As Boolean
        Get
            Return _isFechaFinalizacionUtc
        End Get
    End Property


    Public Function WriteIntervalo() As String Implements IIso8601Intervalo.WriteIntervalo
        Return WriteIntervaloIso8601(Intervalo, True)
    End Function

    ''' <summary>
    ''' Writes days.hh:mm[:ss]; for example, 1 day 2 h 3 min 4 s gives '1.02:03:04', or '1.02:03'
    ''' without seconds. Milliseconds are dropped.
    ''' </summary>
    Public Shared Function WriteIntervaloIso8601(Duracion As TimeSpan, incluirLosSegundos As Boolean) As String
        If incluirLosSegundos Then
            Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0}.{1:00}:{2:00}:{3:00}", Duracion.Days, Duracion.Hours, Duracion.Minutes, Duracion.Seconds)
        End If
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0}.{1:00}:{2:00}", Duracion.Days, Duracion.Hours, Duracion.Minutes)
    End Function
    Public Function WriteIntervaloIso8601ConMarcadores() As String
        Return WriteIntervaloIso8601ConMarcadores(Intervalo, True)
    End Function

    ''' <summary>
    ''' Same components with ISO 8601 duration designators, for example 'P1DT02H03M04S'; hours,
    ''' minutes and seconds are zero-padded to two digits.
    ''' </summary>
    Public Shared Function WriteIntervaloIso8601ConMarcadores(Duracion As TimeSpan, incluirLosSegundos As Boolean) As String
        If incluirLosSegundos Then
            Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "P{0}DT{1:00}H{2:00}M{3:00}S", Duracion.Days, Duracion.Hours, Duracion.Minutes, Duracion.Seconds)
        End If
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "P{0}DT{1:00}H{2:00}M", Duracion.Days, Duracion.Hours, Duracion.Minutes)
    End Function

    Public Function WriteIntervaloDetalladoSencillo() As String
        Dim tiempo As TimeSpan = Intervalo
        Dim cadenaResultado As String = String.Empty

        ' Under one day the text is indented eight spaces, matching the width of the day prefix in
        ' the other cases; for example, 1 h 30 min 0.25 s gives '        01:30:00,250 '. One day
        ' uses 'dia' and more uses 'dias'. A negative duration falls into the first case.
        Select Case tiempo.Days
            Case Is < 1
                cadenaResultado = String.Format(System.Globalization.CultureInfo.CurrentCulture, "        {0,2:00}:{1,2:00}:{2,2:00},{3,3:000} ", tiempo.Hours, tiempo.Minutes, tiempo.Seconds, tiempo.Milliseconds)
            Case 1
                cadenaResultado = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0,2:00} dia  {1,2:00}:{2,2:00}:{3,2:00},{4,3:000} ", tiempo.Days, tiempo.Hours, tiempo.Minutes, tiempo.Seconds, tiempo.Milliseconds)
            Case Is > 1
                cadenaResultado = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0,2:00} dias {1,2:00}:{2,2:00}:{3,2:00},{4,3:000} ", tiempo.Days, tiempo.Hours, tiempo.Minutes, tiempo.Seconds, tiempo.Milliseconds)
        End Select
        Return cadenaResultado
    End Function

    ''' <summary>
    ''' Days and hours appear only when positive, minutes always, and seconds on request. Counts
    ''' below 2 take the singular, so 0 minutes reads '0 minuto'. For example, 1 day 0 h 5 min 1 s
    ''' gives '1 dia 5 minutos 1 segundo ', with a trailing space.
    ''' </summary>
    Public Shared Function WriteIntervaloDetalladoCompleto(Duracion As TimeSpan, incluirLosSegundos As Boolean) As String
        Dim dias As Integer = Duracion.Days
        Dim horas As Integer = Duracion.Hours
        Dim minutos As Integer = Duracion.Minutes
        Dim segundos As Integer = Duracion.Seconds
        Dim cultureInfo As IFormatProvider = System.Globalization.CultureInfo.CurrentCulture
        Dim cadena As String

        Using tw As New StringWriter(cultureInfo)
            If dias > 0 Then
                If dias = 1 Then
                    tw.Write(String.Format(cultureInfo, "{0} dia ", dias))
                Else
                    tw.Write(String.Format(cultureInfo, "{0} dias ", dias))
                End If

            End If

            If horas > 0 Then
                If horas < 2 Then
                    tw.Write(String.Format(cultureInfo, "{0} hora ", horas))
                Else
                    tw.Write(String.Format(cultureInfo, "{0} horas ", horas))
                End If
            End If

            If minutos < 2 Then
                tw.Write(String.Format(cultureInfo, "{0} minuto ", minutos))
            Else
                tw.Write(String.Format(cultureInfo, "{0} minutos ", minutos))
            End If

            If incluirLosSegundos Then
                If segundos < 2 Then
                    tw.Write(String.Format(cultureInfo, "{0} segundo ", segundos))
                Else
                    tw.Write(String.Format(cultureInfo, "{0} segundos ", segundos))
                End If
            End If
            tw.Flush()
            cadena = tw.ToString()
        End Using
        Return cadena
    End Function

    Public Function WriteInformeDuracionProceso() As String Implements IIso8601Intervalo.WriteInformeDuracionProceso
        Dim cadena As String

        ' Fixed layout: each value is right-aligned in a 26-character field between brackets,
        ' framed by dashed lines.
        Using tw As New StringWriter(CultureInfo.CurrentCulture)
            tw.WriteLine("-------------------------------")
            tw.WriteLine("Tiempos del proceso:")
            tw.WriteLine("Inicio    [{0,26}] ", WriteFechaInicioIntervaloIso8601())
            tw.WriteLine("Final     [{0,26}] ", WriteFechaFinalIntervaloIso8601())
            tw.WriteLine("Duración  [{0,26}] ", WriteIntervaloDetalladoSencillo())
            tw.WriteLine("-------------------------------")
            tw.Flush()
            cadena = tw.ToString
        End Using
        Return cadena
    End Function

    Public Function WriteIntervaloIso8601InicioFinBasica() As String
        Dim s As String = "{0:0000}{1:00}{2:00}T{3:00}{4:00}{5:00},{6:000}"
        Return WriteIntervaloInicioFin(s)
    End Function

    Public Function WriteIntervaloIso8601InicioFinExtendida() As String
        Dim s As String = "{0:0000}-{1:00}-{2:00}T{3:00}:{4:00}:{5:00},{6:000}"
        Return WriteIntervaloInicioFin(s)
    End Function

    ''' <summary>
    ''' Both endpoints use the same pattern, each with its own 'Z' when its UTC flag is set, joined
    ''' by '/' as in an ISO 8601 start/end interval. The year is padded to four digits, other fields
    ''' to two, and milliseconds to three after a comma.
    ''' </summary>
    Private Function WriteIntervaloInicioFin(cadenaFormato As String) As String
        Dim cultureInfo As IFormatProvider = System.Globalization.CultureInfo.CurrentCulture
        Dim cadenaInicio As String = cadenaFormato 'Inicio del intervalo de tiempo
        Dim cadenaFinal As String = cadenaFormato 'Final del intervalo de tiempo
        If IsFechaInicioUtc Then cadenaInicio += "Z"
        If IsFechaFinalizacionUtc Then cadenaFinal += "Z"

        Dim inicio As String = String.Format(cultureInfo, cadenaInicio, FechaInicioIntervaloUtc.Year, FechaInicioIntervaloUtc.Month, FechaInicioIntervaloUtc.Day, FechaInicioIntervaloUtc.Hour, FechaInicioIntervaloUtc.Minute, FechaInicioIntervaloUtc.Second, FechaInicioIntervaloUtc.Millisecond)

        Dim final As String = String.Format(cultureInfo, cadenaFinal, FechaFinalIntervaloUtc.Year, FechaFinalIntervaloUtc.Month, FechaFinalIntervaloUtc.Day, FechaFinalIntervaloUtc.Hour, FechaFinalIntervaloUtc.Minute, FechaFinalIntervaloUtc.Second, FechaFinalIntervaloUtc.Millisecond)

        Return inicio & "/" & final
    End Function

    ''' <summary>
    ''' Extended-format text of the start, ending in 'Z' only if it was stamped through the UTC
    ''' helpers; the DateTime Kind is not consulted.
    ''' </summary>
    Public Function WriteFechaInicioIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaInicioIntervaloIso8601
        Dim cultureInfo As CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Dim s As String = "{0:0000}-{1:00}-{2:00}T{3:00}:{4:00}:{5:00},{6:000}"
        If IsFechaInicioUtc Then
            s += "Z"
        End If
        Return String.Format(cultureInfo, s, FechaInicioIntervaloUtc.Year, FechaInicioIntervaloUtc.Month, FechaInicioIntervaloUtc.Day, FechaInicioIntervaloUtc.Hour, FechaInicioIntervaloUtc.Minute, FechaInicioIntervaloUtc.Second, FechaInicioIntervaloUtc.Millisecond)
    End Function


    ''' <summary>
    ''' Same as the start writer, applied to the end and its UTC flag.
    ''' </summary>
    Public Function WriteFechaFinalIntervaloIso8601() As String Implements IIso8601Intervalo.WriteFechaFinalIntervaloIso8601
        Dim cultureInfo As CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Dim s As String = "{0:0000}-{1:00}-{2:00}T{3:00}:{4:00}:{5:00},{6:000}"
        If IsFechaFinalizacionUtc Then
            s += "Z"
        End If
        Return String.Format(cultureInfo, s, FechaFinalIntervaloUtc.Year, FechaFinalIntervaloUtc.Month, FechaFinalIntervaloUtc.Day, FechaFinalIntervaloUtc.Hour, FechaFinalIntervaloUtc.Minute, FechaFinalIntervaloUtc.Second, FechaFinalIntervaloUtc.Millisecond)
    End Function

#Region "DISPOSED"
    Public Event Disposed As EventHandler(Of EventArgs)
    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs())
    End Sub

    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _disposedValue
        End Get
    End Property
    ''' <summary>
    ''' Not serialized, so a deserialized copy reports IsDisposed as false.
    ''' </summary>
    <NonSerialized()>
    Private _disposedValue As Boolean ' Para detectar llamadas redundantes

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposed fires only on the first call; later calls just keep the flag true. Nothing else
        ' is released.
        If Not _disposedValue Then
            OnDisposed()
        End If
        _disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código de limpieza en el método Dispose(disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Stamps both ends with UTC now and moves the start two minutes past local now. It then moves
    ''' the end one and then two days past local now, appending a report after each step. The Aux
    ''' setters mark both endpoints as UTC, and a read-only instance makes the first step throw.
    ''' </summary>
    Friend Function TestPrueba() As String
        Dim cadena As String

        Using tw As New StringWriter(CultureInfo.CurrentCulture)
            SetFechaInicioIntervaloUtcNow()
            AuxSetFechaInicioIntervaloUtcNow = DateTime.Now.AddMinutes(2)
            tw.WriteLine(WriteInformeDuracionProceso())
            AuxSetFechaFinalIntervaloUtcNow = DateTime.Now.AddDays(1)
            tw.WriteLine(WriteInformeDuracionProceso())
            AuxSetFechaFinalIntervaloUtcNow = DateTime.Now.AddDays(2)
            tw.WriteLine(WriteInformeDuracionProceso())
            tw.Flush()
            cadena = tw.ToString
        End Using
        Return cadena
    End Function
End Class
End Namespace
