''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar six times in the order random, random, zero,
''' random, random, zero, and then removes it. The constructor accepts only Random_Random_Zero data.
''' EjecutarBorrado draws a fresh random buffer for each random pass through GetArrayByteAleatorio
''' and uses GetArrayByteFijoCEROS for the zero passes. There is no read-back check, and
''' SobreEscriturasRealizadas ends at 6.
''' </summary>
Public Class StrategyConcretaRandomRandomZero
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the system value is checked.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' A different system value throws StrategyArgumentException naming the expected and the
        ' received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.Random_Random_Zero Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.Random_Random_Zero.ToString() & "]" & Environment.NewLine()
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

        ' Starts at zero; after each pass it is set to the number of passes finished.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWriteLine("'")
        LogWrite("'Vuelta 01 - Escritura de un valor [Aleatorio]")
        ' The buffer for pass 1 is only written, never re-read.
        Dim arrayByteFijo As Byte() = GetArrayByteAleatorio()

        ' A failed write is logged and the sequence continues regardless.
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 1
        LogWrite("'Vuelta 02 - Escritura de un valor [Aleatorio]")
        ' Reassigning the variable gives pass 2 its own random buffer instead of repeating pass 1.
        arrayByteFijo = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        LogWrite("'Vuelta 03 - Escritura del valor [0x00]")
        ' The first zero pass, after two random passes.
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Escritura de un valor [Aleatorio]")
        ' Passes 4 to 6 repeat the pattern of passes 1 to 3: a random pass twice, then zeros.
        arrayByteFijo = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 4
        LogWrite("'Vuelta 05 - Escritura de un valor [Aleatorio]")
        arrayByteFijo = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 5
        LogWrite("'Vuelta 06 - Escritura del valor [0x00]")
        ' The last write is zeros, so zeros are the final content before removal.
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' Six passes are counted at this point, whatever their outcomes.
        SobreEscriturasRealizadas = 6
        ' Removal runs even if some passes failed.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
