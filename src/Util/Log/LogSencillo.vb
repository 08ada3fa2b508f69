Imports System.Text
Imports System.ComponentModel

Namespace Util.Log
''' <summary>
''' Clase de ayuda para mostrar mensajes en pantalla y log de ejecución 
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class LogSencillo
    Implements IDisposable

#Region " Contructores "
    ''' <summary>
    ''' The buffer starts with one empty line; LogClear restores the same state.
    ''' </summary>
    Sub New()
        Me._SB = New System.Text.StringBuilder(256)
        Me._SB.AppendLine()
    End Sub

#End Region
#Region " Propiedades "
    ''' <summary>
    ''' String con el Log almacenado
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LogToString() As String
        Get
            ' After Dispose the buffer is Nothing, so this returns an empty string instead of
            ' throwing.
            If Me._SB Is Nothing Then
                Return String.Empty
            End If
            Return Me._SB.ToString()
        End Get
    End Property
#End Region
#Region " Eventos "
    ''' <summary>
    ''' LogChanged is raised synchronously on the writing thread after each write. It is not raised
    ''' by LogClear or by LogWrite with empty text.
    ''' </summary>
    Public Event LogChanged As EventHandler(Of EventArgs)

#End Region
#Region " Metodos "

    ''' <summary>
    ''' Devuelve el prefijo (Inicio) de una linea de Log 
    ''' </summary>
    ''' <param name="tipoLog"></param>
    ''' <returns>String con el texto a Añadir - Ejemplo Text: -> Information</returns>
    ''' <remarks>usado por los metodos simplificados de los mostrar informacion Information:, Problem:, Error:</remarks>
    Public Shared Function LogGetPrefijo(ByVal tipoLog As TipoLogE) As String
        SyncLock GetPrefijoLogLook
            ' Every prefix is padded to 14 characters, so the messages line up, for example
            ' "Información.: Hecho" and "Error.......: Hecho".
            Select Case tipoLog
                Case TipoLogE.None
                    Return String.Empty
                Case TipoLogE.Informacion
                    Return "Información.: "
                Case TipoLogE.Problema
                    Return "Problema....: "
                Case TipoLogE.Error
                    Return "Error.......: "
                Case Else
                    ' Values outside the four named members throw InvalidEnumArgumentException.
                    Throw New InvalidEnumArgumentException("tipoLog", CInt(tipoLog), GetType(TipoLogE))
            End Select
        End SyncLock
    End Function

    ''' <summary>
    ''' Coloca en el log del Form (en el Buffer) el texto que se le pasa 
    ''' </summary>
    ''' <param name="texto">Texto a mostrar</param>
    ''' <param name="prefijoLog">Prefijo en el texto [Black, Info, Problem, Error, LogInfo]</param>
    ''' <returns>Texto que se mando mostrar, si el texto es vació se devuelve String.Empty </returns>
    ''' <remarks></remarks>
    ''' <example>
    ''' Prueba(".log.InfoMessage(""Mensaje que se introduce en el LOG"", LogForm.TipoLogE.Info)
    ''' </example>
    Public Function LogWriteLine(ByVal texto As String, ByVal prefijoLog As TipoLogE) As String
        Dim resul As String = String.Empty
        ' Unlike LogWrite, empty text here still appends a line break and raises LogChanged.
        If String.IsNullOrEmpty(texto) Then
            resul = String.Empty
        Else
            resul = LogSencillo.LogGetPrefijo(prefijoLog) & texto
        End If
        ' After Dispose the buffer is Nothing, so every write method throws
        ' NullReferenceException.
        Me.AppendLineBloqueada(resul)
        RaiseEvent LogChanged(Me, New EventArgs())
        Return resul
    End Function

    ''' <summary>
    ''' Me añade al log una linea de texto 
    ''' </summary>
    ''' <param name="texto">Texto a introducir en el Log</param>
    ''' <returns>El texto afectado si el texto es Nothing se devuelve String.Empty </returns>
    ''' <remarks></remarks>
    Public Function LogWriteLine(ByVal texto As String) As String
        ' A null text becomes empty, so the returned value is never Nothing.
        If String.IsNullOrEmpty(texto) Then
            texto = String.Empty
        End If
        Me.AppendLineBloqueada(texto)
        RaiseEvent LogChanged(Me, New EventArgs())
        Return texto
    End Function

    ''' <summary>
    ''' Coloca en el log (Buffer) el texto que se le pasa, con al prefijo indicado en las [] con independencia de lo que inserte
    ''' </summary>
    ''' <param name="texto">Texto a mostrar</param>
    ''' <param name="prefijoLog"></param>
    ''' <returns>Texto que se mando mostrar, si el texto es vació se devuelve String.Empty </returns>
    ''' <remarks></remarks>
    ''' <example>
    '''  Prueba(".logInfoMessage(""Mensaje que se introduce en el LOG...")
    ''' </example>
    Public Function LogWrite(ByVal texto As String, ByVal prefijoLog As TipoLogE) As String
        Dim resul As String = String.Empty
        If String.IsNullOrEmpty(texto) Then
            resul = String.Empty
        Else
            resul = LogSencillo.LogGetPrefijo(prefijoLog) & texto
            ' No line break is added, so consecutive LogWrite calls join on one line. Empty text
            ' is ignored entirely.
            Me.AppendBloqueada(resul)
            RaiseEvent LogChanged(Me, New EventArgs())
        End If
        Return resul
    End Function

    ''' <summary>
    ''' Coloca en el log (Buffer) el texto que se le pasa
    ''' </summary>
    ''' <param name="texto">Texto a mostrar</param>
    ''' <returns>Texto que se mando mostrar, si el texto es vació se devuelve String.Empty </returns>
    ''' <remarks></remarks>
    ''' <example>
    '''  Prueba(".logInfoMessage(""Mensaje que se introduce en el LOG...")
    ''' </example>
    Public Function LogWrite(ByVal texto As String) As String
        Dim resul As String = String.Empty
        If String.IsNullOrEmpty(texto) Then
            resul = String.Empty
        Else
            resul = texto
            Me.AppendBloqueada(resul)
            RaiseEvent LogChanged(Me, New EventArgs())
        End If
        Return resul
    End Function

    ''' <summary>
    ''' No LogChanged is raised, so listeners do not see the clear.
    ''' </summary>
    Public Sub LogClear()
        ' Under the same lock as the writes, so a write from another thread never meets it halfway.
        SyncLock _appendBloqueadaLook
            Me._SB.Clear()
            Me._SB.AppendLine()
        End SyncLock
    End Sub

#End Region
#Region " Metodos Privados "
    Private Sub AppendLineBloqueada(ByVal texto As String)
        ' The lock object is shared, so writes from all instances are serialized against each
        ' other.
        SyncLock _appendBloqueadaLook
            Me._SB.AppendLine(texto)
        End SyncLock
    End Sub
    Private Sub AppendBloqueada(ByVal texto As String)
        SyncLock _appendBloqueadaLook
            Me._SB.Append(texto)
        End SyncLock
    End Sub
#End Region
#Region " Campos "
    Private _SB As System.Text.StringBuilder = Nothing
    Private Shared GetPrefijoLogLook As Object = New Object()
    Private Shared _appendBloqueadaLook As Object = New Object()
#End Region

#Region " IDisposable "

    ''' <summary>
    ''' Indica que la clase a sido eliminada
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Disposed As EventHandler(Of EventArgs)
    ''' <summary>
    ''' Ejecuta el evento IDisposable desde el metodo Dispose de la clase
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Devuelve si el componente ya ha sido eliminado
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _disposedValue
        End Get
    End Property
    ''' <summary>
    ''' Indica si el componente ya ha sido eliminado
    ''' </summary>
    ''' <remarks></remarks>
    Private _disposedValue As Boolean = False        ' Para detectar llamadas redundantes

    ''' <summary>
    ''' Liberar los recursos del componente
    ''' </summary>
    ''' <remarks></remarks>
    ' Visual Basic agrega este código para implementar correctamente el modelo Dispose desechable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código para limpiar en la instrucción Dispose(ByVal disposing As Boolean) anterior.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Eliminar de manera limpia el componente
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The Disposed event is raised only on the first call; later calls only set the flag
        ' again.
        If Not Me._disposedValue Then

            'Liberar los SB
            If Me._SB IsNot Nothing Then
                ' Dropping the buffer makes LogToString return an empty string from now on.
                Me._SB = Nothing
            End If

            'Desencadenar el Dispose
            Me.OnDisposed()


        End If
        Me._disposedValue = True
    End Sub

#End Region

End Class
End Namespace
