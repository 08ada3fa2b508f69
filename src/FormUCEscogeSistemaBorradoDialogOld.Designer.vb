<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormUCEscogeSistemaBorradoDialogOld
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUCEscogeSistemaBorradoDialogOld))
        Me.ListBoxSistemas = New System.Windows.Forms.ListBox()
        Me.LabelDescripcion = New System.Windows.Forms.Label()
        Me.GroupBoxDescripcion = New System.Windows.Forms.GroupBox()
        Me.GroupBoxProveedoresBaseDatos = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelNivelDeSeguridad = New System.Windows.Forms.Label()
        Me.LabelDuracionProceso = New System.Windows.Forms.Label()
        Me.GroupBoxDescripcion.SuspendLayout()
        Me.GroupBoxProveedoresBaseDatos.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBoxSistemas
        '
        Me.ListBoxSistemas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxSistemas.FormattingEnabled = True
        Me.ListBoxSistemas.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxSistemas.Name = "ListBoxSistemas"
        Me.ListBoxSistemas.Size = New System.Drawing.Size(206, 235)
        Me.ListBoxSistemas.TabIndex = 1
        '
        'LabelDescripcion
        '
        Me.LabelDescripcion.BackColor = System.Drawing.Color.Beige
        Me.LabelDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelDescripcion.Location = New System.Drawing.Point(3, 16)
        Me.LabelDescripcion.Name = "LabelDescripcion"
        Me.LabelDescripcion.Size = New System.Drawing.Size(207, 235)
        Me.LabelDescripcion.TabIndex = 2
        Me.LabelDescripcion.Text = "Selecciona un sistema en la ventana izquierda"
        '
        'GroupBoxDescripcion
        '
        Me.GroupBoxDescripcion.Controls.Add(Me.LabelDescripcion)
        Me.GroupBoxDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxDescripcion.Location = New System.Drawing.Point(221, 3)
        Me.GroupBoxDescripcion.Name = "GroupBoxDescripcion"
        Me.GroupBoxDescripcion.Size = New System.Drawing.Size(213, 254)
        Me.GroupBoxDescripcion.TabIndex = 3
        Me.GroupBoxDescripcion.TabStop = False
        Me.GroupBoxDescripcion.Text = "Descripcion"
        '
        'GroupBoxProveedoresBaseDatos
        '
        Me.GroupBoxProveedoresBaseDatos.Controls.Add(Me.ListBoxSistemas)
        Me.GroupBoxProveedoresBaseDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxProveedoresBaseDatos.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxProveedoresBaseDatos.Name = "GroupBoxProveedoresBaseDatos"
        Me.GroupBoxProveedoresBaseDatos.Size = New System.Drawing.Size(212, 254)
        Me.GroupBoxProveedoresBaseDatos.TabIndex = 4
        Me.GroupBoxProveedoresBaseDatos.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBoxProveedoresBaseDatos, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBoxDescripcion, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(11, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(437, 260)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(305, 281)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel2.TabIndex = 6
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Aceptar"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancelar"
        '
        'LabelNivelDeSeguridad
        '
        Me.LabelNivelDeSeguridad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelNivelDeSeguridad.AutoSize = True
        Me.LabelNivelDeSeguridad.Location = New System.Drawing.Point(11, 275)
        Me.LabelNivelDeSeguridad.Name = "LabelNivelDeSeguridad"
        Me.LabelNivelDeSeguridad.Size = New System.Drawing.Size(133, 13)
        Me.LabelNivelDeSeguridad.TabIndex = 7
        Me.LabelNivelDeSeguridad.Text = "Nivel de seguridad - Medio"
        '
        'LabelDuracionProceso
        '
        Me.LabelDuracionProceso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDuracionProceso.AutoSize = True
        Me.LabelDuracionProceso.Location = New System.Drawing.Point(11, 292)
        Me.LabelDuracionProceso.Name = "LabelDuracionProceso"
        Me.LabelDuracionProceso.Size = New System.Drawing.Size(204, 13)
        Me.LabelDuracionProceso.TabIndex = 8
        Me.LabelDuracionProceso.Text = "Duración estimada del proceso - 00:00:00"
        '
        'FormUCEscogeSistemaBorradoDialogOld
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 322)
        Me.Controls.Add(Me.LabelDuracionProceso)
        Me.Controls.Add(Me.LabelNivelDeSeguridad)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(600, 400)
        Me.Name = "FormUCEscogeSistemaBorradoDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sistemas de Borrado"
        Me.GroupBoxDescripcion.ResumeLayout(False)
        Me.GroupBoxProveedoresBaseDatos.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBoxSistemas As ListBox
    Friend WithEvents LabelDescripcion As Label
    Friend WithEvents GroupBoxDescripcion As GroupBox
    Friend WithEvents GroupBoxProveedoresBaseDatos As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents LabelNivelDeSeguridad As Label
    Friend WithEvents LabelDuracionProceso As Label
End Class
