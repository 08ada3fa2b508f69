''' <summary>
''' The exception for a file in use by another process, with a fixed text put ahead of every
''' message. HiloBorradoSeguroUnFichero rewraps a caught one, so the new message carries this text
''' again before the framed log.
''' </summary>
Public Class StrategyIOException
    Inherits StrategyException

    Private Const _MENSAJE_DEFECTO As String = "El proceso no puede obtener acceso al archivo porque está siendo utilizado en otro proceso."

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
