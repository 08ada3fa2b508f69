''' <summary>
''' Estrategia de borrado: una vuelta con ceros y otra con unos
''' </summary>
Public Class StrategyConcretaZeroUnoWrite
    Inherits StrategyConcretaBase
    ''' <summary>
    ''' Only accepts data whose erase method is Zero_Uno_Write. Any other method throws
    ''' StrategyArgumentException, naming the expected and the received value.
    ''' </summary>
    Public Sub New(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor has to run first, so it already holds the data before the method
        ' check below.
        MyBase.New(objDatosFicheroCarpetaABorrar)
        'Comprobaciones del parámetro recibido
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado = SistemasDeBorrado.Zero_Uno_Write Then
            'So far, so good
        Else
            Dim s As String = String.Empty
            Throw New StrategyArgumentException(
                "El sistema de borrado recibido no es correcto" & Environment.NewLine &
                "Valor esperado [" & SistemasDeBorrado.Zero_Uno_Write.ToString() & "]" & Environment.NewLine &
                "Valor recibido [" & objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado.ToString() & "]" & Environment.NewLine)
        End If
    End Sub

    ''' <summary>
    ''' The order is both passes, then the deletion, then the final check. The deletion runs even if
    ''' a pass logged errors.
    ''' </summary>
    Public Overrides Sub EjecutarBorrado()
        'Inicializamos a cero el contador de Sobreescrituras Realizadas
        MyBase.SobreEscriturasRealizadas = 0
        'W R I T E      L O G
        'Los datos Previos:
        MyBase.LogWriteLine("----------------------------------")
        MyBase.LogWriteLine(" PROCESO ")
        MyBase.LogWriteLine("----------------------------------")
        MyBase.LogWriteLine(SistemasDeBorradoInfo.TextoAyuda(MyBase.SistemaDeBorradoUsado))
        MyBase.LogWriteLine("----------------------------------")
        MyBase.LogWriteLine(" ")
        'F I N   DE     L O G
        'ESCRITURA DE DATOS REALES *********************************************************
        'Vuelta 1:
        MyBase.LogWrite("Vuelta 01 - Escritura del valor [0x00]")
        If Not MyBase.EscribeUnArrayEnFichero(StrategyConcretaBase.GetArrayByteFijoCEROS()) Then
            MyBase.LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            MyBase.LogWriteLine(" - Terminada Ok")
        End If
        ' The counter moves on even when the pass fails; a failure only shows in the log.
        MyBase.SobreEscriturasRealizadas = 1
        'Vuelta 2:
        MyBase.LogWrite("Vuelta 02 - Escritura del valor [0xff]")
        If Not MyBase.EscribeUnArrayEnFichero(StrategyConcretaBase.GetArrayByteFijoUNOS()) Then
            MyBase.LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            MyBase.LogWriteLine(" - Terminada Ok")
        End If
        ' The counter reads 2 before deletion whether or not either pass succeeded.
        MyBase.SobreEscriturasRealizadas = 2
        'Llamada al borrado real del archivo
        MyBase.AccionBorradoRealDelFicheroDelDisco()
        'Registros de control de la aplicación
        MyBase.LogWriteLine("")
        MyBase.LogWriteLine("/ Eof proceso")
        MyBase.LogWriteLine("")
        'Comprobación de si el archivo se ha borrado del disco físico
        MyBase.ControlFinalDelPorceso()
    End Sub

End Class
