''' <summary>
''' An exception for invalid arguments. Each constructor puts a fixed Spanish text and a newline
''' ahead of the message, so New("x") gives the fixed text, a newline and "x", and it passes any
''' inner exception on unchanged.
''' </summary>
Public Class StrategyArgumentException
    Inherits StrategyException

    Private Const _MENSAJE_DEFECTO As String = "Uno de los argumentos proporcionados para un método no es válido."

    Public Sub New()
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine)
    End Sub
    Public Sub New(message As String)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine & message)
    End Sub
    Public Sub New(innerException As Exception)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine, innerException)
    End Sub
    Public Sub New(message As String, innerException As Exception)
        MyBase.New(_MENSAJE_DEFECTO & Environment.NewLine & message, innerException)
    End Sub

End Class
