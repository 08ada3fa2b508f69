' An InvalidOperationException for an enumeration value that is not allowed at the point where it
' is used. The four short constructors put the caller's message first and add the fixed default
' text on a new line. The detailed constructors instead build a multi-line report holding the UTC
' time, class, function, enumeration name, offending value and message, and leave the default text
' out.
Imports System.Globalization

Namespace Util.Enumeraciones

    <Serializable()> _
    Public Class EnumeracionInvalidOperationException
        Inherits InvalidOperationException

        Private Const MESAJE_DEFECTO As String = "¡¡¡ OJITO !!!Este error (normalmente) se produce porque se intenta usar un valor de la enumeracion que en esta parte del código, el valor usado no esta permitido"

        Public Sub New()
            MyBase.New(MESAJE_DEFECTO)
        End Sub

        Public Sub New(ByVal message As String)
            ' In VB, concatenating with Nothing gives an empty string, so a null message yields a
            ' line break followed by the default text.
            MyBase.New(message & Environment.NewLine & MESAJE_DEFECTO)
        End Sub

        Public Sub New(innerException As Exception)
            MyBase.New(MESAJE_DEFECTO, innerException)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message & Environment.NewLine & MESAJE_DEFECTO, innerException)
        End Sub

        Public Sub New(clase As String, funcion As String, nombreEnumeracion As String, valorElseDelError As String, mensajeDeError As String)
            MyBase.New(" ### ERROR ### " & Environment.NewLine & _
                       "Hora (UTC) = " & DateTime.UtcNow.ToString("u", CultureInfo.CurrentCulture) & Environment.NewLine & _
                       "Nombre de la clase   = " & clase & Environment.NewLine & _
                       "Nombre de la funcion  = " & funcion & Environment.NewLine & _
                       "Enumeracion = " & nombreEnumeracion & Environment.NewLine & _
                       "Valor del error = " & valorElseDelError & Environment.NewLine & _
                       "Mensaje de error  = " & mensajeDeError & Environment.NewLine)
        End Sub

        Public Sub New(clase As String, funcion As String, nombreEnumeracion As String, valorElseDelError As String)
            ' Fills the missing message with a fixed placeholder, so the report keeps its full set
            ' of lines.
            Me.New(clase, funcion, nombreEnumeracion, valorElseDelError, "sin mensaje de error")
        End Sub

    End Class
End Namespace
