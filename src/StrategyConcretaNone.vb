''' <summary>
''' Removes the file without overwriting it, so SobreEscriturasRealizadas stays 0.
''' </summary>
Public Class StrategyConcretaNone
    Inherits StrategyConcretaBase

    ''' <summary>
    ''' Accepts only None and throws for any other system.
    ''' </summary>
    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.None Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.None.ToString() & "]" & Environment.NewLine()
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

        LogWriteLine("----------------------------------")
        LogWriteLine(" PROCESO ")
        LogWriteLine("----------------------------------")

        LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(SistemaDeBorradoUsado))
        LogWriteLine("----------------------------------")

        LogWriteLine(" ")
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("")
        LogWriteLine("/ Eof proceso")
        LogWriteLine("")

        ' Among these strategies, only this one calls ControlFinalDelPorceso. It runs after
        ' the removal and the closing log lines.
        ControlFinalDelPorceso()

    End Sub

End Class
