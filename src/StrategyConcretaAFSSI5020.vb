''' <summary>
''' Overwrites the file described by a DatosFicheroCarpetaABorrar and then removes it from disk, as
''' one concrete strategy over StrategyConcretaBase. The constructor accepts only data whose
''' SistemaDeBorradoUsado is AFSSI_5020. EjecutarBorrado writes 0x00, then 0xFF, then one random
''' byte, and then re-reads the file against that last buffer before calling
''' AccionBorradoRealDelFicheroDelDisco. SobreEscriturasRealizadas is advanced after each step, and
''' the check counts as a step, so it ends at 4.
''' </summary>
Public Class StrategyConcretaAFSSI5020
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the check below, so the base is built from the data
        ' even when this strategy then rejects it.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' A mismatch, for example Bit_Toggle data passed here, throws StrategyArgumentException
        ' with the expected and the received value on separate lines.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.AFSSI_5020 Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.AFSSI_5020.ToString() & "]" & Environment.NewLine()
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

        ' Reset before any pass, then raised after each finished step so it always holds the
        ' number of steps done so far.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWrite("'Vuelta 01 - Escritura del valor [0x00]")
        ' A failed write is only logged; the next pass and the final removal still run.
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 1
        LogWrite("'Vuelta 02 - Escritura del valor [0xFF]")
        If EscribeUnArrayEnFichero(GetArrayByteFijoUNOS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        ' One byte is drawn for the whole pass. The {0,2:X} format pads to width two with a space,
        ' so 0x07 is logged as "0x 7".
        Dim unByteRandom As Byte = GetUnByteAleatorio()
        LogWrite(String.Format("'Vuelta 03 - Escritura de un valor (Aleatorio Constante) [0x{0,2:X}]", unByteRandom))
        ' The array is kept so that the pass 4 check compares the file against exactly the buffer
        ' that pass 3 wrote.
        Dim arrayByteFijo As Byte() = GetArrayByteFijo(New Byte() {unByteRandom})
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Comprobacion de escritura (100%) ")
        ' The check returns True when it finds errors, the opposite sense to
        ' EscribeUnArrayEnFichero, which returns False on failure.
        If HayErroresCompruebaEscrituraEnFichero(arrayByteFijo) = True Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 4
        ' Removal runs whatever the outcome of the writes and of the check.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
