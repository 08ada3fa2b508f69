Imports System.Threading
Imports BorradoSeguro2024

''' <summary>
''' The main window's menus: Ver log, the programs of Herramientas, Siempre
''' visible and Salir, Ayuda, and the settings kept between runs.
''' </summary>
Public Class HerramientasTests

    <Fact>
    Public Sub VerLogLlevaAlBlocDeNotasElLogDelBorradoDeUnArbolHechoEnElHiloDeLaVentana()
        ' A three-level tree under a unique temp folder, each level holding a 3000-byte f.txt.
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "VerLog_" & Guid.NewGuid().ToString("N"))
        For Each carpeta In {"", "sub", Path.Combine("sub", "prof")}
            Directory.CreateDirectory(Path.Combine(raiz, carpeta))
            File.WriteAllText(Path.Combine(raiz, carpeta, "f.txt"), New String("x"c, 3000))
        Next
        ' The window thread's id is kept so the LogChanged handler can count events raised on any
        ' other thread; the test requires every one of them to arrive on the window's thread.
        Dim ventana As Integer = Thread.CurrentThread.ManagedThreadId
        Dim fueraDeLaVentana As Integer = 0
        Using f As New FormMain()
            f.Show()
            AddHandler f.LogChanged, Sub(s, e)
                                         If Thread.CurrentThread.ManagedThreadId <> ventana Then Interlocked.Increment(fueraDeLaVentana)
                                     End Sub
            f.UcEscogeNombreFicheroCarpeta1.ZText = raiz
            f.UcEscogeSistemaBorrado1.ZText = SistemasDeBorrado.Zero_Write.ToString()
            Using New Dialogos(Sub(d)
                                   Dim confirmacion = DirectCast(d, FormComfirmacionBorradoDialog)
                                   confirmacion.TextBoxBorrar.Text = "BORRAR"
                                   confirmacion.OK_Button.PerformClick()
                               End Sub)
                f.ButtonBorrar.PerformClick()
                Dim limite As Date = Date.Now.AddSeconds(60)
                ' Everything runs on this thread, so DoEvents pumps messages until the name picker
                ' is enabled again and the log holds "Proceso terminado", or 60 s pass; AndAlso
                ' binds tighter than OrElse, so the time limit alone also ends the loop.
                Do Until f.UcEscogeNombreFicheroCarpeta1.Enabled AndAlso f.LogToString.Contains("Proceso terminado") OrElse Date.Now > limite
                    Application.DoEvents()
                Loop
            End Using
            Assert.False(Directory.Exists(raiz))
            ' A run without errors must leave the panel's error label hidden.
            Assert.False(f.UcInfoHilos1.LabelErrores.Visible)
            Assert.Equal(0, fueraDeLaVentana)

            ' Ver log hands the log to notepad.exe; SalidaDe returns what that program writes to
            ' standard output, waiting until it holds the closing line of the folder erasure.
            Dim log As String = Programas.SalidaDe(Sub() f.VerLogDelPorcesoToolStripMenuItem.PerformClick(), "Proceso de borrado de directorios terminado")

            Assert.Contains("Proceso de borrado iniciado", log)
            Assert.Contains("Sistema de borrado .: Zero_Write", log)
            Assert.Contains("Operación Poner en cola los Hilos", log)
            Assert.Contains("Proceso de borrado de directorios terminado", log)
        End Using
    End Sub

    <Fact>
    Public Sub HerramientasArrancaCalculadoraYBlocDeNotasSiempreVisibleCambiaYSalirCierra()
        Using f As New FormMain()
            f.Show()

            ' Each item starts its program from the current folder, which SalidaDe points at
            ' stubs, and the printed line shows it started; notepad gets no file here.
            Assert.Contains("calc.exe (stand-in): started", Programas.SalidaDe(Sub() f.CalculadoraToolStripMenuItem.PerformClick(), "calc.exe"))
            Assert.Contains("notepad.exe (stand-in): started without a file", Programas.SalidaDe(Sub() f.BlocDeNotasToolStripMenuItem.PerformClick(), "notepad.exe"))

            Dim visible As Boolean = f.TopMost
            ' Siempre visible must flip TopMost and keep its check mark in step with it.
            f.SiemprevisibleToolStripMenuItem.PerformClick()
            Assert.Equal(Not visible, f.TopMost)
            Assert.Equal(f.TopMost, f.SiemprevisibleToolStripMenuItem.Checked)

            ' Salir must close the form, which disposes it.
            f.SalirToolStripMenuItem.PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraLosDatosQuePoneElBuildYSoporteTecnicoSuMensaje()
        Dim textos As String() = Nothing
        Dim titulo As String = Nothing
        Using f As New FormMain()
            f.Show()
            ' Two answers are queued: the About box's texts are read before OK closes it, then the
            ' dialog opened by Soporte técnico has its title read and is closed.
            Using New Dialogos(Sub(d)
                                   Dim acerca = DirectCast(d, AboutBox1)
                                   textos = {acerca.Text, acerca.LabelProductName.Text, acerca.LabelVersion.Text, acerca.LabelCopyright.Text, acerca.LabelCompanyName.Text, acerca.TextBoxDescription.Text}
                                   acerca.OKButton.PerformClick()
                               End Sub,
                               Sub(d)
                                   titulo = d.Text
                                   d.Close()
                               End Sub)
                f.AcercaDeToolStripMenuItem.PerformClick()
                f.SoporteTecnicoToolStripMenuItem.PerformClick()
            End Using
        End Using

        ' The About box texts come from the assembly data of the build; the description also names
        ' the 12 systems.
        Assert.Equal({"Acerca de BorradoSeguro2024", "BorradoSeguro2024", "Versión 1.0.0.0",
                      "© Pablo 'pgr77' Ruiz Gómez, 2024", "Pablo 'pgr77' Ruiz Gómez",
                      "Borra de forma segura un fichero o una carpeta completa, sobreescribiendo cada fichero con uno de los 12 sistemas de borrado antes de eliminarlo."}, textos)
        Assert.Equal("Información", titulo)
    End Sub

    <Fact>
    Public Sub AlCerrarSeGuardanLaVentanaSiempreVisibleYElSistemaQueLaSiguienteCargaRecupera()
        ' Settings outlive a single form, so TopMost is reset to False first; one Siempre visible
        ' click then makes it True, and closing must store the bounds, TopMost and the system
        ' name.
        Dim ajustes = BorradoSeguro2024.My.MySettings.Default
        ajustes.FormMain_TopMost = False
        Dim ventana As New Drawing.Rectangle(60, 50, 480, 330)
        Using f As New FormMain()
            f.Show()
            f.Bounds = ventana
            f.SiemprevisibleToolStripMenuItem.PerformClick()
            f.UcEscogeSistemaBorrado1.ZText = SistemasDeBorrado.Random_Write.ToString()
            f.Close()
        End Using
        Assert.Equal({60, 50, 480, 330}, {ajustes.FormMain_Left, ajustes.FormMain_Top, ajustes.FormMain_Width, ajustes.FormMain_Height})
        Assert.True(ajustes.FormMain_TopMost)
        Assert.Equal("Random_Write", ajustes.FormMain_SistemaBorrado)
        ' A second FormMain must load them back: the same bounds, the check mark set and
        ' Random_Write in the picker.
        Using f As New FormMain()
            f.Show()
            Assert.Equal(ventana, f.Bounds)
            Assert.True(f.SiemprevisibleToolStripMenuItem.Checked)
            Assert.Equal("Random_Write", f.UcEscogeSistemaBorrado1.ZText)
        End Using

        ' The confirmation dialog keeps its own bounds: one closed at (70, 80, 500, 380) makes the
        ' next open there.
        Dim dialogo As New Drawing.Rectangle(70, 80, 500, 380)
        Using d As New FormComfirmacionBorradoDialog()
            d.Show()
            d.Bounds = dialogo
            d.Close()
        End Using
        Using d As New FormComfirmacionBorradoDialog()
            d.Show()
            Assert.Equal(dialogo, d.Bounds)
        End Using
    End Sub

End Class
