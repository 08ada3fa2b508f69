' Defines an exception, derived from InvalidEnumArgumentException, for an enumeration value that
' falls into an Else branch. Each constructor either uses a fixed warning text alone or appends it
' after the caller's message. The field-based constructors build a labelled report and pass it
' through the message constructor.
Imports System.ComponentModel

Namespace Util.Enumeraciones

    ''' <summary>
    ''' Esta clase representa un tipo de Excepción que se utilizará para detectar un error cuando se produce el ELSE en una enumeración.
    ''' </summary>
    <Serializable>
    Public Class EnumeracionElseException : Inherits InvalidEnumArgumentException

        Private Const MESAJE_DEFECTO As String = "¡¡¡ OJITO !!!Este error (normalmente) se produce porque se a modificado la enumeración y no se han  modificado los valores (de la enumeración) en la función que la utiliza"


        ''' <summary>
        ''' Constructor de la clase
        ''' </summary>
        Public Sub New()
            MyBase.New(MESAJE_DEFECTO)
        End Sub

        Public Sub New(message As String)
            ' The caller's text comes first, then a newline, then the warning; a Nothing message
            ' concatenates as empty, so the result starts with a newline.
            MyBase.New(message & Environment.NewLine & MESAJE_DEFECTO)
        End Sub

        Public Sub New(innerException As [Exception])
            ' Only the warning becomes the message here; the inner exception's message is not
            ' merged into it.
            MyBase.New(MESAJE_DEFECTO, innerException)
        End Sub

        Public Sub New(message As String, innerException As [Exception])
            MyBase.New(message & Environment.NewLine & MESAJE_DEFECTO, innerException)
        End Sub

        Public Sub New(clase As String, funcion As String, nombreEnumeracion As String, valorElseDelError As String, mensajeDeError As String)
            ' Format "u" gives a sortable UTC pattern ending in Z, and each field gets its own
            ' labelled line.
            Me.New(" ### ERROR ### " & Environment.NewLine &
                "Hora (UTC) = " & DateTime.UtcNow.ToString("u", Globalization.CultureInfo.CurrentCulture) & Environment.NewLine &
                "Nombre de la clase   = " & clase & Environment.NewLine &
                "Nombre de la funcion  = " & funcion & Environment.NewLine &
                "Enumeracion = " & nombreEnumeracion & Environment.NewLine &
                "Valor del error = " & valorElseDelError & Environment.NewLine &
                "Mensaje de error  = " & mensajeDeError)
        End Sub

        Public Sub New(clase As String, funcion As String, nombreEnumeracion As String, valorElseDelError As String)
            ' Passing String.Empty keeps the "Mensaje de error" line, leaving it blank.
            Me.New(clase, funcion, nombreEnumeracion, valorElseDelError, String.Empty)
        End Sub

    End Class

End Namespace
