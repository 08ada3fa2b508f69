<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UCInfoHilos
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
        TableLayoutPanel1 = New TableLayoutPanel()
        LabelColumnaPendientesTitulo = New Label()
        LabelColumnaTitulosSubprocesos = New Label()
        LabelColumnaInicialesSubprocesos = New Label()
        LabelColumnaPendientesSubprocesos = New Label()
        UcProgressBarMultihilosSubprocesos = New UCProgressBarMultihilos()
        LabelColumnaInicialesTitulo = New Label()
        LabelTiempoEstimado = New Label()
        UcProgressBarMultihilosHilosActivos = New UCProgressBarMultihilos()
        LabelColumnaPendientesHilosActivos = New Label()
        LabelColumnaInicialesHilosActivos = New Label()
        LabelColumnaTitulosHilosActivos = New Label()
        ToolTip1 = New ToolTip(components)
        LabelErrores = New Label()
        Timer1 = New Timer(components)
        TableLayoutPanel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' TableLayoutPanel1
        ' 
        TableLayoutPanel1.BackColor = Color.Ivory
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Inset
        TableLayoutPanel1.ColumnCount = 4
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 75F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 51F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 66F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        TableLayoutPanel1.Controls.Add(LabelColumnaPendientesTitulo, 2, 0)
        TableLayoutPanel1.Controls.Add(LabelColumnaTitulosSubprocesos, 0, 1)
        TableLayoutPanel1.Controls.Add(LabelColumnaInicialesSubprocesos, 1, 1)
        TableLayoutPanel1.Controls.Add(LabelColumnaPendientesSubprocesos, 2, 1)
        TableLayoutPanel1.Controls.Add(UcProgressBarMultihilosSubprocesos, 3, 1)
        TableLayoutPanel1.Controls.Add(LabelColumnaInicialesTitulo, 1, 0)
        TableLayoutPanel1.Controls.Add(LabelTiempoEstimado, 3, 0)
        TableLayoutPanel1.Controls.Add(UcProgressBarMultihilosHilosActivos, 3, 2)
        TableLayoutPanel1.Controls.Add(LabelColumnaPendientesHilosActivos, 2, 2)
        TableLayoutPanel1.Controls.Add(LabelColumnaInicialesHilosActivos, 1, 2)
        TableLayoutPanel1.Controls.Add(LabelColumnaTitulosHilosActivos, 0, 2)
        TableLayoutPanel1.Dock = DockStyle.Fill
        TableLayoutPanel1.Location = New Point(0, 0)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 3
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 33.3333321F))
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 33.3333321F))
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 33.3333321F))
        TableLayoutPanel1.Size = New Size(339, 66)
        TableLayoutPanel1.TabIndex = 0
        ' 
        ' LabelColumnaPendientesTitulo
        ' 
        LabelColumnaPendientesTitulo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaPendientesTitulo.Location = New Point(135, 2)
        LabelColumnaPendientesTitulo.Name = "LabelColumnaPendientesTitulo"
        LabelColumnaPendientesTitulo.Size = New Size(60, 19)
        LabelColumnaPendientesTitulo.TabIndex = 3
        LabelColumnaPendientesTitulo.Text = "Pendientes"
        LabelColumnaPendientesTitulo.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaPendientesTitulo, "Valores Pendientes")
        ' 
        ' LabelColumnaTitulosSubprocesos
        ' 
        LabelColumnaTitulosSubprocesos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaTitulosSubprocesos.Location = New Point(5, 23)
        LabelColumnaTitulosSubprocesos.Name = "LabelColumnaTitulosSubprocesos"
        LabelColumnaTitulosSubprocesos.Size = New Size(69, 19)
        LabelColumnaTitulosSubprocesos.TabIndex = 1
        LabelColumnaTitulosSubprocesos.Text = "Subprocesos"
        LabelColumnaTitulosSubprocesos.TextAlign = ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(LabelColumnaTitulosSubprocesos, "Número total de de subprocesos que emplea programa para hacer el trabajo. Tienen que terminar para que el programa finalice")
        ' 
        ' LabelColumnaInicialesSubprocesos
        ' 
        LabelColumnaInicialesSubprocesos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaInicialesSubprocesos.Location = New Point(82, 23)
        LabelColumnaInicialesSubprocesos.Name = "LabelColumnaInicialesSubprocesos"
        LabelColumnaInicialesSubprocesos.Size = New Size(45, 19)
        LabelColumnaInicialesSubprocesos.TabIndex = 6
        LabelColumnaInicialesSubprocesos.Text = "0"
        LabelColumnaInicialesSubprocesos.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaInicialesSubprocesos, "Número total de de subprocesos que emplea programa para hacer el trabajo. Tienen que terminar para que el programa finalice")
        ' 
        ' LabelColumnaPendientesSubprocesos
        ' 
        LabelColumnaPendientesSubprocesos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaPendientesSubprocesos.Location = New Point(135, 23)
        LabelColumnaPendientesSubprocesos.Name = "LabelColumnaPendientesSubprocesos"
        LabelColumnaPendientesSubprocesos.Size = New Size(60, 19)
        LabelColumnaPendientesSubprocesos.TabIndex = 7
        LabelColumnaPendientesSubprocesos.Text = "0"
        LabelColumnaPendientesSubprocesos.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaPendientesSubprocesos, "Subprocesos activos. Tienen que terminar para que el programa finalice")
        ' 
        ' UcProgressBarMultihilosSubprocesos
        ' 
        UcProgressBarMultihilosSubprocesos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        UcProgressBarMultihilosSubprocesos.Location = New Point(203, 26)
        UcProgressBarMultihilosSubprocesos.Name = "UcProgressBarMultihilosSubprocesos"
        UcProgressBarMultihilosSubprocesos.Size = New Size(131, 13)
        UcProgressBarMultihilosSubprocesos.TabIndex = 9
        ToolTip1.SetToolTip(UcProgressBarMultihilosSubprocesos, "Porcentaje del trabajo realizado")
        ' 
        ' LabelColumnaInicialesTitulo
        ' 
        LabelColumnaInicialesTitulo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaInicialesTitulo.Location = New Point(82, 2)
        LabelColumnaInicialesTitulo.Name = "LabelColumnaInicialesTitulo"
        LabelColumnaInicialesTitulo.Size = New Size(45, 19)
        LabelColumnaInicialesTitulo.TabIndex = 2
        LabelColumnaInicialesTitulo.Text = "Iniciales"
        LabelColumnaInicialesTitulo.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaInicialesTitulo, "Valores inciales")
        ' 
        ' LabelTiempoEstimado
        ' 
        LabelTiempoEstimado.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        LabelTiempoEstimado.AutoSize = True
        LabelTiempoEstimado.Location = New Point(203, 5)
        LabelTiempoEstimado.Name = "LabelTiempoEstimado"
        LabelTiempoEstimado.Size = New Size(131, 13)
        LabelTiempoEstimado.TabIndex = 29
        LabelTiempoEstimado.Text = "Quedan:"
        LabelTiempoEstimado.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelTiempoEstimado, "Tiempo estimado para la finalizacion del trabajo")
        ' 
        ' UcProgressBarMultihilosHilosActivos
        ' 
        UcProgressBarMultihilosHilosActivos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        UcProgressBarMultihilosHilosActivos.Location = New Point(203, 47)
        UcProgressBarMultihilosHilosActivos.Name = "UcProgressBarMultihilosHilosActivos"
        UcProgressBarMultihilosHilosActivos.Size = New Size(131, 14)
        UcProgressBarMultihilosHilosActivos.TabIndex = 8
        ToolTip1.SetToolTip(UcProgressBarMultihilosHilosActivos, "Porcentaje del trabajo realizado")
        ' 
        ' LabelColumnaPendientesHilosActivos
        ' 
        LabelColumnaPendientesHilosActivos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaPendientesHilosActivos.Location = New Point(135, 44)
        LabelColumnaPendientesHilosActivos.Name = "LabelColumnaPendientesHilosActivos"
        LabelColumnaPendientesHilosActivos.Size = New Size(60, 20)
        LabelColumnaPendientesHilosActivos.TabIndex = 5
        LabelColumnaPendientesHilosActivos.Text = "0"
        LabelColumnaPendientesHilosActivos.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaPendientesHilosActivos, "Hilos de este programa activos. Tienen que terminar para que el programa finalice")
        ' 
        ' LabelColumnaInicialesHilosActivos
        ' 
        LabelColumnaInicialesHilosActivos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaInicialesHilosActivos.Location = New Point(82, 44)
        LabelColumnaInicialesHilosActivos.Name = "LabelColumnaInicialesHilosActivos"
        LabelColumnaInicialesHilosActivos.Size = New Size(45, 20)
        LabelColumnaInicialesHilosActivos.TabIndex = 4
        LabelColumnaInicialesHilosActivos.Text = "0"
        LabelColumnaInicialesHilosActivos.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(LabelColumnaInicialesHilosActivos, "Número de Hilos que emplea el programa para manejar subprocesos")
        ' 
        ' LabelColumnaTitulosHilosActivos
        ' 
        LabelColumnaTitulosHilosActivos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LabelColumnaTitulosHilosActivos.Location = New Point(5, 44)
        LabelColumnaTitulosHilosActivos.Name = "LabelColumnaTitulosHilosActivos"
        LabelColumnaTitulosHilosActivos.Size = New Size(69, 20)
        LabelColumnaTitulosHilosActivos.TabIndex = 1
        LabelColumnaTitulosHilosActivos.Text = "Hilos activos"
        LabelColumnaTitulosHilosActivos.TextAlign = ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(LabelColumnaTitulosHilosActivos, "Número de Hilos que emplea el programa para para manejar subprocesos")
        ' 
        ' LabelErrores
        ' 
        LabelErrores.BackColor = Color.Orange
        LabelErrores.Dock = DockStyle.Bottom
        LabelErrores.Location = New Point(0, 66)
        LabelErrores.Name = "LabelErrores"
        LabelErrores.Size = New Size(339, 44)
        LabelErrores.TabIndex = 20
        LabelErrores.Text = "Ha habido errores. Comprueba el LOG para ver una descripción del problema" & vbCrLf
        LabelErrores.TextAlign = ContentAlignment.MiddleLeft
        LabelErrores.Visible = False
        ' 
        ' Timer1
        ' 
        Timer1.Interval = 500
        ' 
        ' UCInfoHilos
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(TableLayoutPanel1)
        Controls.Add(LabelErrores)
        Name = "UCInfoHilos"
        Size = New Size(339, 110)
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LabelColumnaTitulosSubprocesos As Label
    Friend WithEvents LabelColumnaInicialesTitulo As Label
    Friend WithEvents LabelColumnaPendientesTitulo As Label
    Friend WithEvents LabelColumnaPendientesSubprocesos As Label
    Friend WithEvents LabelColumnaPendientesHilosActivos As Label
    Friend WithEvents UcProgressBarMultihilosSubprocesos As UCProgressBarMultihilos
    Friend WithEvents UcProgressBarMultihilosHilosActivos As UCProgressBarMultihilos
    Friend WithEvents LabelColumnaInicialesSubprocesos As Label
    Friend WithEvents LabelColumnaInicialesHilosActivos As Label
    Friend WithEvents LabelColumnaTitulosHilosActivos As Label
    Friend WithEvents LabelTiempoEstimado As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LabelErrores As Label
    Friend WithEvents Timer1 As Timer
End Class
