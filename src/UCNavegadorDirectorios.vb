' A user control for browsing drives, folders and files, showing the chosen path in a result text
' box, plus a ProgressBar that can be updated from any thread. CargarSoloUnidades fills the tree
' with root drives, each loaded one level deep. Selecting a node loads its next level of
' subfolders and its files, records the folder in _carpeta and shows its path. Writing Text or
' ZText rebuilds the tree and walks it down to the given folder or file. Failures go through
' MensajeResultadoProblema, which colours the box, plays a sound and clears _carpeta.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Globalization
Imports System.IO

Public Class UCNavegadorDirectorios

#Region "Variables Globales Privadas"
    ''' <summary>
    ''' Permite guardar la ultima carpeta visitada
    ''' </summary>
    ''' <remarks>
    ''' Si es Nothing es que no hay ninguna seleccionada
    ''' </remarks>
    Private _carpeta As DirectoryInfo
    ''' <summary>
    ''' Background that MensajeResultadoNormal restores after a problem message turned the box
    ''' OrangeRed.
    ''' </summary>
    Private COLOR_FONDO_DEFECTO As Color = Color.FloralWhite
#End Region


#Region "Programa principal"
    Private Sub UCArbolDirectorios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then
            CargarSoloUnidades()
            Me.ListBoxFicheros.Items.Clear()
            Me.MensajeResultadoNormal = String.Empty
        End If
    End Sub


    ''' <summary>
    ''' Raises this control's TextChanged whenever the result box changes, since Text reads that
    ''' box; choosing a folder or file therefore notifies consumers.
    ''' </summary>
    Private Sub TextBoxResultados_TextChanged(sender As Object, e As EventArgs) Handles TextBoxResultados.TextChanged
        Me.OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch with one node per root drive, each preloaded with its
    ''' subfolders so it can be expanded. With no drives it reports a problem and leaves the tree
    ''' empty; the Finally still ends the update on that early Return.
    ''' </summary>
    Private Sub CargarSoloUnidades()
        If Me.DesignMode Then Return
        With Me.TreeViewCarpetas
            Try
                .BeginUpdate()
                .Nodes.Clear()          'Empezar desde normal
                ' FullPath joins node texts with this separator, which RutaDelNodo and the path
                ' comparisons in BuscaYSeleccionaDirectorioEnArbol rely on.
                .PathSeparator = Path.DirectorySeparatorChar
                Dim unidades As String() = Directory.GetLogicalDrives
                'Caso raro de todo de todo no accesible los discos duros
                If unidades Is Nothing OrElse unidades.Length = 0 Then
                    MensajeResultadoProblema = "No encuentro ningun disco en este ordenador"
                    Return
                End If

                Dim unidad As String
                For Each unidad In unidades
                    ' Mount points below the root "/" are reached from it.
                    If Path.GetPathRoot(unidad) <> unidad Then Continue For
                    Dim ch As New DriveInfo(unidad)

                    ' Drive "C:\" becomes node text "C:", and "/" stays "/". Children are then
                    ' reached through FullPath as "C:\Datos", using the platform separator.
                    Dim tn As New TreeNode(unidad.Substring(0, Math.Min(2, unidad.Length)))
                    ' Image indices into the tree's image list: CDRom 2, Fixed 3, Removable 4, any
                    ' other drive type 0.
                    Select Case ch.DriveType
                        Case DriveType.CDRom
                            ' Unidad de CD-ROM. 
                            tn.ImageIndex = 2
                            tn.SelectedImageIndex = 2
                        Case DriveType.Fixed
                            '  Disco duro 
                            tn.ImageIndex = 3
                            tn.SelectedImageIndex = 3
                        Case DriveType.Removable
                            ' Dispositivo de almacenamiento extraíble
                            tn.ImageIndex = 4
                            tn.SelectedImageIndex = 4
                        Case Else
                            tn.ImageIndex = 0
                            tn.SelectedImageIndex = 0
                    End Select

                    .Nodes.Add(tn)
                    AddNivelDirectorios(tn)
                Next
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Replaces the children of tn with one childless node per subfolder, so the tree is always
    ''' loaded one level below the deepest node visited. It returns unchanged for a null node, an
    ''' empty path or a folder that does not exist. Access denial is shown as a problem and leaves
    ''' the children as they were.
    ''' </summary>
    Private Sub AddNivelDirectorios(ByVal tn As TreeNode)
        If Me.DesignMode Then Return
        If tn Is Nothing Then Return
        Try
            Me.TreeViewCarpetas.BeginUpdate()
            Dim dir As String = RutaDelNodo(tn)
            If String.IsNullOrEmpty(dir) Then Return
            Dim di As New DirectoryInfo(dir)
            If Not di.Exists Then Return

            If di.GetDirectories Is Nothing Then Return

            Dim acd As DirectoryInfo() = di.GetDirectories
            ' Clearing first means reselecting a node reloads it from disk instead of duplicating
            ' children; deeper levels are dropped and reloaded when their nodes are selected.
            tn.Nodes.Clear()
            Dim cd As DirectoryInfo
            For Each cd In acd
                Dim tnAdd As New TreeNode(cd.Name)
                tn.Nodes.Add(tnAdd)
            Next
            Return
        Catch ex As UnauthorizedAccessException
            Me.MensajeResultadoProblema = ex.Message
            Return
        Finally
            Me.TreeViewCarpetas.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Empties the list, then fills it with the bare file names of the node's folder and records
    ''' that folder in _carpeta. When the drive is not ready or access is denied, the list stays
    ''' empty and the problem message clears _carpeta.
    ''' </summary>
    Private Sub CargarFicheros(ByVal tn As TreeNode)
        If Me.DesignMode Then Return
        If tn Is Nothing Then Return
        Try

            Me.ListBoxFicheros.BeginUpdate()
            Me.ListBoxFicheros.Items.Clear()
            Dim rutaCarpeta As String = RutaDelNodo(tn)
            ' GetPathRoot gives "C:\" for "C:\Datos" and "/" for "/tmp", so the check is made on
            ' the drive holding the folder.
            Dim infoDrive As New DriveInfo(Path.GetPathRoot(rutaCarpeta))
            If Not infoDrive.IsReady Then
                Me.MensajeResultadoProblema = String.Format(CultureInfo.CurrentCulture, "La unidad [{0}] no esta disponible. El recurso [{1}] no esta accesible ", infoDrive.Name, tn.FullPath)
                Return
            End If
            Me._carpeta = New DirectoryInfo(rutaCarpeta)
            Dim fi As FileInfo

            For Each f As String In System.IO.Directory.GetFiles(Me._carpeta.FullName)
                fi = New FileInfo(f)
                Me.ListBoxFicheros.Items.Add(fi.Name)
            Next
            Return
        Catch ex As UnauthorizedAccessException
            Me.MensajeResultadoProblema = ex.Message
            Return
        Finally
            Me.ListBoxFicheros.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' The folder of a node. The tree joins node texts with its separator, so below the root "/" a
    ''' FullPath starts with "//", which Mono takes for a network path.
    ''' </summary>
    Private Shared Function RutaDelNodo(ByVal tn As TreeNode) As String
        ' Root "/" with child "tmp" gives FullPath "//tmp", returned as "/tmp". Drive node "C:"
        ' becomes "C:\", so it names the drive root rather than the drive-relative path "C:". The
        ' root "/" alone is returned as is.
        Dim dir As String = tn.FullPath
        If dir.StartsWith("//", StringComparison.Ordinal) Then Return dir.Substring(1)
        If dir.Length = 2 AndAlso dir.EndsWith(":", StringComparison.OrdinalIgnoreCase) Then
            dir += System.IO.Path.DirectorySeparatorChar
        End If
        Return dir
    End Function

    ''' <summary>
    ''' Order matters: subfolders load first, then the files, which set or clear _carpeta, and only
    ''' then is the folder shown. This also runs when SelectedNode is set in code, so navigating
    ''' through ZText loads files the same way.
    ''' </summary>
    Private Sub TreeViewCarpetas_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewCarpetas.BeforeSelect
        AddNivelDirectorios(e.Node)
        CargarFicheros(e.Node)
        e.Node.Expand()
        If Me._carpeta IsNot Nothing Then Me.MensajeResultadoNormal = Me._carpeta.FullName
    End Sub

    ''' <summary>
    ''' Shows the current folder again, for example after a file selection replaced it with that
    ''' file's path.
    ''' </summary>
    Private Sub TreeViewCarpetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeViewCarpetas.Click
        If Me._carpeta IsNot Nothing Then Me.MensajeResultadoNormal = Me._carpeta.FullName
    End Sub


    ''' <summary>
    ''' Joins the folder with the selected name, e.g. "C:\Datos" and "a.txt" give "C:\Datos\a.txt".
    ''' </summary>
    Private Sub ListBoxFicheros_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxFicheros.SelectedIndexChanged
        If Me._carpeta IsNot Nothing Then Me.MensajeResultadoNormal = Path.Combine(Me._carpeta.FullName, Me.ListBoxFicheros.Text)
    End Sub

    ''' <summary>
    ''' Resets the colour, then sets the text, which raises TextChanged through the result box
    ''' handler.
    ''' </summary>
    Private WriteOnly Property MensajeResultadoNormal() As String
        Set(ByVal value As String)
            Me.TextBoxResultados.BackColor = Me.COLOR_FONDO_DEFECTO
            Me.TextBoxResultados.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Clearing _carpeta stops later clicks and file selections from showing a path from a folder
    ''' that failed to load.
    ''' </summary>
    Private WriteOnly Property MensajeResultadoProblema() As String
        Set(ByVal value As String)
            Me.TextBoxResultados.BackColor = Color.OrangeRed
            Me.TextBoxResultados.Text = value
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
            Me._carpeta = Nothing
        End Set
    End Property

