Namespace Util.Log
''' <summary>
''' Contrato de las clases que llevan su propio log (LogSencillo o una clase que le pasa las llamadas).
''' </summary>
Public Interface ILogSencillo
    Event LogChanged As EventHandler(Of EventArgs)
    Sub LogClear()
    ReadOnly Property LogToString As String
    Function LogWrite(texto As String) As String
    Function LogWrite(texto As String, prefijoLog As TipoLogE) As String
    Function LogWriteLine(texto As String) As String
    Function LogWriteLine(texto As String, prefijoLog As TipoLogE) As String
End Interface
End Namespace
