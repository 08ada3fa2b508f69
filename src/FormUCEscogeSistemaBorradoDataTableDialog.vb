''' <summary>
''' Dialog that lists the erase methods, shows the selected one's description and returns the choice
''' through ZSistemaBorradoString or ZSistemaBorrado.
''' </summary>
Public Class FormUCEscogeSistemaBorradoDataTableDialog
    ''' <summary>
    ''' Each dialog instance builds its own table, and Load adds it to the DataSet.
    ''' </summary>
    Private objTable As DataTable = SistemasDeBorradoInfo.InformacionProcesosBorradoToDataTable()

    ' Binding
    Private objDataSet As DataSet

    ''' <summary>
    ''' Before Load the grid has no rows, so a value set through ZSistemaBorradoString or
    ''' ZSistemaBorrado only sticks here. Load then selects it in the grid.
    ''' </summary>
    Private _sistemaBorradoString As String = SistemasDeBorrado.None.ToString()

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        AccionBotonAceptar()
    End Sub

    Private Sub AccionBotonAceptar()
        ' The row selected with the keyboard is read too, not only one clicked with the mouse.
        ValorDataGridViewToSistemaBorradoString()
        DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click, CancelarToolStripMenuItem.Click
        DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Es imprescineble, para que se pueda salir el formulario:
            ' - Poner la propieadad CancelButton del formulario con el botón de cancelar del formulario.

            ' CREANDO EL DATASET.
            objDataSet = New DataSet("NombreDataSet") With {
                .Locale = Globalization.CultureInfo.CurrentCulture
            }
            ' Añadiendo las tablas o microtablas al dataset que comormarán el binding.
            objDataSet.Tables.Add(objTable)

            ' Formatead de la tabla
            ' Muestre los datos ordendos por prioridad o rapidez:
            'y además selecionar el primero. 
            BorradoSeguro2024.Util.Data.Common.UtilDataGridView.MostarEnDataGridView(DataGridView1, objDataSet, True)

            ' This path only resolves if the bound table is named InfoProcesosBorado. Otherwise
            ' Add throws, and the catch shows the message while the dialog still opens.
            TextBoxDescripcion.DataBindings.Add("Text", objDataSet, "InfoProcesosBorado.descripcion")
            'Definiendo las columnas con las que trabaja el componente
            ' Qué columnas ponemos ocultas
            DataGridView1.Columns.Item("orden_id").Visible = False
            DataGridView1.Columns.Item("descripcion").Visible = False
            ' Hidden columns can still be read by name, as the lookups below do with
            ' sistema_borrado and descripcion.
            DataGridView1.Columns.Item("sistema_borrado").Visible = False
            ' Poner alineación a la derecha
            DataGridView1.Columns.Item("escrituras").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns.Item("lecturas").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Seleccionar filas completas
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Selecciona el que llega por defecto definido por el usuariio.
            ValorSistemaBorradoStringToDataGridView(_sistemaBorradoString)

        Catch ex As Exception
            ' The box is owned by this form, so it shows in front of the dialog.
            MessageBox.Show(Me, ex.Message, "Problemilla", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '
    ' INICIO DE PROPIEDAD: SistemaBorradoString
    ''' <summary>
    ''' Obtiene y define el valor del sistema de borrado obtenido 
    ''' de la opción elegida por el usuario.
    ''' </summary>
    ''' <returns>
    ''' Devuelve el valor de la opción de borrado elegido en forma
    ''' de string.
    ''' </returns>
    Public Property ZSistemaBorradoString As String
        Get
            Return _sistemaBorradoString
        End Get
        Set(value As String)
            ' Storing the value first keeps it for Load when the grid is still empty.
            _sistemaBorradoString = value

            ' Selecciona en el DataGridView el valor para que lo inicialice
            ValorSistemaBorradoStringToDataGridView(value)
        End Set
    End Property

    ''' <summary>
    ''' Pone en _sistemaBorradoString, el valor del sistema de borrado 
    ''' obtenido de la opción elegida por el usuario.
    ''' </summary>
    Private Sub ValorDataGridViewToSistemaBorradoString()
        Dim tmpSistemaBorradoString As String = SistemasDeBorrado.None.ToString()

        ' buscar el que está selecionado
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            If DataGridView1.Rows(i).Selected = True Then
                tmpSistemaBorradoString = DataGridView1.Item("sistema_borrado", i).Value.ToString()
                Exit For
            End If
        Next

        ' With no selected row this stays None.
        _sistemaBorradoString = tmpSistemaBorradoString
    End Sub

    ''' <summary>
    ''' Selecciona el valor de la opción inidicada en "value" como 
    ''' sistema de borrado
    ''' </summary>
    ''' <param name="value"></param>
    Private Sub ValorSistemaBorradoStringToDataGridView(value As String)
        Dim tmpSistemaBorradoString As SistemasDeBorrado = SistemasDeBorrado.None

        ' Iluminar el sistema de borrado elegido por defecto
        ' Iluminar el sistema de  borrado elegido
        If Not System.Enum.TryParse(value, tmpSistemaBorradoString) Then
            tmpSistemaBorradoString = SistemasDeBorrado.None
        End If

        RecorrerTablaParaIluminarOpcion(tmpSistemaBorradoString)
    End Sub

    '
    ' FIN DE PROPIEDAD: SistemaBorradoString


    '
    ' INICIO DE PROPIEDAD: SistemaBorrado
    ''' <summary>
    ''' Obtiene y define el valor del sistema de borrado elegido usando el
    ''' enumbrador de sistemas de borrado.
    ''' </summary>
    ''' <returns></returns>
    Public Property ZSistemaBorrado As SistemasDeBorrado
        Get
            ' This reads the current grid selection, not _sistemaBorradoString. With no row
            ' selected it returns None.
            Return RecuperarSistemaBorradoElegido()
        End Get
        Set(value As SistemasDeBorrado)
            ' Stored as in ZSistemaBorradoString, so Load selects it when the grid is still empty.
            _sistemaBorradoString = value.ToString()
            ' Iluminar el sistema de borrado elegido por defecto
            ' Iluminar el sistema de  borrado elegido
            RecorrerTablaParaIluminarOpcion(value)
        End Set
    End Property

    ''' <summary>
    ''' Buscar el sistema de borrado elegido por el usuario.
    ''' </summary>
    ''' <returns>
    ''' Devuelve el valor de la opción elegida por el usuario
    ''' como sistema de borrado.
    ''' </returns>
    Private Function RecuperarSistemaBorradoElegido() As SistemasDeBorrado
        Dim tmpSistemaBorradoString As String = SistemasDeBorrado.None.ToString()
        Dim tmpSistemaBorradoEnum As SistemasDeBorrado = SistemasDeBorrado.None

        ' Buscar el que está selecionado
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            If DataGridView1.Rows(i).Selected = True Then
                tmpSistemaBorradoString = DataGridView1.Item("sistema_borrado", i).Value.ToString()
                Exit For
            End If
        Next

        ' Recuperar el sistema de borrado usado
        tmpSistemaBorradoEnum = SistemasDeBorrado.None
        ' TryParse also accepts numeric text, such as "3", even if no member has that value. Text
        ' it cannot parse gives None.
        If System.Enum.TryParse(tmpSistemaBorradoString, tmpSistemaBorradoEnum) Then
            Return tmpSistemaBorradoEnum
        Else
            Return SistemasDeBorrado.None
        End If
    End Function

    Private Sub RecorrerTablaParaIluminarOpcion(ByVal sistemaDeBorradoUsado As SistemasDeBorrado)
        ' Quitar el que está iluminado por defecto
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            ' Clear every row first, because binding may already have selected one. The lookups
            ' below take the first selected row, so a leftover selection above the match would be
            ' returned instead.
            DataGridView1.Rows(i).Selected = False
        Next

        ' Recorrer todo la tabla para buscar su posición con el valor del sistema de borrado.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            ' Rows are matched by enum name. If no row matches, no row stays selected and the
            ' description keeps its previous text.
            If DataGridView1.Item("sistema_borrado", i).Value.ToString() = sistemaDeBorradoUsado.ToString() Then
                DataGridView1.Rows(i).Selected = True
                TextBoxDescripcion.Text = DataGridView1.Item("descripcion", i).Value.ToString()
                Exit For
            End If
        Next
    End Sub

    '
    ' FIN DE PROPIEDAD: SistemaBorrado


    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        ' Mouse clicks update _sistemaBorradoString and the description at once; a row reached
        ' with the keyboard is read when the dialog is accepted.
        AccionLocalizaYCargaElSistemaSeleccionado()
    End Sub

    Private Sub AccionLocalizaYCargaElSistemaSeleccionado()
        ' Buscar el que está selecionado
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            If DataGridView1.Rows(i).Selected = True Then
                ' Recuperar el texto y mostrar la descripción.
                _sistemaBorradoString = DataGridView1.Item("sistema_borrado", i).Value.ToString()
                TextBoxDescripcion.Text = DataGridView1.Item("descripcion", i).Value.ToString()
                Exit For
            End If
        Next
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        AccionLocalizaYCargaElSistemaSeleccionado()

        ' Storing the clicked row before closing makes ZSistemaBorradoString return the
        ' double-clicked method.
        AccionBotonAceptar()
    End Sub
End Class
