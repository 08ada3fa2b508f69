<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormComfirmacionBorradoDialog
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormComfirmacionBorradoDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelMensaje = New System.Windows.Forms.Label()
        Me.TextBoxBorrar = New System.Windows.Forms.TextBox()
        Me.GroupBoxAvisos = New System.Windows.Forms.GroupBox()
        Me.TextBoxAvisos = New System.Windows.Forms.TextBox()
        Me.GroupBoxMensaje = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBoxAvisos.SuspendLayout()
        Me.GroupBoxMensaje.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(322, 325)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'LabelMensaje
        '
        Me.LabelMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensaje.ForeColor = System.Drawing.Color.Yellow
        Me.LabelMensaje.Location = New System.Drawing.Point(3, 16)
        Me.LabelMensaje.Name = "LabelMensaje"
        Me.LabelMensaje.Size = New System.Drawing.Size(456, 97)
        Me.LabelMensaje.TabIndex = 1
        Me.LabelMensaje.Text = resources.GetString("LabelMensaje.Text")
        Me.LabelMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBorrar
        '
        Me.TextBoxBorrar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TextBoxBorrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBorrar.Location = New System.Drawing.Point(169, 325)
        Me.TextBoxBorrar.Name = "TextBoxBorrar"
        Me.TextBoxBorrar.Size = New System.Drawing.Size(100, 29)
        Me.TextBoxBorrar.TabIndex = 2
        Me.TextBoxBorrar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TextBoxBorrar, "Escribe aquí la palabra BORRAR en cualquier combinación de mayúsculas y minúsculas" &
        "")
        '
        'GroupBoxAvisos
        '
        Me.GroupBoxAvisos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAvisos.Controls.Add(Me.TextBoxAvisos)
        Me.GroupBoxAvisos.Location = New System.Drawing.Point(11, 3)
        Me.GroupBoxAvisos.Name = "GroupBoxAvisos"
        Me.GroupBoxAvisos.Size = New System.Drawing.Size(462, 194)
        Me.GroupBoxAvisos.TabIndex = 15
        Me.GroupBoxAvisos.TabStop = False
        Me.GroupBoxAvisos.Text = "Información del proceso"
        '
        'TextBoxAvisos
        '
        Me.TextBoxAvisos.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxAvisos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxAvisos.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAvisos.Location = New System.Drawing.Point(3, 16)
        Me.TextBoxAvisos.Multiline = True
        Me.TextBoxAvisos.Name = "TextBoxAvisos"
        Me.TextBoxAvisos.ReadOnly = True
        Me.TextBoxAvisos.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxAvisos.Size = New System.Drawing.Size(456, 175)
        Me.TextBoxAvisos.TabIndex = 2
        Me.TextBoxAvisos.Text = "Fichero : tal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tamaño 1234Kb" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sistemna de borrado elegito NATO TAl y Tal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nivel " &
    "7 proteccion Media" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tiempo estimado de duracion del porceso 00:12:00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBoxMensaje
        '
        Me.GroupBoxMensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxMensaje.Controls.Add(Me.LabelMensaje)
        Me.GroupBoxMensaje.Location = New System.Drawing.Point(14, 203)
        Me.GroupBoxMensaje.Name = "GroupBoxMensaje"
        Me.GroupBoxMensaje.Size = New System.Drawing.Size(462, 116)
        Me.GroupBoxMensaje.TabIndex = 16
        Me.GroupBoxMensaje.TabStop = False
        '
        'FormComfirmacionBorradoDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkRed
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(484, 366)
        Me.Controls.Add(Me.GroupBoxMensaje)
        Me.Controls.Add(Me.GroupBoxAvisos)
        Me.Controls.Add(Me.TextBoxBorrar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormComfirmacionBorradoDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confirmación del borrado de Carpetas"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBoxAvisos.ResumeLayout(False)
        Me.GroupBoxAvisos.PerformLayout()
        Me.GroupBoxMensaje.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents LabelMensaje As Label
    Friend WithEvents TextBoxBorrar As TextBox
    Friend WithEvents GroupBoxAvisos As GroupBox
    Friend WithEvents TextBoxAvisos As TextBox
    Friend WithEvents GroupBoxMensaje As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
