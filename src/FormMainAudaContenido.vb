' Help dialog that titles itself "Ayuda - " plus the shared title-bar text on load, and closes
' with an OK result.
Imports BorradoSeguro2024.Util.Formularios

Friend Class FormMainAudaContenido

    Private Sub FormPruebasAyudaContenido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Ayuda - " & TextosFormularios.TextoParaBarraTitulo()
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        ' Callers that opened this with ShowDialog get OK back.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
