''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar with three pairs of 0x00 and 0xFF passes,
''' then one random pass, and then removes it. The constructor accepts only NATO_Standard data.
''' EjecutarBorrado numbers the six paired passes from the loop index and logs them, then writes the
''' random data as pass 7. There is no read-back check, and SobreEscriturasRealizadas ends at 7.
''' </summary>
Public Class StrategyConcretaNatoStandard
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs first, and only then is the system value checked.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' A mismatch throws StrategyArgumentException listing the expected and the received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.NATO_Standard Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.NATO_Standard.ToString() & "]" & Environment.NewLine()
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

        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        Dim vuelta As Integer = 0
        LogWriteLine("'")
        ' Each iteration writes two passes, numbered 1+2*ii and 2+2*ii: ii=0 gives 1 and 2, ii=1
        ' gives 3 and 4, and ii=2 gives 5 and 6.
        For ii As Integer = 0 To 2

            vuelta = 1 + (2 * ii)
            ' The {0,2:00} format zero-pads the pass number, so pass 1 is logged as "01".
            LogWrite(String.Format("'Vuelta {0,2:00} - Escritura del valor [0x00]", vuelta))
            If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
                LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
            Else
                LogWriteLine(" - Terminada Ok")
            End If

            ' The counter takes the number of the pass just written, whether or not it succeeded.
            SobreEscriturasRealizadas = vuelta
            vuelta = 2 + (2 * ii)
            LogWrite(String.Format("'Vuelta {0,2:00} - Escritura del valor [0xFF]", vuelta))
            If EscribeUnArrayEnFichero(GetArrayByteFijoUNOS()) = False Then
                LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
            Else
                LogWriteLine(" - Terminada Ok")
            End If

            SobreEscriturasRealizadas = vuelta
        Next

        LogWrite("'Vuelta 07 - Escritura de un valor [Aleatorio]")
        ' A single random buffer is used for pass 7; it is not checked afterwards.
        Dim arrayByteFijo As Byte() = GetArrayByteAleatorio()

        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' The loop left the counter at 6, so it is set to 7 here to count the random pass.
        SobreEscriturasRealizadas = 7
        ' The file is removed after all seven passes, even if some of them failed.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
