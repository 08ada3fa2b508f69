Imports BorradoSeguro2024.Util
Imports BorradoSeguro2024.Util.SistemasDeBorradoInfo

'''<summary>
'''Declaramos las diferentes clases del patrón Strategy
'''</summary>
Public Class StrategyConcretaZeroWrite
    Inherits StrategyConcretaBase

    ''' <summary>
    ''' Only accepts data whose erase method is Zero_Write. Any other method throws
    ''' StrategyArgumentException, naming the expected and the received value.
    ''' </summary>
    Public Sub New(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        MyBase.New(objDatosFicheroCarpetaABorrar)
        'Comprobaciones del parámetro recibido
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado = SistemasDeBorrado.Zero_Write Then
            'So far, so good
        Else
            Dim s As String = String.Empty
            Throw New StrategyArgumentException(
                "El sistema de borrado recibido no es correcto" & Environment.NewLine &
                "Valor esperado [" & SistemasDeBorrado.Zero_Write.ToString() & "]" & Environment.NewLine &
                "Valor recibido [" & objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado.ToString() & "]" & Environment.NewLine)
        End If
    End Sub

    ''' <summary>
    ''' One pass of zeros, then the deletion, then the final check that the file is gone. The
    ''' deletion runs even if the pass logged errors.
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
        ' The counter is set to 1 whatever the write returned; a failed pass is only recorded in
        ' the log.
        MyBase.SobreEscriturasRealizadas = 1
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
