''' <summary>
''' Overwrites the file of a DatosFicheroCarpetaABorrar in 35 passes and then removes it. The
''' constructor accepts only Peter_Gutmann data. EjecutarBorrado runs 4 random passes, 27 passes
''' with fixed one-byte or three-byte patterns, and 4 more random passes. Every pass goes through
''' one of two private helpers, which log the pass, call EscribeUnArrayEnFichero and set
''' SobreEscriturasRealizadas to the pass number. There is no read-back check, so the counter ends
''' at 35 just before AccionBorradoRealDelFicheroDelDisco runs.
''' </summary>
Public Class StrategyConcretaPeterGutmannSecureDeletion
    Inherits StrategyConcretaBase

    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The base constructor runs before the system check below.
        MyBase.New(objDatosFicheroCarpetaABorrar)

        Dim msg As String = String.Empty

        ' Any other system value throws StrategyArgumentException with the expected and the
        ' received value.
        If objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado <> SistemasDeBorrado.Peter_Gutmann Then

            msg = "El sistema de borrado recibido no es correcto" & Environment.NewLine()
            msg &= "Valor esperado [" & SistemasDeBorrado.Peter_Gutmann.ToString() & "]" & Environment.NewLine()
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

        ' Reset here; the helpers then overwrite it with each pass number in turn.
        SobreEscriturasRealizadas = 0

        LogWriteLine("'----------------------------------")
        LogWriteLine("' PROCESO ")
        LogWriteLine("'----------------------------------")
        ' Unlike the other strategies, this header is written as fixed text instead of coming from
        ' SistemasDeBorradoInfo.TextoAyuda.
        LogWriteLine("'Sistema de borrado elegido  [Peter Gutmann Secure Deletion]")
        LogWriteLine("'Grado - 13.")
        LogWriteLine("'Nivel de seguridad - Alto")
        LogWriteLine("'----------")
        ' Peter_Gutmann is named directly; the constructor guarantees that it equals
        ' SistemaDeBorradoUsado.
        LogWriteLine(SistemasDeBorradoInfo.Descripcion(SistemasDeBorrado.Peter_Gutmann))
        LogWriteLine("'----------")

        LogWriteLine("'")
        ' A new random byte is drawn on each iteration, so passes 1 to 4 can each write a
        ' different value.
        For ni As Integer = 1 To 4
            Call AuxEscrituraUnByteEnFichero(unByte:=GetUnByteAleatorio(), numeroVuelta:=ni, esFijo:=False)
        Next

        Call AuxEscrituraUnByteEnFichero(unByte:=&H55, numeroVuelta:=5, esFijo:=True)

        Call AuxEscrituraUnByteEnFichero(unByte:=&HAA, numeroVuelta:=6, esFijo:=True)

        ' Passes 7 to 9 use the three cyclic rotations of 92 49 24: each row starts where the
        ' previous one started, shifted by one byte.
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H92, byte02:=&H49, byte03:=&H24, numeroVuelta:=7, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H49, byte02:=&H24, byte03:=&H92, numeroVuelta:=8, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H24, byte02:=&H92, byte03:=&H49, numeroVuelta:=9, esFijo:=True)

        ' Passes 10 to 25 step from 0x00 to 0xFF by 0x11, which gives 16 passes.
        Call AuxEscrituraUnByteEnFichero(unByte:=&H0, numeroVuelta:=10, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H11, numeroVuelta:=11, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H22, numeroVuelta:=12, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H33, numeroVuelta:=13, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H44, numeroVuelta:=14, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H55, numeroVuelta:=15, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H66, numeroVuelta:=16, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H77, numeroVuelta:=17, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H88, numeroVuelta:=18, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&H99, numeroVuelta:=19, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HAA, numeroVuelta:=20, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HBB, numeroVuelta:=21, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HCC, numeroVuelta:=22, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HDD, numeroVuelta:=23, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HEE, numeroVuelta:=24, esFijo:=True)
        Call AuxEscrituraUnByteEnFichero(unByte:=&HFF, numeroVuelta:=25, esFijo:=True)

        ' Passes 26 to 28 repeat the rotations from passes 7 to 9.
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H92, byte02:=&H49, byte03:=&H24, numeroVuelta:=26, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H49, byte02:=&H24, byte03:=&H92, numeroVuelta:=27, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H24, byte02:=&H92, byte03:=&H49, numeroVuelta:=28, esFijo:=True)
        ' Passes 29 to 31 rotate the pattern 6D B6 DB in the same way.
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&H6D, byte02:=&HB6, byte03:=&HDB, numeroVuelta:=29, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&HB6, byte02:=&HDB, byte03:=&H6D, numeroVuelta:=30, esFijo:=True)
        Call AuxEscrituraTresUnBytesEnFichero(byte01:=&HDB, byte02:=&H6D, byte03:=&HB6, numeroVuelta:=31, esFijo:=True)

        ' The loop numbers continue directly from pass 31, and each of passes 32 to 35 draws its
        ' own random byte.
        For nu As Integer = 32 To 35
            Call AuxEscrituraUnByteEnFichero(unByte:=GetUnByteAleatorio(), numeroVuelta:=nu, esFijo:=False)
        Next

        ' Removal runs after pass 35, even if some passes failed.
        Call AccionBorradoRealDelFicheroDelDisco()

        LogWriteLine("'")
        LogWriteLine("'/ Eof proceso")
        LogWriteLine("'")

    End Sub

    ''' <summary>
    ''' Writes one pass whose pattern is a single byte; esFijo only changes the log label, not the
    ''' data.
    ''' </summary>
    Private Sub AuxEscrituraUnByteEnFichero(unByte As Byte, numeroVuelta As Integer, esFijo As Boolean)

        Dim txtEsFijo As String = "-- Fijo ---"
        If esFijo = False Then txtEsFijo = "-Aleatorio-"

        ' The {0,2:X} format pads with a space, so 0x0 is logged as "0x 0"; the pass number is
        ' zero-padded, as in "05".
        LogWrite(String.Format("'Vuelta {0,2:00} - Escritura de un Byte    {1} [0x{2,2:X}],                    ", numeroVuelta, txtEsFijo, unByte))

        If EscribeUnArrayEnFichero(GetArrayByteFijo(New Byte() {unByte})) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' Set after the write, whatever its result, so a failed pass still counts.
        SobreEscriturasRealizadas = numeroVuelta

    End Sub

    ''' <summary>
    ''' Same as the one-byte helper, but the three bytes are passed together in order as one
    ''' pattern.
    ''' </summary>
    Private Sub AuxEscrituraTresUnBytesEnFichero(byte01 As Byte, byte02 As Byte, byte03 As Byte, numeroVuelta As Integer, esFijo As Boolean)

        Dim txtEsFijo As String = "-- Fijo ---"
        If esFijo = False Then txtEsFijo = "-Aleatorio-"

        LogWrite(String.Format("'Vuelta {0,2:00} - Escritura de tres Bytes {1} [0x{2,2:X}], [0x{3,2:X}], [0x{4,2:X}]     ", numeroVuelta, txtEsFijo, byte01, byte02, byte03))

        ' A False result is only logged; the caller goes on to the next pass.
        If EscribeUnArrayEnFichero(GetArrayByteFijo(New Byte() {byte01, byte02, byte03})) = False Then
            LogWriteLine(" - (NO TERMINADA-----> HAY ERRORES)")
        Else
            LogWriteLine(" - Terminada Ok")
        End If

        ' The counter becomes the pass number, not an increment, so it relies on the caller's
        ' numbering.
        SobreEscriturasRealizadas = numeroVuelta

    End Sub

End Class
