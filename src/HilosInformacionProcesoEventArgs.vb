''' <summary>
''' Event data that carries one message string, fixed at construction because the setter is private
''' and only the constructor assigns it.
''' </summary>
Public Class HilosInformacionProcesoEventArgs
    Inherits EventArgs

    Public Sub New(textoMensaje As String)
        _TextoMensaje = textoMensaje
    End Sub

    Private _TextoMensaje As String
    Public Property TextoMensaje() As String
        Get
            Return Me._TextoMensaje
        End Get
        Private Set(ByVal value As String)
            Me._TextoMensaje = value
        End Set
    End Property

End Class
