'Para generar un SYstem.NullReferenceException de forma propia
Public Class StrategyNullReferenceException
    Inherits StrategyException


    ''' <summary>
    ''' A fixed Spanish text put ahead of every message, naming a file held open exclusively by
    ''' another program as the usual cause.
    ''' </summary>
    Private Const _MENSAJE_DEFECTO As String = "Este error *normalmente* se debe a que el fichero esta abierto en modo esclusivo por otro programa. (Por ejemplo Microsoft Word)"

    Public Sub New()
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine)
    End Sub
    Public Sub New(message As String)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine & message)
    End Sub
    ''' <summary>
    ''' With only an inner exception, the message is the fixed text plus a newline, and the inner
    ''' exception is passed on unchanged.
    ''' </summary>
    Public Sub New(innerException As Exception)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine, innerException)
    End Sub
    Public Sub New(message As String, innerException As Exception)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine & message, innerException)

    End Sub
End Class
