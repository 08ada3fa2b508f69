Public Class UCEscogeNombreFicheroCarpeta

    Public Event ZDragDropEnd As EventHandler(Of EventArgs)

    Public Event ZBotonExaminarPulsadoBegin As EventHandler(Of EventArgs)
    Public Event ZBotonExaminarPulsadoEnd As EventHandler(Of EventArgs)

    Public Event ZTextChanged As EventHandler(Of EventArgs)

    Private Sub TextBoxNombreFichero_LostFocus(sender As Object, e As EventArgs) Handles TextBoxNombreFichero.LostFocus
        AccionControlExisteNombreFichero()
    End Sub

    Private Sub TextBoxNombreFichero_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNombreFichero.TextChanged
        ' The sender passed on is the inner text box, not this control.
        RaiseEvent ZTextChanged(sender, e)
    End Sub

    Private Sub ButtonExaminar_Click(sender As Object, e As EventArgs) Handles ButtonExaminar.Click
        AccionExaminar()
    End Sub

    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        AccionClearUserControl()
    End Sub


    Private Sub AccionExaminar()

        ' Begin and End wrap both the dialog and the empty-name check.
        RaiseEvent ZBotonExaminarPulsadoBegin(Me, New EventArgs)

        Using f As New FormNavegadorDirectoriosDialog
            With f
                .ZTextoSeleccionado = TextBoxNombreFichero.Text
                If .ShowDialog = DialogResult.OK Then
                    TextBoxNombreFichero.Text = .ZTextoSeleccionado
                    ' An accepted browse raises the same event as a drop, so listeners handle both
                    ' the same way. A cancelled dialog raises nothing.
                    RaiseEvent ZDragDropEnd(Me, New EventArgs)
                End If
            End With

        End Using

        ' This runs even after a cancel, so an empty field still gets the error mark.
        AccionControlExisteNombreFichero()

        RaiseEvent ZBotonExaminarPulsadoEnd(Me, New EventArgs)

    End Sub


    Private Sub AccionClearUserControl()

        TextBoxNombreFichero.Clear()
        Me.ErrorProvider1.SetError(TextBoxNombreFichero, String.Empty)

    End Sub

    Private Function AccionControlExisteNombreFichero() As Boolean


        ' Only an empty name is flagged. A blank or non-existent path passes and clears the error.
        If Me.TextBoxNombreFichero.Text.Length = 0 Then
            ZSetError("No hay ningún nombre de fichero")
            If _AvisarConSonidos Then My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
            Return False
        End If


        ZSetErrorClear()
        Return True

    End Function

    ''' <summary>
    ''' Defaults to False, so no beep sounds unless a caller turns it on.
    ''' </summary>
    Private _AvisarConSonidos As Boolean

    Public Property AvisarConSonidos() As Boolean
        Get
            Return _AvisarConSonidos
        End Get
        Set(ByVal value As Boolean)
            _AvisarConSonidos = value
        End Set
    End Property

#Region "Control de dragDrop"

    Private Sub Form1_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, TextBoxNombreFichero.DragDrop
        ' Recupera la dirección del primer elemento arrastrado
        ' y la escribe en el cuadro de texto

        If e.Data.GetDataPresent("FileDrop") Then

            ' Only the first dropped item is used. Any further files or folders in the same drag
            ' are ignored.
            TextBoxNombreFichero.Text = (CType(e.Data.GetData("FileDrop", True),
                String())(0))


            RaiseEvent ZDragDropEnd(Me, New EventArgs)

        End If
    End Sub

    Private Sub Form1_DragEnter(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, TextBoxNombreFichero.DragEnter
        ' Comprueba el tipo de datos que se arrastran a la ventana
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Without this effect the drop is refused. Drags that carry no file list keep the
            ' default effect and cannot be dropped.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

#End Region

#Region "Public"

    Public Sub ZClear()
        TextBoxNombreFichero.Clear()
        ZSetErrorClear()
    End Sub

    Public Sub ZSetErrorClear()
        ZSetError(String.Empty)
    End Sub

    ''' <summary>
    ''' Muestra o quita el error en el textbox
    ''' </summary>
    ''' <param name="mensajeError">Mensaje de error a mostrar, quita el error mostrado si la cadena está vacía</param>
    Public Sub ZSetError(mensajeError As String)
        ErrorProvider1.SetError(TextBoxNombreFichero, mensajeError)
    End Sub

    ''' <summary>
    ''' Obtiene o establece el nombre del fichero, equivale al Textbox.Text
    ''' </summary>
    Public Property ZText As String
        Get
            Return TextBoxNombreFichero.Text
        End Get

        Set(value As String)
            TextBoxNombreFichero.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene o establece el nombre del fichero, equivale al Textbox.Text
    ''' </summary>
    Public Overrides Property Text As String
        Get
            ' Setting Text on the control fills the text box, so form code and the designer reach
            ' the same value.
            Return ZText
        End Get

        Set(value As String)
            ZText = value
        End Set

    End Property


    ''' <summary>
    ''' Obtiene o establece el color de fondo
    ''' </summary>
    Public Overrides Property BackColor As Color
        Get
            ' The group box fills the whole control, so its colour is the visible background.
            Return GroupBoxNombreFichero.BackColor
        End Get

        Set(value As Color)
            GroupBoxNombreFichero.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Retorna el FileSystemInfo del fichero o directorio existente, o nada si no existe ninguno.
    ''' </summary>
    Public ReadOnly Property ZValorFileStream As IO.FileSystemInfo
        Get
            Try
                Dim fs As IO.FileSystemInfo = Nothing

                If Not String.IsNullOrEmpty(ZText) Then
                    If IO.File.Exists(ZText) Then
                        fs = New IO.FileInfo(ZText)
                    End If
                    ' This check runs after the file check, so if both report true the folder
                    ' wins.
                    If IO.Directory.Exists(ZText) Then
                        fs = New IO.DirectoryInfo(ZText)
                    End If
                End If

                Return fs

            Catch ex As Exception
                ' Any failure here gives Nothing, the same as a path that does not exist.
                Return Nothing
            End Try
        End Get
    End Property


    Public Function ZIsEmpry() As Boolean
        Return String.IsNullOrEmpty(ZText)
    End Function

    Public Function ZGetTipoRecurso() As TipoRecursoE
        Return UCNavegadorDirectorios.GetTipoRecurso(ZText)
    End Function

    ''' <summary>
    ''' Retorna si el nombre se corresponde con un fichero que exista o un directorio que exista
    ''' </summary>
    ''' <returns></returns>
    Public Function ZExist() As Boolean

        Dim ok = False
        If Not String.IsNullOrEmpty(ZText) Then
            If IO.File.Exists(ZText) Then
                ok = True
            End If
            If IO.Directory.Exists(ZText) Then
                ok = True
            End If
        End If

        Return ok

    End Function

#End Region

End Class
