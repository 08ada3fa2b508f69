''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar with three passes of random data and then
''' removes it. The constructor accepts only Random_Write data. The EjecutarBorrado loop draws a new
''' buffer on each pass and sets SobreEscriturasRealizadas to the pass number. The counter ends at
''' 3, and no check re-reads the file.
''' </summary>
Public Class StrategyConcretaRandomWrite
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the system check below.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' Any other system value throws StrategyArgumentException with the expected and the
        ' received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.Random_Write Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.Random_Write.ToString() & "]" & Environment.NewLine()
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
        LogWriteLine("'")

        ' The loop assigns vuelta itself, so its starting value of zero is never read.
        Dim vuelta As Integer = 0
        Dim unaCadenaDeBytes As Byte()
        For vuelta = 1 To 3
            LogWrite(String.Format("'Vuelta {0,2:00} - Escritura de un valor [Aleatorio]", vuelta))
            ' Each pass gets a new random buffer.
            unaCadenaDeBytes = GetArrayByteAleatorio()
            If EscribeUnArrayEnFichero(unaCadenaDeBytes) = False Then
                LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
            Else
                LogWriteLine(" - Terminada Ok")
            End If

            ' The counter is set even when the write failed.
            SobreEscriturasRealizadas = vuelta
        Next

        ' Removal runs after the third pass, whatever the results of the writes.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
