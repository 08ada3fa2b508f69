' A user control that shows the progress of active threads and subprocesses. Their initial and
' pending counts are kept only as formatted label text and read back by parsing. From them it sets
' two progress bars and a remaining-time estimate. ZInicializar sets the initial counts and
' creates the estimator that later updates rely on. ZActualizarInformacion then sets the pending
' counts, refreshes both bars and the estimate, and starts Timer1, whose ticks recompute the
' estimate until ZMostrarLabelErrores stops it.
Imports System.Globalization
Imports System.Windows.Forms
Imports BorradoSeguro2024.Util.Fechas
Imports BorradoSeguro2024.Util.Numeros

Public Class UCInfoHilos


    ''' <summary>
    ''' Text that cannot be parsed yields 0, so a blank or unexpected label reads as zero instead of
    ''' throwing.
    ''' </summary>
    Private Shared Function ConvertToInteger(texto As String) As Integer
        Dim valorNumerico As Integer = 0
        ' The text carries the thousands separator that ConvertToString writes.
        If Integer.TryParse(texto, NumberStyles.AllowThousands, CultureInfo.CurrentCulture, valorNumerico) Then
            Return valorNumerico
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Writes group separators and no decimals, e.g. 12345 becomes "12,345" under an English
    ''' culture, and ConvertToInteger reads it back with the same culture.
    ''' </summary>
    Private Shared Function ConvertToString(texto As Integer) As String
        Dim cultureEs As CultureInfo = CultureInfo.CurrentCulture
        Return texto.ToString("#,##0", cultureEs)
    End Function

    Public Sub ZClear()
        ' Initialization runs first, so the update below finds a fresh estimator; with all counts
        ' zero both bars go to 0 and the label shows "Hecho".
        ZInicializar(0, 0)
        ZActualizarInformacion(0, 0)
    End Sub

    ''' <summary>
    ''' The value lives only in the label, so the getter parses what the private setter formatted.
    ''' </summary>
    Public Property ZHilosActivosIniciales As Integer
        Get
            Return ConvertToInteger(LabelColumnaInicialesHilosActivos.Text)
        End Get
        Private Set(value As Integer)
            LabelColumnaInicialesHilosActivos.Text = ConvertToString(value)
        End Set
    End Property

    Public Property ZHilosActivosPendientes As Integer
        Get
            Return ConvertToInteger(LabelColumnaPendientesHilosActivos.Text)
        End Get
        Private Set(value As Integer)
            LabelColumnaPendientesHilosActivos.Text = ConvertToString(value)
        End Set
    End Property

    Public Property ZSubprocesosIniciales As Integer
        Get
            Return ConvertToInteger(LabelColumnaInicialesSubprocesos.Text)
        End Get
        Private Set(value As Integer)
            LabelColumnaInicialesSubprocesos.Text = ConvertToString(value)
        End Set
    End Property


    Public Property ZSubprocesosPendientes As Integer
        Get
            Return ConvertToInteger(LabelColumnaPendientesSubprocesos.Text)
        End Get
        Private Set(value As Integer)
            LabelColumnaPendientesSubprocesos.Text = ConvertToString(value)
        End Set
    End Property


    Private Function ZActualizarProgressBarHilosActivos() As Integer
        ' When both counts are zero there is nothing to track, so the bar is set to 0 without
        ' calling the percentage helper.
        If ZHilosActivosIniciales = 0 AndAlso ZHilosActivosPendientes = 0 Then
            UcProgressBarMultihilosHilosActivos.Value = 0
        Else
            UcProgressBarMultihilosHilosActivos.Value =
                CalculosPorcentajes.PorcentajeProcesoRealizadoInverso(ZHilosActivosPendientes, ZHilosActivosIniciales)
        End If

        Return UcProgressBarMultihilosHilosActivos.Value
    End Function

    Private Function ZActualizarProgressBarSubprocesos() As Integer
        If ZSubprocesosIniciales = 0 AndAlso ZSubprocesosPendientes = 0 Then
            UcProgressBarMultihilosSubprocesos.Value = 0
        Else
            UcProgressBarMultihilosSubprocesos.Value =
                CalculosPorcentajes.PorcentajeProcesoRealizadoInverso(ZSubprocesosPendientes, ZSubprocesosIniciales)
        End If

        Return UcProgressBarMultihilosSubprocesos.Value
    End Function

    ''' <summary>
    ''' The pending counts must be set before the bars are refreshed, and the bars before the
    ''' estimate, because the estimate reads the bar values.
    ''' </summary>
    Public Sub ZActualizarInformacion(hilosActivosPendientes As Integer, subprocesosPendientes As Integer)
        ZHilosActivosPendientes = hilosActivosPendientes
        ZSubprocesosPendientes = subprocesosPendientes
        ZActualizarProgressBarHilosActivos()
        ZActualizarProgressBarSubprocesos()
        CalculoTiempoEstimadoDuracionDelProceso()
        ' The timer keeps the time estimate refreshing between calls to this method.
        Timer1.Enabled = True
        Invalidate()
    End Sub

    Private _objTiempoEstimadoDuracionProceso As CalculoTiempoEstimadoDuracionProceso


    Public Sub ZInicializar(hilosActivosIniciales As Integer, subprocesosIniciales As Integer)
        ZHilosActivosIniciales = hilosActivosIniciales
        ZSubprocesosIniciales = subprocesosIniciales

        UcProgressBarMultihilosHilosActivos.Value = 0
        UcProgressBarMultihilosSubprocesos.Value = 0
        ' It is replaced on each initialization, so the estimate starts over for the new run.
        _objTiempoEstimadoDuracionProceso = New CalculoTiempoEstimadoDuracionProceso
        LabelErrores.Visible = False
    End Sub

    Public Sub ZMostrarLabelErrores(value As Boolean)
        LabelErrores.Visible = value
        ' This stops the periodic estimate refresh whatever value is passed.
        Timer1.Enabled = False
    End Sub

    Private Sub CalculoTiempoEstimadoDuracionDelProceso()
        ' A sum of zero means both bars are at 0, which is reported as done.
        Dim porcentajeMedio As Integer = UcProgressBarMultihilosHilosActivos.Value + UcProgressBarMultihilosSubprocesos.Value

        If porcentajeMedio = 0 Then
            LabelTiempoEstimado.Text = "Hecho"
            Return
        End If

        ' This averages the two bars, e.g. 40 and 71 give 55.5, which Convert.ToInt32 rounds to
        ' the even 56.
        porcentajeMedio = Convert.ToInt32(porcentajeMedio / 2)

        Dim tiempo As TimeSpan =
            _objTiempoEstimadoDuracionProceso.CalculoEstimadoHastaTerminacionProceso(porcentajeMedio)
        LabelTiempoEstimado.Text = QuedanAproximadamante(tiempo)
    End Sub

    Private Function QuedanAproximadamante(tiempo As TimeSpan) As String
        Dim textoTiempo As String = String.Empty
        ' Over 59 minutes it shows whole hours plus the Minutes component, e.g. 125 minutes gives
        ' 2 hours and 5 minutes. Over one minute it shows total minutes, over one second it shows
        ' seconds, and anything else shows "Hecho".
        If tiempo.TotalMinutes > 1 Then
            If tiempo.TotalMinutes > 59 Then
                textoTiempo = String.Format(CultureInfo.CurrentCulture,
                                            "Quedan aproximadamente  {0,1:0} hora(s) y {1,1:0} minutos", Math.Truncate(tiempo.TotalHours),
                                            tiempo.Minutes)
            Else
                ' The "0" format rounds fractional minutes, e.g. 7.6 shows as 8.
                textoTiempo = String.Format(CultureInfo.CurrentCulture, "Quedan aproximadamente {0,1:0} minutos",
                                            tiempo.TotalMinutes)
            End If
        Else
            If tiempo.TotalSeconds > 1 Then
                textoTiempo = String.Format(CultureInfo.CurrentCulture, "Quedan aproximadamente {0,1:0} segundos",
                                            tiempo.TotalSeconds)
            Else
                textoTiempo = "Hecho"
            End If
        End If

        Return textoTiempo
    End Function

    ''' <summary>
    ''' Each tick re-estimates from the current bar values, so the time left changes even without
    ''' new counts.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        CalculoTiempoEstimadoDuracionDelProceso()
    End Sub
End Class
