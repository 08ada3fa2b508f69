''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar four times, alternating 0x00 and 0xFF, and
''' then removes it from disk. The constructor rejects data whose SistemaDeBorradoUsado is not
''' Bit_Toggle. EjecutarBorrado logs a header from SistemasDeBorradoInfo.TextoAyuda, runs the passes
''' in a fixed order and calls AccionBorradoRealDelFicheroDelDisco last. There is no read-back
''' check, so SobreEscriturasRealizadas ends at 4 after four writes.
''' </summary>
Public Class StrategyConcretaBitToggle
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base is constructed first, so the system check below sees data already handed to the
        ' base.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' Any value other than Bit_Toggle throws StrategyArgumentException naming both the
        ' expected and the received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.Bit_Toggle Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.Bit_Toggle.ToString() & "]" & Environment.NewLine()
            msg &= "Valor recibido [" & objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado.ToString() & "]" & Environment.NewLine()

            Throw New StrategyArgumentException(msg)
        End If

    End Sub

    '-----------------------
    ' Sección de métodos de carga de clase Strategy
    '-----------------------

    ''' <summary>
    ''' Método que implementa el algoritmo de borrado.
    ''' Cada uno de los sistemas de borrados tendrá su codificación asociada (aquí) y por tanto sus pliegos de borrado.
    ''' </summary>
    Public Overrides Sub EjecutarBorrado()

        ' Starts at zero and is set to the count of completed passes after each one, whether or
        ' not the write succeeded.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWriteLine("'")
        LogWrite("'Vuelta 01 - Escritura del valor [0x00]")
        ' On failure the outcome is only logged; the sequence continues to the next pass.
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' One pass is done, so the counter reads 1 while pass 2 runs.
        SobreEscriturasRealizadas = 1
        LogWrite("'Vuelta 02 - Escritura del valor [0xFF]")
        If EscribeUnArrayEnFichero(GetArrayByteFijoUNOS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        LogWrite("'Vuelta 03 - Escritura del valor [0x00]")
        ' Passes 3 and 4 repeat the pair of passes 1 and 2, giving the order 00, FF, 00, FF.
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Escritura del valor [0xFF]")
        If EscribeUnArrayEnFichero(GetArrayByteFijoUNOS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 4
        ' Called after the fourth write even if some writes failed.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
