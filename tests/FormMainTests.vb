Imports BorradoSeguro2024

''' <summary>
''' What runs from the main window: the checks before Borrar, the confirmation dialog and the
''' method picker.
''' </summary>
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets a new FormMain, shown at once, and an empty temp file that GetTempFileName
    ''' creates as its target; Dispose closes the form and deletes the file if it is still there.
    ''' </summary>
    Private ReadOnly _f As New FormMain()
    Private ReadOnly _fichero As String = Path.GetTempFileName()

    Public Sub New()
        _f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _f.Dispose()
        File.Delete(_fichero)
    End Sub

    Private Function ErrorDelNombre() As String
        ' Validation messages are read from each picker's ErrorProvider for its text box; an empty
        ' string means no error is set.
        Return _f.UcEscogeNombreFicheroCarpeta1.ErrorProvider1.GetError(_f.UcEscogeNombreFicheroCarpeta1.TextBoxNombreFichero)
    End Function

    Private Function ErrorDelSistema() As String
        Return _f.UcEscogeSistemaBorrado1.ErrorProvider1.GetError(_f.UcEscogeSistemaBorrado1.TextBoxSistema)
    End Function

    <Fact>
    Public Sub BorrarSinNombreOSinSistemaMarcaSoloElPrimerCampoQueFalta()
        _f.UcEscogeNombreFicheroCarpeta1.ZText = ""
        _f.UcEscogeSistemaBorrado1.ZText = ""

        ' With both fields empty, only the name is marked; the system is checked only once a name
        ' is present, as the second click shows.
        _f.ButtonBorrar.PerformClick()
        Assert.Equal("Falta un nombre de archivo o carpeta", ErrorDelNombre())
        Assert.Equal("", ErrorDelSistema())

        _f.UcEscogeNombreFicheroCarpeta1.ZText = _fichero
        _f.ButtonBorrar.PerformClick()
        Assert.Equal("Falta un sistema de borrado", ErrorDelSistema())
        ' Neither click may start an erasure, so the file is still on disk.
        Assert.True(File.Exists(_fichero))
    End Sub

    <Fact>
    Public Sub LaConfirmacionMuestraElInformeVuelveSiLaPalabraNoEsBorrarYCancelarDetieneElBorrado()
        File.WriteAllText(_fichero, "datos")
        _f.UcEscogeNombreFicheroCarpeta1.ZText = _fichero
        _f.UcEscogeSistemaBorrado1.ZText = SistemasDeBorrado.AFSSI_5020.ToString()
        Dim informe As String = Nothing
        Dim veces As Integer = 0

        ' The first answer reads the report and types "borra", which is not the word BORRAR, so
        ' the dialog must open again; the second answer cancels it.
        Using respuestas As New Dialogos(
            Sub(d)
                Dim confirmacion = DirectCast(d, FormComfirmacionBorradoDialog)
                informe = confirmacion.ZMensaje
                confirmacion.TextBoxBorrar.Text = "borra"
                confirmacion.OK_Button.PerformClick()
            End Sub,
            Sub(d)
                veces += 1
                DirectCast(d, FormComfirmacionBorradoDialog).Cancel_Button.PerformClick()
            End Sub)

            _f.ButtonBorrar.PerformClick()
            ' No answers left means the dialog was shown exactly twice before PerformClick
            ' returned.
            Assert.Equal(0, respuestas.Pendientes)
        End Using

        Assert.Contains(_fichero, informe)
        Assert.Contains("Sistema de borrado .: AFSSI_5020", informe)
        Assert.Contains("Tiempo (estimado) de duración del porceso", informe)
        Assert.Equal(1, veces)
        ' Cancelling must be logged, keep the file and enable Borrar again.
        Assert.Contains("Proceso de borrado detenido por el usuario", _f.LogToString)
        Assert.True(File.Exists(_fichero))
        Assert.True(_f.ButtonBorrar.Enabled)
    End Sub

    <Fact>
    Public Sub ElSistemaSeEscogeEnLaTablaOConElBotonPorDefecto()
        Dim escoge = _f.UcEscogeSistemaBorrado1
        escoge.ZText = SistemasDeBorrado.Zero_Write.ToString()

        Using respuestas As New Dialogos(
            Sub(d)
                Dim tabla = DirectCast(d, FormUCEscogeSistemaBorradoDataTableDialog)
                Assert.Equal(SistemasDeBorrado.Zero_Write, tabla.ZSistemaBorrado)
                ' The user selects the Gutmann row and double-clicks it.
                tabla.ZSistemaBorrado = SistemasDeBorrado.Peter_Gutmann
                ' OnDoubleClick is not public on Control, so reflection raises the grid's
                ' DoubleClick as a user's double-click would; that must accept the selected row
                ' and close the table.
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tabla.DataGridView1, {EventArgs.Empty})
            End Sub)
            escoge.ButtonExaminar.PerformClick()
        End Using
        Assert.Equal(SistemasDeBorrado.Peter_Gutmann, escoge.ZSistemaBorrado)

        Using New Dialogos(
            Sub(d)
                Dim tabla = DirectCast(d, FormUCEscogeSistemaBorradoDataTableDialog)
                ' The user moves to the AFSSI row with the arrow keys and presses Aceptar.
                Dim fila = tabla.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells("sistema_borrado").Value.ToString() = "AFSSI_5020")
                ' Making a cell of the AFSSI row current, here in its nombre column, is enough for
                ' Aceptar to take that row.
                tabla.DataGridView1.CurrentCell = fila.Cells("nombre")
                tabla.OK_Button.PerformClick()
            End Sub)
            escoge.ButtonExaminar.PerformClick()
        End Using
        Assert.Equal(SistemasDeBorrado.AFSSI_5020, escoge.ZSistemaBorrado)

        ' A method set before the table is shown is the one it opens on.
        Using tabla As New FormUCEscogeSistemaBorradoDataTableDialog()
            ' A value set before Show must survive the form's load and be the row the table opens
            ' on.
            tabla.ZSistemaBorrado = SistemasDeBorrado.NATO_Standard
            tabla.Show()
            Assert.Equal(SistemasDeBorrado.NATO_Standard, tabla.ZSistemaBorrado)
        End Using

        ' Controls.Find with True searches nested controls by name; the default button must set
        ' DoD_5220_22_M.
        DirectCast(escoge.Controls.Find("ButtonValorPorDefecto", True).Single(), Button).PerformClick()
        Assert.Equal(SistemasDeBorrado.DoD_5220_22_M, escoge.ZSistemaBorrado)
    End Sub

End Class
