<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCEscogeSistemaBorrado
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCEscogeSistemaBorrado))
        Me.GroupBoxMarco = New System.Windows.Forms.GroupBox()
        Me.ButtonValorPorDefecto = New System.Windows.Forms.Button()
        Me.ButtonExaminar = New System.Windows.Forms.Button()
        Me.TextBoxSistema = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxMarco.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxMarco
        '
        Me.GroupBoxMarco.Controls.Add(Me.ButtonValorPorDefecto)
        Me.GroupBoxMarco.Controls.Add(Me.ButtonExaminar)
        Me.GroupBoxMarco.Controls.Add(Me.TextBoxSistema)
        Me.GroupBoxMarco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMarco.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxMarco.Name = "GroupBoxMarco"
        Me.GroupBoxMarco.Size = New System.Drawing.Size(333, 40)
        Me.GroupBoxMarco.TabIndex = 14
        Me.GroupBoxMarco.TabStop = False
        Me.GroupBoxMarco.Text = "Sistema de Borrado"
        '
        'ButtonValorPorDefecto
        '
        Me.ButtonValorPorDefecto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonValorPorDefecto.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonValorPorDefecto.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonValorPorDefecto.Image = CType(resources.GetObject("ButtonValorPorDefecto.Image"), System.Drawing.Image)
        Me.ButtonValorPorDefecto.Location = New System.Drawing.Point(245, 13)
        Me.ButtonValorPorDefecto.Name = "ButtonValorPorDefecto"
        Me.ButtonValorPorDefecto.Size = New System.Drawing.Size(36, 23)
        Me.ButtonValorPorDefecto.TabIndex = 14
        Me.ButtonValorPorDefecto.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.ButtonValorPorDefecto, "Establecer el valor por defecto")
        Me.ButtonValorPorDefecto.UseVisualStyleBackColor = False
        '
        'ButtonExaminar
        '
        Me.ButtonExaminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExaminar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExaminar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExaminar.Image = CType(resources.GetObject("ButtonExaminar.Image"), System.Drawing.Image)
        Me.ButtonExaminar.Location = New System.Drawing.Point(287, 13)
        Me.ButtonExaminar.Name = "ButtonExaminar"
        Me.ButtonExaminar.Size = New System.Drawing.Size(36, 23)
        Me.ButtonExaminar.TabIndex = 13
        Me.ButtonExaminar.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.ButtonExaminar, "Examinar otros métodos")
        Me.ButtonExaminar.UseVisualStyleBackColor = False
        '
        'TextBoxSistema
        '
        Me.TextBoxSistema.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSistema.Location = New System.Drawing.Point(12, 14)
        Me.TextBoxSistema.Name = "TextBoxSistema"
        Me.TextBoxSistema.ReadOnly = True
        Me.TextBoxSistema.Size = New System.Drawing.Size(221, 20)
        Me.TextBoxSistema.TabIndex = 10
        Me.TextBoxSistema.Text = "None"
        Me.ToolTip1.SetToolTip(Me.TextBoxSistema, "El método de borrado que se va a usar")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'UCEscogeSistemaBorrado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SeaShell
        Me.Controls.Add(Me.GroupBoxMarco)
        Me.MaximumSize = New System.Drawing.Size(2200, 45)
        Me.MinimumSize = New System.Drawing.Size(200, 40)
        Me.Name = "UCEscogeSistemaBorrado"
        Me.Size = New System.Drawing.Size(333, 40)
        Me.GroupBoxMarco.ResumeLayout(False)
        Me.GroupBoxMarco.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxMarco As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSistema As System.Windows.Forms.TextBox
    Friend WithEvents ButtonExaminar As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents ButtonValorPorDefecto As Button
End Class
