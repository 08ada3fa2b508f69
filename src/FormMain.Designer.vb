<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMain
    Inherits FormMainBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.UcEscogeNombreFicheroCarpeta1 = New BorradoSeguro2024.UCEscogeNombreFicheroCarpeta()
        Me.UcEscogeSistemaBorrado1 = New BorradoSeguro2024.UCEscogeSistemaBorrado()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        Me.UcInfoHilos1 = New BorradoSeguro2024.UCInfoHilos()
        Me.TableLayoutPanelBotonesOkCancel = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonTerminar = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerraminetasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalculadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlocDeNotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NavegadorPorDefectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.BorrarElFormularioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerLogDelPorcesoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiemprevisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WikioediaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersistenciaDeDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDeletionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataRecoveryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoD522022MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AFSSI5020ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AFSSI_5020ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GutmannMethodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContenidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoporteTecnicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformarDeUnBugOMejoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AcercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanelBotonesOkCancel.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UcEscogeNombreFicheroCarpeta1
        '
        Me.UcEscogeNombreFicheroCarpeta1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcEscogeNombreFicheroCarpeta1.AvisarConSonidos = False
        Me.UcEscogeNombreFicheroCarpeta1.Location = New System.Drawing.Point(6, 37)
        Me.UcEscogeNombreFicheroCarpeta1.MaximumSize = New System.Drawing.Size(2200, 65)
        Me.UcEscogeNombreFicheroCarpeta1.MinimumSize = New System.Drawing.Size(330, 55)
        Me.UcEscogeNombreFicheroCarpeta1.Name = "UcEscogeNombreFicheroCarpeta1"
        Me.UcEscogeNombreFicheroCarpeta1.Size = New System.Drawing.Size(444, 60)
        Me.UcEscogeNombreFicheroCarpeta1.TabIndex = 1
        Me.UcEscogeNombreFicheroCarpeta1.ZText = ""
        '
        'UcEscogeSistemaBorrado1
        '
        Me.UcEscogeSistemaBorrado1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcEscogeSistemaBorrado1.BackColor = System.Drawing.Color.SeaShell
        Me.UcEscogeSistemaBorrado1.Location = New System.Drawing.Point(6, 103)
        Me.UcEscogeSistemaBorrado1.MaximumSize = New System.Drawing.Size(2200, 45)
        Me.UcEscogeSistemaBorrado1.MinimumSize = New System.Drawing.Size(200, 40)
        Me.UcEscogeSistemaBorrado1.Name = "UcEscogeSistemaBorrado1"
        Me.UcEscogeSistemaBorrado1.Size = New System.Drawing.Size(444, 40)
        Me.UcEscogeSistemaBorrado1.TabIndex = 0
        Me.UcEscogeSistemaBorrado1.ZText = "None"
        Me.UcEscogeSistemaBorrado1.ZValorFileStream = Nothing
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonBorrar.Location = New System.Drawing.Point(3, 3)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBorrar.TabIndex = 2
        Me.ButtonBorrar.Text = "Borrar"
        Me.ButtonBorrar.UseVisualStyleBackColor = True
        '
        'UcInfoHilos1
        '
        Me.UcInfoHilos1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcInfoHilos1.Location = New System.Drawing.Point(6, 149)
        Me.UcInfoHilos1.Name = "UcInfoHilos1"
        Me.UcInfoHilos1.Size = New System.Drawing.Size(444, 97)
        Me.UcInfoHilos1.TabIndex = 3
        '
        'TableLayoutPanelBotonesOkCancel
        '
        Me.TableLayoutPanelBotonesOkCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelBotonesOkCancel.ColumnCount = 2
        Me.TableLayoutPanelBotonesOkCancel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBotonesOkCancel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBotonesOkCancel.Controls.Add(Me.ButtonTerminar, 1, 0)
        Me.TableLayoutPanelBotonesOkCancel.Controls.Add(Me.ButtonBorrar, 0, 0)
        Me.TableLayoutPanelBotonesOkCancel.Location = New System.Drawing.Point(279, 258)
        Me.TableLayoutPanelBotonesOkCancel.Name = "TableLayoutPanelBotonesOkCancel"
        Me.TableLayoutPanelBotonesOkCancel.RowCount = 1
        Me.TableLayoutPanelBotonesOkCancel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBotonesOkCancel.Size = New System.Drawing.Size(171, 29)
        Me.TableLayoutPanelBotonesOkCancel.TabIndex = 4
        '
        'ButtonTerminar
        '
        Me.ButtonTerminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTerminar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonTerminar.Location = New System.Drawing.Point(93, 3)
        Me.ButtonTerminar.Name = "ButtonTerminar"
        Me.ButtonTerminar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonTerminar.TabIndex = 6
        Me.ButtonTerminar.Text = "Terminar"
        Me.ButtonTerminar.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.CadetBlue
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.HerraminetasToolStripMenuItem, Me.VentanaToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(456, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.ToolStripMenuItem2, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.DocumentHS
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NuevoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NuevoToolStripMenuItem.Text = "&Nuevo"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.exit0000
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'HerraminetasToolStripMenuItem
        '
        Me.HerraminetasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalculadoraToolStripMenuItem, Me.BlocDeNotasToolStripMenuItem, Me.NavegadorPorDefectoToolStripMenuItem, Me.ToolStripMenuItem6, Me.BorrarElFormularioToolStripMenuItem, Me.ToolStripMenuItem7, Me.VerLogDelPorcesoToolStripMenuItem})
        Me.HerraminetasToolStripMenuItem.Name = "HerraminetasToolStripMenuItem"
        Me.HerraminetasToolStripMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.HerraminetasToolStripMenuItem.Text = "&Herramientas"
        '
        'CalculadoraToolStripMenuItem
        '
        Me.CalculadoraToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.CalculatorHS
        Me.CalculadoraToolStripMenuItem.Name = "CalculadoraToolStripMenuItem"
        Me.CalculadoraToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.CalculadoraToolStripMenuItem.Text = "&Calculadora"
        '
        'BlocDeNotasToolStripMenuItem
        '
        Me.BlocDeNotasToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.Book_openHS
        Me.BlocDeNotasToolStripMenuItem.Name = "BlocDeNotasToolStripMenuItem"
        Me.BlocDeNotasToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.BlocDeNotasToolStripMenuItem.Text = "&Bloc de notas"
        '
        'NavegadorPorDefectoToolStripMenuItem
        '
        Me.NavegadorPorDefectoToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.Web
        Me.NavegadorPorDefectoToolStripMenuItem.Name = "NavegadorPorDefectoToolStripMenuItem"
        Me.NavegadorPorDefectoToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.NavegadorPorDefectoToolStripMenuItem.Text = "&Navegador por defecto"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(193, 6)
        '
        'BorrarElFormularioToolStripMenuItem
        '
        Me.BorrarElFormularioToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources._1447_eraser_48x48
        Me.BorrarElFormularioToolStripMenuItem.Name = "BorrarElFormularioToolStripMenuItem"
        Me.BorrarElFormularioToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.BorrarElFormularioToolStripMenuItem.Text = "&Borrar el formulario"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(193, 6)
        '
        'VerLogDelPorcesoToolStripMenuItem
        '
        Me.VerLogDelPorcesoToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.Book_Green_48x48
        Me.VerLogDelPorcesoToolStripMenuItem.Name = "VerLogDelPorcesoToolStripMenuItem"
        Me.VerLogDelPorcesoToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.VerLogDelPorcesoToolStripMenuItem.Text = "&Ver Log del porceso"
        '
        'VentanaToolStripMenuItem
        '
        Me.VentanaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SiemprevisibleToolStripMenuItem})
        Me.VentanaToolStripMenuItem.Name = "VentanaToolStripMenuItem"
        Me.VentanaToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.VentanaToolStripMenuItem.Text = "&Ventana"
        '
        'SiemprevisibleToolStripMenuItem
        '
        Me.SiemprevisibleToolStripMenuItem.Name = "SiemprevisibleToolStripMenuItem"
        Me.SiemprevisibleToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.SiemprevisibleToolStripMenuItem.Text = "Siempre &visible"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WikioediaToolStripMenuItem, Me.ToolStripMenuItem3, Me.ContenidoToolStripMenuItem, Me.SoporteTecnicoToolStripMenuItem, Me.ToolStripMenuItem4, Me.InformarDeUnBugOMejoraToolStripMenuItem, Me.ToolStripMenuItem5, Me.AcercaDeToolStripMenuItem})
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.AyudaToolStripMenuItem.Text = "A&yuda"
        '
        'WikioediaToolStripMenuItem
        '
        Me.WikioediaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersistenciaDeDatosToolStripMenuItem, Me.FileDeletionToolStripMenuItem, Me.DataRecoveryToolStripMenuItem, Me.DoD522022MToolStripMenuItem, Me.AFSSI5020ToolStripMenuItem, Me.AFSSI_5020ToolStripMenuItem1, Me.GutmannMethodToolStripMenuItem})
        Me.WikioediaToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.wikipedia
        Me.WikioediaToolStripMenuItem.Name = "WikioediaToolStripMenuItem"
        Me.WikioediaToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.WikioediaToolStripMenuItem.Text = "&Wikipedia"
        '
        'PersistenciaDeDatosToolStripMenuItem
        '
        Me.PersistenciaDeDatosToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.wikipedia
        Me.PersistenciaDeDatosToolStripMenuItem.Name = "PersistenciaDeDatosToolStripMenuItem"
        Me.PersistenciaDeDatosToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.PersistenciaDeDatosToolStripMenuItem.Text = "Persistencia de datos"
        '
        'FileDeletionToolStripMenuItem
        '
        Me.FileDeletionToolStripMenuItem.Image = CType(resources.GetObject("FileDeletionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FileDeletionToolStripMenuItem.Name = "FileDeletionToolStripMenuItem"
        Me.FileDeletionToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.FileDeletionToolStripMenuItem.Text = "File Deletion"
        '
        'DataRecoveryToolStripMenuItem
        '
        Me.DataRecoveryToolStripMenuItem.Image = CType(resources.GetObject("DataRecoveryToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataRecoveryToolStripMenuItem.Name = "DataRecoveryToolStripMenuItem"
        Me.DataRecoveryToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.DataRecoveryToolStripMenuItem.Text = "Data Recovery"
        '
        'DoD522022MToolStripMenuItem
        '
        Me.DoD522022MToolStripMenuItem.Image = CType(resources.GetObject("DoD522022MToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DoD522022MToolStripMenuItem.Name = "DoD522022MToolStripMenuItem"
        Me.DoD522022MToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.DoD522022MToolStripMenuItem.Text = "DoD522022M"
        '
        'AFSSI5020ToolStripMenuItem
        '
        Me.AFSSI5020ToolStripMenuItem.Image = CType(resources.GetObject("AFSSI5020ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AFSSI5020ToolStripMenuItem.Name = "AFSSI5020ToolStripMenuItem"
        Me.AFSSI5020ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.AFSSI5020ToolStripMenuItem.Text = "AFSSI5020"
        '
        'AFSSI_5020ToolStripMenuItem1
        '
        Me.AFSSI_5020ToolStripMenuItem1.Image = CType(resources.GetObject("AFSSI_5020ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AFSSI_5020ToolStripMenuItem1.Name = "AFSSI_5020ToolStripMenuItem1"
        Me.AFSSI_5020ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.AFSSI_5020ToolStripMenuItem1.Text = "AFSSI-5020"
        '
        'GutmannMethodToolStripMenuItem
        '
        Me.GutmannMethodToolStripMenuItem.Image = CType(resources.GetObject("GutmannMethodToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GutmannMethodToolStripMenuItem.Name = "GutmannMethodToolStripMenuItem"
        Me.GutmannMethodToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.GutmannMethodToolStripMenuItem.Text = "Gutmann Method"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(224, 6)
        '
        'ContenidoToolStripMenuItem
        '
        Me.ContenidoToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.AyudaContenido
        Me.ContenidoToolStripMenuItem.Name = "ContenidoToolStripMenuItem"
        Me.ContenidoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ContenidoToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ContenidoToolStripMenuItem.Text = "&Contenido"
        '
        'SoporteTecnicoToolStripMenuItem
        '
        Me.SoporteTecnicoToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.AyudaSoporteTecnico
        Me.SoporteTecnicoToolStripMenuItem.Name = "SoporteTecnicoToolStripMenuItem"
        Me.SoporteTecnicoToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SoporteTecnicoToolStripMenuItem.Text = "Soporte &tecnico"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(224, 6)
        '
        'InformarDeUnBugOMejoraToolStripMenuItem
        '
        Me.InformarDeUnBugOMejoraToolStripMenuItem.Image = Global.BorradoSeguro2024.My.Resources.Resources.AyudaInformarDeUnError
        Me.InformarDeUnBugOMejoraToolStripMenuItem.Name = "InformarDeUnBugOMejoraToolStripMenuItem"
        Me.InformarDeUnBugOMejoraToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.InformarDeUnBugOMejoraToolStripMenuItem.Text = "Informar de un &bug o mejora"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(224, 6)
        '
        'AcercaDeToolStripMenuItem
        '
        Me.AcercaDeToolStripMenuItem.Name = "AcercaDeToolStripMenuItem"
        Me.AcercaDeToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AcercaDeToolStripMenuItem.Text = "&Acerca De ..."
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 312)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TableLayoutPanelBotonesOkCancel)
        Me.Controls.Add(Me.UcInfoHilos1)
        Me.Controls.Add(Me.UcEscogeSistemaBorrado1)
        Me.Controls.Add(Me.UcEscogeNombreFicheroCarpeta1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(2500, 350)
        Me.MinimumSize = New System.Drawing.Size(360, 350)
        Me.Name = "FormMain"
        Me.Text = "FormMain"
        Me.Controls.SetChildIndex(Me.UcEscogeNombreFicheroCarpeta1, 0)
        Me.Controls.SetChildIndex(Me.UcEscogeSistemaBorrado1, 0)
        Me.Controls.SetChildIndex(Me.UcInfoHilos1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanelBotonesOkCancel, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.TableLayoutPanelBotonesOkCancel.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UcEscogeSistemaBorrado1 As UCEscogeSistemaBorrado
    Friend WithEvents UcEscogeNombreFicheroCarpeta1 As UCEscogeNombreFicheroCarpeta
    Friend WithEvents ButtonBorrar As System.Windows.Forms.Button
    Friend WithEvents UcInfoHilos1 As UCInfoHilos
    Friend WithEvents TableLayoutPanelBotonesOkCancel As System.Windows.Forms.TableLayoutPanel
    Protected WithEvents ButtonTerminar As System.Windows.Forms.Button
    Protected WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Protected WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents HerraminetasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalculadoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlocDeNotasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NavegadorPorDefectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BorrarElFormularioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents VentanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SiemprevisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WikioediaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContenidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoporteTecnicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InformarDeUnBugOMejoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AcercaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerLogDelPorcesoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersistenciaDeDatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileDeletionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataRecoveryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoD522022MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AFSSI5020ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AFSSI_5020ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GutmannMethodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


End Class
