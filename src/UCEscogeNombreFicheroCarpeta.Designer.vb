<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UCEscogeNombreFicheroCarpeta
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(UCEscogeNombreFicheroCarpeta))
        GroupBoxNombreFichero = New GroupBox()
        ButtonClear = New Button()
        Label1 = New Label()
        TextBoxNombreFichero = New TextBox()
        ButtonExaminar = New Button()
        ErrorProvider1 = New ErrorProvider(components)
        ToolTip1 = New ToolTip(components)
        GroupBoxNombreFichero.SuspendLayout()
        CType(ErrorProvider1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBoxNombreFichero
        ' 
        GroupBoxNombreFichero.BackColor = Color.LemonChiffon
        GroupBoxNombreFichero.Controls.Add(ButtonClear)
        GroupBoxNombreFichero.Controls.Add(Label1)
        GroupBoxNombreFichero.Controls.Add(TextBoxNombreFichero)
        GroupBoxNombreFichero.Controls.Add(ButtonExaminar)
        GroupBoxNombreFichero.Dock = DockStyle.Fill
        GroupBoxNombreFichero.Location = New Point(0, 0)
        GroupBoxNombreFichero.Name = "GroupBoxNombreFichero"
        GroupBoxNombreFichero.Size = New Size(330, 60)
        GroupBoxNombreFichero.TabIndex = 15
        GroupBoxNombreFichero.TabStop = False
        GroupBoxNombreFichero.Text = "Nombre de directorio o de fichero"
        ' 
        ' ButtonClear
        ' 
        ButtonClear.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ButtonClear.BackColor = SystemColors.ButtonFace
        ButtonClear.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ButtonClear.Image = CType(resources.GetObject("ButtonClear.Image"), Image)
        ButtonClear.Location = New Point(245, 31)
        ButtonClear.Name = "ButtonClear"
        ButtonClear.Size = New Size(36, 23)
        ButtonClear.TabIndex = 21
        ToolTip1.SetToolTip(ButtonClear, "Borrar el nombre del fichero del cuadro de texto")
        ButtonClear.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(10, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(258, 13)
        Label1.TabIndex = 20
        Label1.Text = "Escribe el nombre, arrástralo, o usa el botón examinar"
        ' 
        ' TextBoxNombreFichero
        ' 
        TextBoxNombreFichero.AllowDrop = True
        TextBoxNombreFichero.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TextBoxNombreFichero.Location = New Point(12, 32)
        TextBoxNombreFichero.Name = "TextBoxNombreFichero"
        TextBoxNombreFichero.Size = New Size(218, 20)
        TextBoxNombreFichero.TabIndex = 8
        ToolTip1.SetToolTip(TextBoxNombreFichero, "Escribe un nombre de directorio o de fichero, copialo, arrástralo, o usa el botón examinar")
        ' 
        ' ButtonExaminar
        ' 
        ButtonExaminar.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ButtonExaminar.BackColor = SystemColors.ButtonFace
        ButtonExaminar.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ButtonExaminar.Image = CType(resources.GetObject("ButtonExaminar.Image"), Image)
        ButtonExaminar.Location = New Point(284, 31)
        ButtonExaminar.Name = "ButtonExaminar"
        ButtonExaminar.Size = New Size(36, 23)
        ButtonExaminar.TabIndex = 12
        ButtonExaminar.TextAlign = ContentAlignment.TopCenter
        ToolTip1.SetToolTip(ButtonExaminar, "Examinar el disco")
        ButtonExaminar.UseVisualStyleBackColor = False
        ' 
        ' ErrorProvider1
        ' 
        ErrorProvider1.ContainerControl = Me
        ' 
        ' ToolTip1
        ' 
        ToolTip1.IsBalloon = True
        ' 
        ' UCEscogeNombreFicheroCarpeta
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(GroupBoxNombreFichero)
        MaximumSize = New Size(2200, 65)
        MinimumSize = New Size(330, 55)
        Name = "UCEscogeNombreFicheroCarpeta"
        Size = New Size(330, 60)
        GroupBoxNombreFichero.ResumeLayout(False)
        GroupBoxNombreFichero.PerformLayout()
        CType(ErrorProvider1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBoxNombreFichero As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNombreFichero As System.Windows.Forms.TextBox
    Friend WithEvents ButtonExaminar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents ButtonClear As Button

End Class
