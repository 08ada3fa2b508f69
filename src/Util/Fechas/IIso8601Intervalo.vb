Namespace Util.Fechas
''' <summary>
''' Inicio, final y duracion de un proceso. Iso8601Intervalo lo implementa y las clases del proceso
''' de borrado le pasan las llamadas.
''' </summary>
Public Interface IIso8601Intervalo
    Property FechaInicioIntervaloUtc As Date
    Property FechaFinalIntervaloUtc As Date
    ReadOnly Property Intervalo As TimeSpan
    Sub SetFechaInicioIntervaloUtcNow()
    Sub SetFechaFinalIntervaloUtcNow()
    Function WriteFechaInicioIntervaloIso8601() As String
    Function WriteFechaFinalIntervaloIso8601() As String
    Function WriteInformeDuracionProceso() As String
    Function WriteIntervalo() As String
End Interface
End Namespace
