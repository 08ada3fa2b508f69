''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar with 0xFF bytes, then a fixed four-byte
''' pattern, then random data, then checks the last write and removes the file. The constructor
''' accepts only NAVSO_P_5239_26_RLL data. The variable arrayByteFijo carries the pass 3 buffer into
''' the pass 4 check, so the two passes must stay in that order. SobreEscriturasRealizadas is
''' advanced after each step and reaches 4.
''' </summary>
Public Class StrategyConcretaNAVSO_P_5239_26_RLL
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the system check below.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' Any other system value throws StrategyArgumentException with the expected and the
        ' received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.NAVSO_P_5239_26_RLL Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.NAVSO_P_5239_26_RLL.ToString() & "]" & Environment.NewLine()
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

        ' Starts at zero, then holds the number of completed steps.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWriteLine("'")
        LogWrite("'Vuelta 01 - Escritura del valor [0xFFFF FFFF]")
        ' A failed write is logged only; later passes and the removal still run.
        If EscribeUnArrayEnFichero(GetArrayByteFijoUNOS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 1
        LogWrite("'Vuelta 02 - Escritura de un valor [ (0x27FF FFFF),      ]")
        ' The four bytes 0x27, 0xFF, 0xFF, 0xFF are handed to GetArrayByteFijo together as one
        ' pattern.
        Dim arrayByteFijo As Byte() = GetArrayByteFijo(New Byte() {&H27, &HFF, &HFF, &HFF})
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        LogWrite("'Vuelta 03 - Escritura de un valor [Aleatorio] ")
        ' Reassigning the variable drops the pass 2 pattern, so pass 4 checks against the random
        ' data of pass 3, the last data written.
        arrayByteFijo = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Comprobacion de escritura  (100%) ")
        ' The check returns True when it finds errors.
        If HayErroresCompruebaEscrituraEnFichero(arrayByteFijo) = True Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 4
        ' Removal happens after the check, whatever its result.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
