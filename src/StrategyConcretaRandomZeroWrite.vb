''' <summary>
''' Random, zeros, random, zeros, then removal. There is no check pass.
''' </summary>
Public Class StrategyConcretaRandomZeroWrite
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.Random_Zero_Write Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.Random_Zero_Write.ToString() & "]" & Environment.NewLine()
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

        ' Only this strategy runs PasosPreviosEscrituraArray before its passes. When
        ' NumeroDeVecesQueSeEscribeElArray is zero afterwards, the file is removed here,
        ' before the header is logged, and no pass runs.
        Call PasosPreviosEscrituraArray()
        If NumeroDeVecesQueSeEscribeElArray = 0 Then
            Call AccionBorradoRealDelFicheroDelDisco()
            Return
        End If

        ' Reset after the preparation step, so the count covers only the passes below.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("'----------")

        LogWriteLine("'")
        LogWrite("'Vuelta 01 - Escritura de un valor [Aleatorio]")
        Dim arrayByteFijo As Byte() = GetArrayByteAleatorio()

        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 1
        ' Each zeros pass follows a random pass, so the last content written before removal is
        ' all zeros.
        LogWrite("'Vuelta 02 - Escritura del valor [0x00]")
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 2
        LogWrite("'Vuelta 03 - Escritura de un valor [Aleatorio]")
        arrayByteFijo = GetArrayByteAleatorio()
        If EscribeUnArrayEnFichero(arrayByteFijo) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        SobreEscriturasRealizadas = 3
        LogWrite("'Vuelta 04 - Escritura del valor [0x00]")
        If EscribeUnArrayEnFichero(GetArrayByteFijoCEROS()) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' 4 equals the four write passes.
        SobreEscriturasRealizadas = 4
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

End Class
