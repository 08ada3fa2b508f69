''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar with a random byte, its complement and
''' random data, verifies the last write and then removes the file. The constructor accepts only
''' DoD_5220_22_M data. In EjecutarBorrado, pass 2 derives its byte from pass 1, and the pass 4
''' check reuses the array produced for pass 3, so that order of steps matters.
''' SobreEscriturasRealizadas is advanced after every step and ends at 4.
''' </summary>
Public Class StrategyConcretaDoD522022M
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the check below, even when this strategy then throws.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' A different system value throws StrategyArgumentException listing the expected and the
        ' received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.DoD_5220_22_M Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.DoD_5220_22_M.ToString() & "]" & Environment.NewLine()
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

        ' Reset before the passes; from here on it holds the number of finished steps.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWriteLine("'")
        Dim unByteRandom01 As Byte = GetUnByteAleatorio()
        ' Subtracting from 255 gives the bitwise complement: 0x3A (58) gives 197, which is 0xC5.
        ' The result always stays between 0 and 255, so it fits a Byte.
        Dim unByteRandom02 As Byte = 255 - unByteRandom01
        LogWrite(String.Format("'Vuelta 01 - Escritura de un valor (Aleatorio Constante) [0x{0,2:X}]", unByteRandom01))
        ' The drawn byte is passed as a one-element pattern; a failed write is logged and the run
        ' continues.
        If EscribeUnArrayEnFichero(GetArrayByteFijo(New Byte() {unByteRandom01})) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 1
        LogWrite(String.Format("'Vuelta 02 - Escritura del valor complementario [0x{0,2:X}]", unByteRandom02))
        If EscribeUnArrayEnFichero(GetArrayByteFijo(New Byte() {unByteRandom02})) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        LogWrite("'Vuelta 03 - Escritura de un valor [Aleatorio]")
        ' The array is kept in a variable so that the check in pass 4 compares the file against
        ' exactly this random buffer.
        Dim arrayByteFijo As Byte() = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Comprobacion de escritura  (100%) ")
        ' True from the check means errors were found, the reverse of the write's success flag.
        If HayErroresCompruebaEscrituraEnFichero(arrayByteFijo) = True Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 4
        ' The file is removed regardless of the results of the writes or of the check.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