#End Region


#Region "Propiedades Publicas"
    Public Property ZLabelTituloTexto() As String
        Get
            Return Me.LabelTitulo.Text
        End Get
        Set(ByVal value As String)
            Me.LabelTitulo.Text = value
        End Set
    End Property

    Public Property ZLabelTituloBackColor() As Color
        Get
            Return Me.LabelTitulo.BackColor
        End Get
        Set(ByVal value As Color)
            Me.LabelTitulo.BackColor = value
        End Set
    End Property

    Public Property ZLabelTituloForeColor() As Color
        Get
            Return Me.LabelTitulo.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.LabelTitulo.ForeColor = value
        End Set
    End Property

    Public Property ZTextBoxVisible() As Boolean
        Get
            Return Me.TextBoxResultados.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.TextBoxResultados.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Routes the inherited Text to ZText, so reading it returns the result box and writing it
    ''' navigates.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return Me.ZText
        End Get
        Set(ByVal value As String)
            Me.ZText = value
        End Set
    End Property

    ''' <summary>
    ''' Empty input resets the tree to drives only and clears the list and result. Any other value
    ''' navigates to that folder or file. Unknown paths are reported in the box, so reading back
    ''' after a failed set returns the error text, not the path.
    ''' </summary>
    Public Property ZText() As String
        Get
            Return Me.TextBoxResultados.Text
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then
                CargarSoloUnidades()
                Me.ListBoxFicheros.Items.Clear()
                Me.MensajeResultadoNormal = String.Empty
            Else
                BuscaYSeleccionaDirectorioEnArbol(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Splits the path into segments and checks, through GetTipoRecurso, that the drive is ready
    ''' and the resource exists. It then rebuilds the tree and walks down one segment per level,
    ''' loading each level before searching it. Trace for "C:\Datos\a.txt": segments
    ''' {"C:","Datos","a.txt"}, root "C:" matches, the loop runs only j=1 and matches "C:\Datos",
    ''' that node is selected, then "a.txt" is selected in the list.
    ''' </summary>
    Private Sub BuscaYSeleccionaDirectorioEnArbol(ByVal unDirectorioOFichero As String)

        If Me.DesignMode Then Return
        If String.IsNullOrEmpty(unDirectorioOFichero) Then Return
        Dim dirSep As Char = Path.DirectorySeparatorChar
        Try
            Dim directorios As String() = unDirectorioOFichero.Split(New Char() {dirSep}, StringSplitOptions.RemoveEmptyEntries)
            ' "/tmp/a.txt" has no drive name before its first separator: the root node "/" is it.
            If unDirectorioOFichero.StartsWith(dirSep) Then directorios = New String() {dirSep}.Concat(directorios).ToArray()
            Dim infoDrive As New DriveInfo(Path.GetPathRoot(unDirectorioOFichero))
            If Not infoDrive.IsReady Then
                ' The drive name is rebuilt from the first segment, e.g. "C:" becomes "C:\".
                Me.MensajeResultadoProblema = String.Format(CultureInfo.CurrentCulture, "La unidad [{0}] no esta disponible. El recurso [{1}] no esta accesible ", directorios(0) + dirSep, unDirectorioOFichero)
                Return
            End If
            Dim resultadoDirectoro As TipoRecursoE = GetTipoRecurso(unDirectorioOFichero)

            If resultadoDirectoro = TipoRecursoE.None Then
                Me.MensajeResultadoProblema = String.Format(CultureInfo.CurrentCulture, "El recurso [{0}] no existe en el disco", unDirectorioOFichero)
                Return
            End If


            'Borramos todo y dejamos los discos duros
            Me.TreeViewCarpetas.Nodes.Clear()
            CargarSoloUnidades()        'Cargamos de vueltas los discos duros

            Dim seEncuentraNivel As Boolean = False
            Dim nuevoNivel As TreeNode = Nothing


            Dim enumerator As IEnumerator = Me.TreeViewCarpetas.Nodes.GetEnumerator 'El directorio no es un disco
            While enumerator.MoveNext
                nuevoNivel = CType(enumerator.Current, TreeNode)
                ' Roots match by text case-insensitively, "C:" against "C:" or "/" against "/".
                If nuevoNivel.FullPath.Equals(directorios(0), StringComparison.CurrentCultureIgnoreCase) Then
                    seEncuentraNivel = True
                    AddNivelDirectorios(nuevoNivel)     'Añadimos primer snivel de directorios
                    nuevoNivel.Expand()
                    Exit While
                End If
            End While

            If Not seEncuentraNivel Then
                ' Rethrown to the caller by the InvalidOperationException handler below instead of
                ' being shown in the box.
                Throw New InvalidOperationException("(1)Problema de diseño interno")
            End If

            ' "C:" becomes "C:\", and Combine then gives "C:\Datos". For root "/" this gives "//",
            ' and Combine yields "//tmp", which equals the FullPath of "tmp" under "/".
            Dim rutaAComprobar As String = directorios(0) + dirSep
            ' A file's name is the last segment and has no node of its own.
            For j As Integer = 1 To directorios.GetUpperBound(0) - If(resultadoDirectoro = TipoRecursoE.Archive, 1, 0)
                rutaAComprobar = Path.Combine(rutaAComprobar, directorios(j))
                enumerator = nuevoNivel.Nodes.GetEnumerator
                ' Each level must find its own node; a level with no match leaves it False.
                seEncuentraNivel = False
                While enumerator.MoveNext
                    nuevoNivel = CType(enumerator.Current, TreeNode)
                    If nuevoNivel.FullPath.Equals(rutaAComprobar, StringComparison.CurrentCultureIgnoreCase) Then
                        seEncuentraNivel = True
                        AddNivelDirectorios(nuevoNivel)     'Añadimos primer nivel de directorios
                        nuevoNivel.Expand()
                        Exit While
                    End If
                End While
            Next
            If Not seEncuentraNivel Then
                Throw New InvalidOperationException("(2)Problema de diseño interno")
            End If

            nuevoNivel.Expand()
            ' Setting SelectedNode raises BeforeSelect, which reloads the node's subfolders and
            ' files, sets _carpeta and shows the folder path.
            Me.TreeViewCarpetas.SelectedNode = nuevoNivel
            If resultadoDirectoro = TipoRecursoE.Archive Then
                CargarFicheros(nuevoNivel)
                ' Selecting the name raises SelectedIndexChanged, which replaces the shown folder
                ' with the full file path.
                Me.ListBoxFicheros.SelectedItem = directorios(directorios.GetUpperBound(0))
            End If

        Catch ex As ArgumentNullException
            ' La ruta de acceso es una referencia null. 
            Me.TreeViewCarpetas.Nodes.Clear()
            ' ArgumentNullException derives from ArgumentException, so it must be caught before
            ' it. Each handled path error resets the tree to drives only, then shows a message
            ' that also clears _carpeta.
            CargarSoloUnidades()
            Me.MensajeResultadoProblema = "path es referencia de objeto null (Nothing en Visual Basic)."


        Catch ex As ArgumentException
            'path contiene caracteres no válidos, como , <, > o | .
            Me.TreeViewCarpetas.Nodes.Clear()
            CargarSoloUnidades()
            Me.MensajeResultadoProblema = "path contiene caracteres no válidos, como , <, > o | ."
        Catch ex As Security.SecurityException
            ' El llamador no dispone del permiso requerido.
            Me.TreeViewCarpetas.Nodes.Clear()
            CargarSoloUnidades()
            Me.MensajeResultadoProblema = "El llamador no dispone del permiso requerido. "

        Catch ex As PathTooLongException
            ' La ruta de acceso especificada, el nombre de archivo o ambos superan la longitud máxima definida por el sistema.
            Me.TreeViewCarpetas.Nodes.Clear()
            CargarSoloUnidades()
            Me.MensajeResultadoProblema = "La ruta de acceso especificada, el nombre de archivo o ambos superan la longitud máxima definida por el sistema.  Por ejemplo, en las plataformas basadas en Windows,  las rutas de acceso deben ser inferiores a 248 caracteres y  los nombres de archivo deben ser inferiores a 260 caracteres.  La ruta de acceso especificada, el nombre de archivo, o ambos, son demasiado largos."

        Catch ex As InvalidOperationException
            ' Internal walk failures and any unlisted exception propagate to whoever set Text or
            ' ZText.
            Throw

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


#Region "Funciones Estaticas Publicas"
    ''' <summary>
    ''' A result of None leads callers here to report the resource as missing; Archive makes the
    ''' last path segment a file name.
    ''' </summary>
    Public Shared Function GetTipoRecurso(ByVal unDirectorioOFichero As String) As TipoRecursoE
        Return UtilFileSystemInfo.GetTipoRecurso(unDirectorioOFichero)
    End Function

#End Region

End Class


''' <summary>
''' Each public member goes through a private setter that, when called off the UI thread, re-invokes
''' itself there with Invoke, which blocks the caller until it is done. These members are Shadows,
''' so calls made through a ProgressBar-typed reference reach the base members directly.
''' </summary>
Public Class UCProgressBarMultihilos
    Inherits System.Windows.Forms.ProgressBar


#Region "Gestion posicion de intervalo de la barra de progreso"

#Region "Metodo Privado"
    ' Este delegado nos permitirá acceder a la progressBar desde otro Thread
    Private Delegate Sub SetValorCallback(ByVal posicionIntervalo As Integer)
    ' Este método actualizará el valor de la progressBar
    Private Sub SetValor(ByVal posicionIntervalo As Integer)
        ' Clamped on the calling thread: with range 0 to 100, 150 becomes 100 and -5 becomes 0,
        ' keeping the base setter inside its range.
        If posicionIntervalo < Me.Minimum Then
            posicionIntervalo = Me.Minimum
        End If
        If posicionIntervalo > Me.Maximum Then
            posicionIntervalo = Me.Maximum
        End If
        If Not Me.InvokeRequired Then
            ' No requiere invocación
            MyBase.Value = posicionIntervalo
        Else
            ' Generamos la invocación
            Dim d As New SetValorCallback(AddressOf SetValor)
            ' On the UI thread the re-entered call sees InvokeRequired as False and sets the base
            ' Value.
            Me.Invoke(d, New Object() {posicionIntervalo})
        End If

    End Sub
#End Region

#Region "Funcs Publicas"
    Public Shadows Property Value() As Integer
        Get
            Return MyBase.Value
        End Get
        Set(ByVal value As Integer)
            ' The comparison uses the unclamped value, so setting 150 while the value is already
            ' 100 still calls SetValor.
            If MyBase.Value <> value Then SetValor(value)
        End Set
    End Property

#End Region

#End Region

#Region "Gestion posicion de intervalo de la barra de progreso"

#Region "Metodo Privado"
    Private Delegate Sub SetMaximumCallback(ByVal valor As Integer)

    Private Sub SetMaximum(ByVal valor As Integer)

        If Me.InvokeRequired Then
            Dim d As New SetMaximumCallback(AddressOf SetMaximum)
            Me.Invoke(d, New Object() {valor})
        Else
            MyBase.Maximum = valor
        End If
    End Sub
#End Region

#Region "Funcs Publicas"
    Public Shadows Property Maximum() As Integer
        Get
            Return MyBase.Maximum
        End Get
        Set(ByVal value As Integer)
            ' Only a differing value is passed on, which avoids a cross-thread Invoke when nothing
            ' changes.
            If MyBase.Maximum <> value Then SetMaximum(value)
        End Set
    End Property

#End Region

#End Region

#Region "Gestion posicion de intervalo de la barra de progreso"

#Region "Metodo Privado"
    Private Delegate Sub SetMinimumCallback(ByVal valor As Integer)

    Private Sub SetMinimum(ByVal valor As Integer)

        If Me.InvokeRequired Then
            Dim d As New SetMinimumCallback(AddressOf SetMinimum)
            Me.Invoke(d, New Object() {valor})
        Else
            MyBase.Minimum = valor
        End If
    End Sub
#End Region

#Region "Funcs Publicas"
    Public Shadows Property Minimum() As Integer
        Get
            Return MyBase.Minimum
        End Get
        Set(ByVal value As Integer)
            ' Same pattern as Maximum: an unchanged value is never passed on to the UI thread.
            If MyBase.Minimum <> value Then SetMinimum(value)
        End Set
    End Property

#End Region

#End Region

#Region "Refresco de valor"

#Region "Metodo Privado"
    Private Delegate Sub SetRefreshCallback()

    Private Sub SetRefresh()
        If Me.InvokeRequired Then
            Dim d As New SetRefreshCallback(AddressOf SetRefresh)
            Me.Invoke(d)
        Else
            MyBase.Refresh()
        End If
    End Sub

#End Region

#Region "Funcs Publicas"
    ''' <summary>
    ''' Hides the base Refresh with a version that repaints on the UI thread, even when called from
    ''' a worker thread.
    ''' </summary>
    Public Overloads Sub Refresh()

        SetRefresh()

    End Sub

#End Region

#End Region

End Class
