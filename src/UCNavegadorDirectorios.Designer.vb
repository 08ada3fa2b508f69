<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UCNavegadorDirectorios
	Inherits System.Windows.Forms.UserControl

	'UserControl reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	' NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
	'Se puede modificar usando el Diseñador de Windows Forms.  
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCNavegadorDirectorios))
		Me.TreeViewCarpetas = New System.Windows.Forms.TreeView
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.TextBoxResultados = New System.Windows.Forms.TextBox
		Me.ListBoxFicheros = New System.Windows.Forms.ListBox
		Me.LabelTitulo = New System.Windows.Forms.Label
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'TreeViewCarpetas
		'
		Me.TreeViewCarpetas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TreeViewCarpetas.HideSelection = False
		Me.TreeViewCarpetas.ImageIndex = 5
		Me.TreeViewCarpetas.ImageList = Me.ImageList1
		Me.TreeViewCarpetas.Location = New System.Drawing.Point(3, 3)
		Me.TreeViewCarpetas.Name = "TreeViewCarpetas"
		Me.TreeViewCarpetas.SelectedImageIndex = 6
		Me.TreeViewCarpetas.Size = New System.Drawing.Size(372, 364)
		Me.TreeViewCarpetas.StateImageList = Me.ImageList1
		Me.TreeViewCarpetas.TabIndex = 7
		'
		'ImageList1
		'
		Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(8 * 16, 16))
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "UnknownDrive.ico")
		Me.ImageList1.Images.SetKeyName(1, "525_DiskDrive.ico")
		Me.ImageList1.Images.SetKeyName(2, "CD_Drive.ico")
		Me.ImageList1.Images.SetKeyName(3, "Hard_Drive.ico")
		Me.ImageList1.Images.SetKeyName(4, "Generic_Device.ico")
		Me.ImageList1.Images.SetKeyName(5, "folder.ico")
		Me.ImageList1.Images.SetKeyName(6, "folder_open.ico")
		Me.ImageList1.Images.SetKeyName(7, "Generic_Document.ico")
		'
		'TextBoxResultados
		'
		Me.TextBoxResultados.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.TextBoxResultados.Location = New System.Drawing.Point(0, 396)
		Me.TextBoxResultados.Name = "TextBoxResultados"
		Me.TextBoxResultados.Size = New System.Drawing.Size(583, 20)
		Me.TextBoxResultados.TabIndex = 6
		Me.TextBoxResultados.Text = "C:\"
		'
		'ListBoxFicheros
		'
		Me.ListBoxFicheros.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ListBoxFicheros.FormattingEnabled = True
		Me.ListBoxFicheros.HorizontalScrollbar = True
		Me.ListBoxFicheros.Location = New System.Drawing.Point(381, 3)
		Me.ListBoxFicheros.Name = "ListBoxFicheros"
		Me.ListBoxFicheros.Size = New System.Drawing.Size(199, 355)
		Me.ListBoxFicheros.TabIndex = 5
		'
		'LabelTitulo
		'
		Me.LabelTitulo.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.LabelTitulo.Dock = System.Windows.Forms.DockStyle.Top
		Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelTitulo.Location = New System.Drawing.Point(0, 0)
		Me.LabelTitulo.Name = "LabelTitulo"
		Me.LabelTitulo.Size = New System.Drawing.Size(583, 26)
		Me.LabelTitulo.TabIndex = 8
		Me.LabelTitulo.Text = "Buscar una carpeta o fichero en el equipo"
		Me.LabelTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.ListBoxFicheros, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.TreeViewCarpetas, 0, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 26)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 1
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(583, 370)
		Me.TableLayoutPanel1.TabIndex = 9
		'
		'UCNavegadorDirectorios
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Controls.Add(Me.LabelTitulo)
		Me.Controls.Add(Me.TextBoxResultados)
		Me.Name = "UCNavegadorDirectorios"
		Me.Size = New System.Drawing.Size(583, 416)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TreeViewCarpetas As System.Windows.Forms.TreeView
	Friend WithEvents TextBoxResultados As System.Windows.Forms.TextBox
	Friend WithEvents ListBoxFicheros As System.Windows.Forms.ListBox
	Friend WithEvents LabelTitulo As System.Windows.Forms.Label
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
