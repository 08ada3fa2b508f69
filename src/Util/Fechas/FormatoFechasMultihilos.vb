' Formatting helpers that serialize calls across threads: each function holds its own lock object
' while it formats, and any exception is rethrown unchanged.
Namespace Util.Fechas
Public NotInheritable Class FormatoFechasMultihilos
    Private Sub New()

    End Sub

    Private Shared _formatFechaLock As New Object

    Public Shared Function FormatFecha(fecha As DateTime) As String
        Try
            SyncLock _formatFechaLock
                ' The 'u' pattern gives sortable 'yyyy-MM-dd HH:mm:ssZ' text from the value as
                ' given, without converting it to UTC.
                Return fecha.ToString("u", System.Globalization.CultureInfo.CurrentCulture)
            End SyncLock
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Shared _formatTimeSpanLock As New Object
    Public Shared Function FormatTimeSpan(tiempo As TimeSpan) As String
        Try
            SyncLock _formatTimeSpanLock
                If tiempo.TotalSeconds < 0 Then
                    Return "< 1 seg."
                End If
                ' Below 9 s only the seconds component is shown, so 5.7 s gives '< 5 seg.'. From 9
                ' s on, total hours are truncated, so 1 day 2 h 3 min 4 s gives '26:03:04'.
                If tiempo.TotalSeconds < 9 Then
                    Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "< {0,1:0} seg.", tiempo.Seconds)
                End If
                Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0,2:00}:{1,2:00}:{2,2:00}", Math.Truncate(tiempo.TotalHours), tiempo.Minutes, tiempo.Seconds)
            End SyncLock
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
End Namespace
