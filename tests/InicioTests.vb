Imports BorradoSeguro2024

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start: the main window as My.MyApplication creates it (My.Forms.FormMain).
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub LoadPoneTituloBarraDeEstadoYRecuperaLosSettings()
        ' The settings are written before the form is created, so its Load reads them;
        ' My.MyProject.Forms.FormMain is the default instance that the application starts with.
        Dim ajustes = BorradoSeguro2024.My.MySettings.Default
        ajustes.FormMain_Left = 40
        ajustes.FormMain_Top = 30
        ajustes.FormMain_Width = 500
        ajustes.FormMain_Height = 340
        ajustes.FormMain_TopMost = True
        ajustes.FormMain_SistemaBorrado = SistemasDeBorrado.NATO_Standard.ToString()

        Dim f As FormMain = BorradoSeguro2024.My.MyProject.Forms.FormMain
        Try
            f.Show()
            Assert.Equal("Herramienta borrado seguro", f.Text)
            Assert.StartsWith(" © ", f.ToolStripStatusLabel1.Text)
            Assert.Equal(New Drawing.Rectangle(40, 30, 500, 340), f.Bounds)
            Assert.True(f.TopMost)
            Assert.True(f.SiemprevisibleToolStripMenuItem.Checked)
            Assert.Equal("NATO_Standard", f.UcEscogeSistemaBorrado1.ZText)
        Finally
            ' A disposed default instance is replaced by a new one the next time My.Forms is read,
            ' so later tests do not share this window.
            f.Dispose()
        End Try
    End Sub

End Class
