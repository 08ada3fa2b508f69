Imports BorradoSeguro2024

''' <summary>
''' Examinar opens FormNavegadorDirectoriosDialog with UCNavegadorDirectorios.
''' </summary>
Public Class NavegadorTests
    Implements IDisposable

    ''' <summary>
    ''' Subfolders a and z plus files f.txt and g.txt, so the file list must show exactly the two
    ''' files and no folders.
    ''' </summary>
    Private ReadOnly _carpeta As String = Path.Combine(Path.GetTempPath(), "NavegadorTests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        For Each subcarpeta In {"a", "z"}
            Directory.CreateDirectory(Path.Combine(_carpeta, subcarpeta))
        Next
        File.WriteAllText(Path.Combine(_carpeta, "f.txt"), "f")
        File.WriteAllText(Path.Combine(_carpeta, "g.txt"), "g")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_carpeta, True)
    End Sub

    ''' <summary>Selects, as the user clicks them, the nodes from the drive down to the folder.</summary>
    Private Shared Sub AbrirCarpeta(arbol As TreeView, carpeta As String)
        Dim raiz As String = Path.GetPathRoot(carpeta)
        ' Drive nodes are labelled without the trailing separator, except a one-character root
        ' such as "/", which stays as it is; for example "C:\" is looked up as "C:".
        Dim nodo As TreeNode = arbol.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = If(raiz.Length > 1, raiz.TrimEnd(Path.DirectorySeparatorChar), raiz))
        arbol.SelectedNode = nodo
        ' Each remaining part of the path selects the child node of that name, opening the tree
        ' one level at a time as a user's clicks would.
        For Each nombre In carpeta.Substring(raiz.Length).Split(New Char() {Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
            nodo = nodo.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = nombre)
            arbol.SelectedNode = nodo
        Next
    End Sub

    <Fact>
    Public Sub ExaminarMuestraLasUnidadesLosFicherosDeUnaCarpetaYDevuelveElFicheroEscogido()
        Dim ficheros As String() = Nothing
        Using f As New FormMain()
            f.Show()
            Dim nombre = f.UcEscogeNombreFicheroCarpeta1
            nombre.ZText = ""

            Using respuestas As New Dialogos(
                Sub(d)
                    Dim navegador = DirectCast(d, FormNavegadorDirectoriosDialog).UcNavegadorDirectorios1
                    AbrirCarpeta(navegador.TreeViewCarpetas, _carpeta)
                    ficheros = navegador.ListBoxFicheros.Items.Cast(Of String)().ToArray()
                    ' Choosing g.txt and pressing OK must put its full path back in the picker's
                    ' text.
                    navegador.ListBoxFicheros.SelectedItem = "g.txt"
                    DirectCast(d, FormNavegadorDirectoriosDialog).OK_Button.PerformClick()
                End Sub)
                nombre.ButtonExaminar.PerformClick()
            End Using

            Assert.Equal({"f.txt", "g.txt"}, ficheros.OrderBy(Function(n) n))
            Assert.Equal(Path.Combine(_carpeta, "g.txt"), nombre.ZText)
        End Using
    End Sub

    <Fact>
    Public Sub AbiertoSobreUnFicheroSeleccionaSuCarpetaYElFicheroYSobreNadaLoDice()
        Dim fichero As String = Path.Combine(_carpeta, "f.txt")
        Using dialogo As New FormNavegadorDirectoriosDialog()
            ' Set to a file, the dialog must select its folder node and the file in the list, and
            ' read the same path back.
            dialogo.ZTextoSeleccionado = fichero

            Dim navegador = dialogo.UcNavegadorDirectorios1
            Assert.Equal(Path.GetFileName(_carpeta), navegador.TreeViewCarpetas.SelectedNode.Text)
            Assert.Equal("f.txt", navegador.ListBoxFicheros.SelectedItem)
            Assert.Equal(fichero, dialogo.ZTextoSeleccionado)

            dialogo.ZTextoSeleccionado = Path.Combine(_carpeta, "no_esta.txt")
            ' A path that is not on disk reads back as a message ending in "no existe en el
            ' disco".
            Assert.EndsWith("no existe en el disco", dialogo.ZTextoSeleccionado)

            ' "a/../z" is the folder z, which the tree has no ".." node to reach: it is not
            ' taken for the folder a.
            Assert.Throws(Of InvalidOperationException)(Sub() dialogo.ZTextoSeleccionado = Path.Combine(_carpeta, "a", "..", "z"))
        End Using
    End Sub

End Class
