' A text box that takes a file dragged onto it from Windows: on drag-enter it offers a copy effect
' when file-drop data is present, and on drop it shows the first dropped path and raises DragEnd.
Imports System.Windows.Forms

Namespace Util.Controles.TextBox

    Public Class UCTextBoxDragAndDropNombreFichero
        Inherits System.Windows.Forms.TextBox

#Region "DragEndEvent"

        Public Event DragEnd As EventHandler(Of EventArgs)

#End Region


        Public Sub New()
            MyBase.New()

            ' Without AllowDrop, WinForms never raises the DragEnter and DragDrop handlers below.
            Me.AllowDrop = True
        End Sub

        Private Sub TextBox_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
            If e.Data.GetDataPresent("FileDrop") Then

                Dim files() As String = CType(e.Data.GetData("FileDrop", True), String())
                ' When several files are dropped, only the first path is kept.
                Me.Text = files(0)

                RaiseEvent DragEnd(Me, New EventArgs())
            End If
        End Sub

        Private Sub TextBox_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            End If
        End Sub

    End Class


End Namespace
