Imports System.IO
Imports System.Data
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Util.Data.Common

    ''' <summary>
    ''' Clase con funciones estandar para tratar con controles de tipo [DataGridView]
    ''' </summary>
    Public NotInheritable Class UtilDataGridView

        ''' <summary>
        ''' This class has only shared members and is never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        '''  copiar en el portapapeles del windows los valores 
        ''' </summary>
        ''' <param name="objetoDataGridView">objeto [dataGridview] donde tenemos los datos que va a pasar al portapaples</param>
        ''' <param name="copiarEncabezados">[boolean] indica que copiar tambien los Encabezados de columnas</param>
        Public Shared Sub CopiarSeleccionToPortapapeles(ByRef objetoDataGridView As DataGridView, _
                                                        Optional ByVal copiarEncabezados As Boolean = True)

            ' The chosen copy mode stays set on the grid after this call returns.
            If (copiarEncabezados = True) Then
                'copiar con las cabeceras de columnas
                objetoDataGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Else
                'solo copiar los datos del registros
                objetoDataGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
            End If

            ' With nothing selected, the clipboard is left untouched and no error is raised.
            If (objetoDataGridView.GetCellCount(DataGridViewElementStates.Selected) > 0) Then
                Try
                    'Add the selection to the clipboard.
                    Clipboard.Clear()
                    ' The clipboard is cleared first. If setting the new content fails, the
                    ' previous content is already gone.
                    Clipboard.SetDataObject(objetoDataGridView.GetClipboardContent())

                Catch ex As ExternalException

                    ' Clipboard failures are shown to the user and logged, but not rethrown. The
                    ' caller cannot tell that the copy did not happen.
                    Using miStrigWriter As New StringWriter(CultureInfo.CurrentCulture)

                        miStrigWriter.WriteLine("------------- Error ----------------")
                        miStrigWriter.WriteLine("Fecha .: " & DateTime.Now.ToLongDateString() & " a las " & DateTime.Now.ToShortTimeString())
                        miStrigWriter.WriteLine("La operacion de copia de los datos del [DataGridView] al portapapeles ha fallado")
                        miStrigWriter.WriteLine("Mensaje del Sistema")
                        miStrigWriter.WriteLine(ex.Message)

                        miStrigWriter.Flush()

                        'Mostramos un mensaje a modo informativo
                        System.Windows.Forms.MessageBox.Show(miStrigWriter.ToString(), _
                                                                            "Problema con el portapapeles", _
                                                                            MessageBoxButtons.OK, _
                                                                            MessageBoxIcon.Information, _
                                                                            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

                        ' The full exception text is appended only after the message box, so the
                        ' log holds more detail than the user saw.
                        miStrigWriter.WriteLine("Mensaje completo del Sistema")
                        miStrigWriter.WriteLine(ex.ToString())

                        My.Application.Log.WriteException(ex, TraceEventType.[Error], miStrigWriter.ToString())

                    End Using

                Catch ex As Exception

                    ' Any other failure is logged and then rethrown with its original stack trace.
                    Using objStringWriter As New StringWriter()
                        objStringWriter.WriteLine("------------- Error ----------------")
                        objStringWriter.WriteLine("Fecha .: " & DateTime.Now.ToLongDateString() & " a las " & DateTime.Now.ToShortTimeString())
                        objStringWriter.WriteLine("La operacion de copia de los datos del [DataGridView] al portapapeles ha fallado")
                        objStringWriter.WriteLine("Mensaje del Sistema")
                        objStringWriter.WriteLine(ex.Message)

                        objStringWriter.Flush()

                        objStringWriter.WriteLine("Mensaje completo del Sistema")
                        objStringWriter.WriteLine(ex.ToString())
                        objStringWriter.Flush()

                        My.Application.Log.WriteException(ex, TraceEventType.Error, objStringWriter.ToString())

                    End Using

                    Throw

                End Try

            End If

        End Sub

        ''' <summary>
        ''' This replaces the user's current selection with every cell, and the selection stays that
        ''' way afterwards.
        ''' </summary>
        Public Shared Sub CopiarTodoToPortapapeles(ByRef objetoDataGridView As DataGridView, _
                                                        Optional ByVal copiarEncabezados As Boolean = True)
            Try
                objetoDataGridView.SelectAll()
                CopiarSeleccionToPortapapeles(objetoDataGridView, copiarEncabezados)

            Catch ex As Exception
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' relacionamos el control de tipo [datagridview] con una fuente de datos [dataSet]
        ''' </summary>
        ''' <param name="controlDataGridView">[DataGridView] que mostrara los datos</param>
        ''' <param name="objDataSet">[DataSet] con los datos que mostraremos</param>
        ''' <param name="mostrarEnModoLectura">[opcional] solo mostraremos los datos en el control sin poder hacer cambios, por defecto esta en [SI]</param>
        Public Shared Sub MostarEnDataGridView(ByRef controlDataGridView As DataGridView, _
                                               objDataSet As DataSet, _
                                               Optional ByVal mostrarEnModoLectura As Boolean = True)

            Try
                ' A Nothing data set leaves the grid exactly as it was, without raising an error.
                If (objDataSet IsNot Nothing) Then
                    With controlDataGridView
                        .AutoGenerateColumns = True

                        ' Columns generated for a previous source are removed so they do not sit
                        ' beside the new ones. The source is let go first, so binding the same
                        ' data set again generates them anew.
                        .DataSource = Nothing
                        .Columns.Clear()
                        .VirtualMode = False

                        'podran dar de alta nuevos registros
                        If (mostrarEnModoLectura = True) Then
                            ' Read-only mode blocks editing, adding and deleting together.
                            ' Otherwise all three are allowed.
                            .ReadOnly = True
                            .AllowUserToAddRows = False
                            .AllowUserToDeleteRows = False
                        Else
                            .ReadOnly = False
                            .AllowUserToAddRows = True
                            .AllowUserToDeleteRows = True
                        End If

                        'definimos la fuente de datos
                        .DataSource = objDataSet

                        'si hay mas de 1 tabla, solo visualizaremos la primera
                        If (objDataSet.Tables.Count > 0) Then
                            ' Only the first table is shown, and any other tables in the data set
                            ' are ignored.
                            .DataMember = objDataSet.Tables(0).TableName
                        End If

                        'agrandamos todas las columnas
                        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                        .ColumnHeadersVisible = True

                        .AllowUserToResizeColumns = True

                        'Para permitir mostrar los errores de nuestros clilentes en sus fuentes de datos
                        .ShowCellErrors = True

                        'Eanbled visual style
                        .EnableHeadersVisualStyles = True

                        'Colores alternos
                        .RowsDefaultCellStyle.BackColor = Color.White
                        .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                    End With

                End If

            Catch ex As Exception
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' relacionamos el control de tipo [datagridview] con una fuente de datos [DataTable]
        ''' </summary>
        ''' <param name="controlDataGridView">[DataGridView] que mostrara los datos</param>
        ''' <param name="objDataTable">[DataTable] con los datos que mostraremos</param>
        ''' <param name="mostrarEnModoLectura">[opcional] solo mostraremos los datos en el control sin poder hacer cambios, por defecto esta en [SI] </param>
        Public Shared Sub MostarEnDataGridView(ByRef controlDataGridView As DataGridView, _
                                               objDataTable As DataTable, _
                                               Optional ByVal mostrarEnModoLectura As Boolean = True)

            Try
                ' This works the same as the DataSet overload, except that no DataMember is
                ' needed. A Nothing table leaves the grid unchanged.
                If (objDataTable IsNot Nothing) Then

                    With controlDataGridView

                        .AutoGenerateColumns = True

                        .DataSource = Nothing
                        .Columns.Clear()
                        .VirtualMode = False

                        'podran dar de alta nuevos registros
                        If (mostrarEnModoLectura = True) Then
                            .ReadOnly = True
                            .AllowUserToAddRows = False
                            .AllowUserToDeleteRows = False
                        Else
                            .ReadOnly = False
                            .AllowUserToAddRows = True
                            .AllowUserToDeleteRows = True
                        End If

                        'definimos la fuente de datos
                        .DataSource = objDataTable

                        'agrandamos todas las columnas
                        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                        .ColumnHeadersVisible = True

                        .AllowUserToResizeColumns = True

                        'Para permitir mostrar los errores de nuestros clilentes en sus fuentes de datos
                        .ShowCellErrors = True

                        'Eanbled visual style
                        .EnableHeadersVisualStyles = True

                        'Colores alternos
                        .RowsDefaultCellStyle.BackColor = Color.White
                        .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue

                    End With

                End If

            Catch ex As Exception
                Throw
            End Try

        End Sub


    End Class


End Namespace
