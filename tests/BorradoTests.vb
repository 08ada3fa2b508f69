Imports System.ComponentModel
Imports System.Data
Imports System.Text.RegularExpressions
Imports System.Threading
Imports BorradoSeguro2024

''' <summary>
''' Erasing a file or a folder tree: the run as FormMain joins it (DatosFicheroCarpetaABorrar ->
''' DirectorGeneralBorrado, then its RunWorkerCompleted) and the 12 methods.
''' </summary>
Public Class BorradoTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path, made unique by a GUID in "N" form; xUnit
    ''' builds a new instance per test, so New and Dispose run around every test.
    ''' </summary>
    Private ReadOnly _carpeta As String = Path.Combine(Path.GetTempPath(), "BorradoTests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_carpeta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deleting recursively also clears whatever a failing test left behind in the folder.
        If Directory.Exists(_carpeta) Then Directory.Delete(_carpeta, True)
    End Sub

    Private Function CrearFichero(nombre As String, bytes As Integer) As String
        Dim ruta As String = Path.Combine(_carpeta, nombre)
        ' Subfolders named in nombre are created first, since BorraUnArbolDeCarpetas passes paths
        ' such as "arbol/b/c/f4.txt"; the content is one repeated byte.
        Directory.CreateDirectory(Path.GetDirectoryName(ruta))
        File.WriteAllBytes(ruta, Enumerable.Repeat(CByte(&H41), bytes).ToArray())
        Return ruta
    End Function

    ''' <summary>
    ''' Runs the director, waits for the end of the run and then a moment more, so that a second
    ''' end reported by a late worker is seen too: a run must end once.
    ''' </summary>
    Private Shared Function Ejecutar(director As DirectorGeneralBorrado) As RunWorkerCompletedEventArgs
        Dim finales As New List(Of RunWorkerCompletedEventArgs)
        Dim terminado As New ManualResetEvent(False)
        ' The handler may run on another thread, so the list is locked, and the event is set only
        ' after the add, so the waiting thread finds at least one entry.
        AddHandler director.RunWorkerCompleted, Sub(s, e)
                                                    SyncLock finales
                                                        finales.Add(e)
                                                    End SyncLock
                                                    terminado.Set()
                                                End Sub
        director.RunWorkerSincrono()
        ' WaitOne returns False after 60 s, so a run that never ends fails this assertion instead
        ' of blocking the test.
        Assert.True(terminado.WaitOne(TimeSpan.FromSeconds(60)), "the run did not end")
        Thread.Sleep(500)
        Return Assert.Single(finales)
    End Function

    <Fact>
    Public Sub BorraUnFichero()
        Dim ruta As String = CrearFichero("a.txt", 10000)
        Dim datos As New DatosFicheroCarpetaABorrar(New FileInfo(ruta), SistemasDeBorrado.DoD_5220_22_M)

        Dim fin = Ejecutar(New DirectorGeneralBorrado(datos))

        Assert.False(fin.Cancelled)
        Assert.False(File.Exists(ruta))
    End Sub

    <Fact>
    Public Sub BorraUnArbolDeCarpetas()
        Dim raiz As String = Path.Combine(_carpeta, "arbol")
        For Each nombre In {"arbol/f1.txt", "arbol/f2.bin", "arbol/b/f3.txt", "arbol/b/c/f4.txt", "arbol/d/f5.txt"}
            CrearFichero(nombre, 5000)
        Next
        ' An empty subfolder checks that folders holding no files are removed too.
        Directory.CreateDirectory(Path.Combine(raiz, "vacia"))
        Dim datos As New DatosFicheroCarpetaABorrar(New DirectoryInfo(raiz), SistemasDeBorrado.Zero_Write)

        Dim fin = Ejecutar(New DirectorGeneralBorrado(datos))

        Assert.False(fin.Cancelled)
        Assert.False(Directory.Exists(raiz))
        ' Only the chosen root goes; its parent, the test folder, must survive.
        Assert.True(Directory.Exists(_carpeta))
    End Sub

    <Fact>
    Public Sub UnFicheroQueNoSePuedeBorrarTerminaCancelado()
        Dim ruta As String = CrearFichero("desaparece.txt", 100)
        Dim director As New DirectorGeneralBorrado(New DatosFicheroCarpetaABorrar(New FileInfo(ruta), SistemasDeBorrado.Zero_Write))
        ' The file is deleted after the director is built but before the run, so the erasure
        ' fails; that failure must show up as Cancelled in the completion arguments.
        File.Delete(ruta)

        Dim fin = Ejecutar(director)

        Assert.True(fin.Cancelled)
    End Sub

    <Fact>
    Public Sub CadaSistemaHaceLasPasadasQueDescribeYBorraElFichero()
        Dim tabla As DataTable = SistemasDeBorradoInfo.InformacionProcesosBorradoToDataTable()
        ' The table must hold 12 rows; each row's sistema_borrado text is parsed back to the enum,
        ' so it must match a member name exactly.
        Assert.Equal(12, tabla.Rows.Count)
        For Each fila As DataRow In tabla.Rows
            Dim sistema As SistemasDeBorrado = CType([Enum].Parse(GetType(SistemasDeBorrado), fila("sistema_borrado").ToString()), SistemasDeBorrado)
            Dim ruta As String = CrearFichero(sistema.ToString() & ".dat", 5000)
            Dim contexto As New StrategyContexto(New DatosFicheroCarpetaABorrar(New FileInfo(ruta), sistema))

            contexto.HacerTrabajoBorrarSeguro()

            Dim log As String = contexto.GetObjInformesLog().LogToString
            ' Each system's passes are checked three ways: SobreEscriturasRealizadas against
            ' SobreEscriturasNumeroTotal, and the escrituras and lecturas columns against the
            ' count of "Vuelta NN - Escritura" and "Vuelta NN - Comprobacion" log lines, where the
            ' regex needs exactly two digits.
            Assert.Equal(SistemasDeBorradoInfo.SobreEscriturasNumeroTotal(sistema), contexto.ObjInterfazSistemaBorrado.SobreEscriturasRealizadas)
            Assert.True(CInt(fila("escrituras")) = Regex.Matches(log, "Vuelta \d\d - Escritura").Count, sistema.ToString() & ": escrituras")
            Assert.True(CInt(fila("lecturas")) = Regex.Matches(log, "Vuelta \d\d - Comprobacion").Count, sistema.ToString() & ": lecturas")
            Assert.False(File.Exists(ruta), sistema.ToString())
        Next
    End Sub

    <Fact>
    Public Sub UnHiloDeBorradoYaNoEstaOcupadoCuandoTermina()
        Dim ruta As String = CrearFichero("hilo.txt", 100)
        ' Using disposes the thread object even when an assertion fails; the test expects
        ' HacerElTrabajoSincrono to return with the work done, so IsBusy must already read False.
        Using hilo As New HiloBorradoSeguroUnFichero(New FileInfo(ruta), SistemasDeBorrado.Zero_Write)
            hilo.HacerElTrabajoSincrono()

            Assert.False(hilo.IsBusy)
            Assert.False(File.Exists(ruta))
        End Using
    End Sub

    <Fact>
    Public Sub LosPasosPreviosQuitanSoloLecturaYLlevanElFicheroABloquesDe4K()
        Dim ruta As String = CrearFichero("solo_lectura.txt", 5000)
        File.SetAttributes(ruta, FileAttributes.ReadOnly)

        ' A 5000-byte file spans two 4096-byte blocks (5000 / 4096 rounded up is 2), so the call
        ' must return 2, grow the file to 2 × 4096 = 8192 bytes and clear ReadOnly, an attribute
        ' that stops the file from being opened for writing.
        Dim bloques As Long = StrategyConcretaBase.PasosPreviosEscrituraArray(New FileInfo(ruta), SistemasDeBorrado.Zero_Write)

        Assert.Equal(2, bloques)
        Assert.Equal(8192, New FileInfo(ruta).Length)
        Assert.Equal(0, File.GetAttributes(ruta) And FileAttributes.ReadOnly)
    End Sub

    <Fact>
    Public Sub ElPatronDeTresBytesLlenaTodoElBloque()
        ' 4096 = 3 × 1365 + 1, so the pattern does not divide the block, and the last byte (index
        ' 4095) must be patron(0); the loop checks that the pattern repeats by i Mod 3 to the very
        ' end.
        Dim patron As Byte() = {&H92, &H49, &H24}

        Dim bloque As Byte() = EstrategiaDePrueba.PatronFijo(patron)

        Assert.Equal(4096, bloque.Length)
        For i As Integer = 0 To bloque.Length - 1
            Assert.Equal(patron(i Mod 3), bloque(i))
        Next
    End Sub

    ''' <summary>Reaches the pattern builder that the Gutmann passes use.</summary>
    Private Class EstrategiaDePrueba
        Inherits StrategyConcretaBase
        ''' <summary>
        ''' Passing Nothing to the base is enough because no instance is ever built; the class only
        ''' lets the test reach GetArrayByteFijo through a shared function.
        ''' </summary>
        Private Sub New()
            MyBase.New(Nothing)
        End Sub
        ''' <summary>
        ''' An empty body: only the shared PatronFijo is used.
        ''' </summary>
        Public Overrides Sub EjecutarBorrado()
        End Sub
        Public Shared Function PatronFijo(bytes As Byte()) As Byte()
            Return GetArrayByteFijo(bytes)
        End Function
    End Class

    <Fact>
    Public Sub ElPanelDeProgresoLeeSusContadoresDeMilesOMas()
        Using panel As New UCInfoHilos()
            ' With 1200 of 1500 subprocesses still pending, 300 are done, and 300 / 1500 = 20 %,
            ' the bar value expected; counters in the thousands must also read back unchanged.
            panel.ZInicializar(16, 1500)
            panel.ZActualizarInformacion(4, 1200)

            Assert.Equal(1500, panel.ZSubprocesosIniciales)
            Assert.Equal(1200, panel.ZSubprocesosPendientes)
            Assert.Equal(20, panel.UcProgressBarMultihilosSubprocesos.Value)
        End Using
    End Sub

End Class
