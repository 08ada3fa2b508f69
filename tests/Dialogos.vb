''' <summary>
''' Answers the modal dialogs that the code under test opens on this thread: each time a modal
''' form is showing, the next action is run on it (a Windows Forms timer ticks inside the modal
''' loop). Every action must close the dialog it gets.
''' </summary>
Friend NotInheritable Class Dialogos
    Implements IDisposable

    Private ReadOnly _acciones As Queue(Of Action(Of Form))
    Private ReadOnly _reloj As New Timer With {.Interval = 100}

    Public Sub New(ParamArray acciones() As Action(Of Form))
        _acciones = New Queue(Of Action(Of Form))(acciones)
        AddHandler _reloj.Tick, AddressOf Responder
        _reloj.Start()
    End Sub

    Public ReadOnly Property Pendientes As Integer
        Get
            Return _acciones.Count
        End Get
    End Property

    Private Sub Responder(sender As Object, e As EventArgs)
        Dim dialogo As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialogo Is Nothing OrElse _acciones.Count = 0 Then Return
        _acciones.Dequeue()(dialogo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _reloj.Dispose()
    End Sub

End Class
