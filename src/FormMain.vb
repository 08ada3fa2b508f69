' Runs a secure deletion from one window. The Borrar button checks the two picker controls, and
' AccionBorradoSeguro asks for confirmation, locks the interface and passes the chosen file or
' folder and erasure system to a DirectorGeneralBorrado held in a WithEvents field. That
' director's DoWork, ProgressChanged and RunWorkerCompleted events feed thread and pending-task
' counts to UcInfoHilos1, and on completion the window is unlocked and the director's own log is
' appended. The form implements ILogSencillo by forwarding every call to a private LogSencillo,
' which is the log the whole run writes to. Most menu items either call the window's menu action
' methods or hand a fixed page to a link helper.
Imports BorradoSeguro2024.Util

Public Class FormMain
    Inherits FormMainBase
    Implements Log.ILogSencillo

#Region "Variables de la clase"
    ''' <summary>
    ''' A new instance replaces this on each confirmed run, and the field stays Nothing until the
    ''' first one. For that reason AccionActualizaInformacion checks it before use. The completion
    ''' handler reads the log from this field, not from the event's sender.
    ''' </summary>
    Private WithEvents _objDirectorGeneralBorrado As DirectorGeneralBorrado
#End Region

#Region "Inicializar y finalizar"
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This turns off the cross-thread check for every control. It does not make a call from
        ' another thread safe: the handlers of the director's events post their work to this
        ' window's thread.
        Control.CheckForIllegalCrossThreadCalls = False
        ' Restores the always-on-top menu check and the erasure system that FormClosing last
        ' stored.
        Me.SiemprevisibleToolStripMenuItem.Checked = My.Settings.FormMain_TopMost
        Me.UcEscogeSistemaBorrado1.ZText = My.Settings.FormMain_SistemaBorrado
    End Sub
#End Region

#Region "Salir del formulario"
    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the erasure system is written here. The always-on-top check is read at Load but is
        ' not stored by this handler.
        My.Settings.FormMain_SistemaBorrado = Me.UcEscogeSistemaBorrado1.ZText
    End Sub
#End Region

#Region "Controles del Formulario: Botones"

    Private Sub ButtonBorrar_Click(sender As Object, e As EventArgs) Handles ButtonBorrar.Click
        ' The file or folder is checked before the erasure system. So when both are empty, only
        ' the file picker shows an error and nothing runs.
        If (Me.UcEscogeNombreFicheroCarpeta1.ZIsEmpry()) Then
            Me.UcEscogeNombreFicheroCarpeta1.ZSetError("Falta un nombre de archivo o carpeta")
        ElseIf (Me.UcEscogeSistemaBorrado1.ZIsEmpry()) Then
            Me.UcEscogeSistemaBorrado1.ZSetError("Falta un sistema de borrado")
        Else
            Me.LogClear()
            ' The button is off only while AccionBorradoSeguro runs on this thread. It comes back
            ' on as soon as that call returns, whatever the outcome, because that method catches
            ' every exception itself.
            Me.ButtonBorrar.Enabled = False
            Me.AccionBorradoSeguro()
            Me.ButtonBorrar.Enabled = True
        End If
    End Sub


    Private Sub ButtonTerminar_Click(sender As Object, e As EventArgs) Handles ButtonTerminar.Click
        AccionDeMenuArchivoTerminar()
    End Sub

#End Region

#Region "Accion: Borrado Seguro"


    ''' <summary>
    ''' Builds the deletion request, logs a header and stops if the confirmation dialog returns
    ''' anything but OK. Otherwise it logs the confirmation text, locks the interface, creates a
    ''' fresh director, seeds UcInfoHilos1 with the director's initial counts and starts it. Any
    ''' exception is logged by its message, shows the error label and unlocks the interface, so a
    ''' failure while building the request or starting the director leaves the window usable.
    ''' </summary>
    Private Sub AccionBorradoSeguro()
        Try
            Me.LogClear()
            Me.UcInfoHilos1.ZClear()
            Me.UcInfoHilos1.ZMostrarLabelErrores(False)
            'Creando el Objeto 
            Dim DatosBorrar As New DatosFicheroCarpetaABorrar(Me.UcEscogeNombreFicheroCarpeta1.ZValorFileStream, Me.UcEscogeSistemaBorrado1.ZSistemaBorrado)

            Me.LogWriteLine("---------------------------------------------")
            Me.LogWriteLine("Proceso de borrado iniciado", Util.Log.TipoLogE.Informacion)
            ' Any result other than OK ends here. At that point the interface was never locked and
            ' no director was created.
            If ConfirmacionBorradoTextos.ConfirmarBorradoConFormDialog(DatosBorrar) <> DialogResult.OK Then
                Me.LogWriteLine("Proceso de borrado detenido por el usuario", Util.Log.TipoLogE.Informacion)
            Else
                Me.LogWriteLine(ConfirmacionBorradoTextos.GenerarInformacionConfirmacionBorrado(DatosBorrar))
                Me.LogWriteLine("---------------------------------------------")
                Me.LogWriteLine(" Iniciar el porceso de borrado")
                Me.LogWriteLine("---------------------------------------------")
                ' Bloqueamos la interface
                Me.LogWriteLine("Bloquear interface", Util.Log.TipoLogE.Informacion)
                BloquearInterface(True)
                ' Inicializamos loscontroles que nos informan del progreso
                Me.LogWriteLine("Inicializacion controles", Util.Log.TipoLogE.Informacion)
                Me.UcInfoHilos1.ZClear()
                'Instanciar la clase Directora
                Me.LogWriteLine("Instanciar la clase Directora del proceso", Util.Log.TipoLogE.Informacion)
                ' The counts given to ZInicializar below come from this new instance, so it must
                ' exist before that call.
                _objDirectorGeneralBorrado = New DirectorGeneralBorrado(DatosBorrar)
                ' Inicializar datos
                Me.LogWriteLine("Establecer datos inciales", Util.Log.TipoLogE.Informacion)
                Me.UcInfoHilos1.ZInicializar(_objDirectorGeneralBorrado.HilosIniciales, _objDirectorGeneralBorrado.SubprocesosIniciales)
                Me.LogWriteLine("Puesta en marcha del proceso", Util.Log.TipoLogE.Informacion)
                Me.LogWriteLine(New String("-"c, 50))
                _objDirectorGeneralBorrado.RunWorkerSincrono()
                ' Shows the counts at the moment RunWorkerSincrono returns. Later changes arrive
                ' through the event handlers below.
                Me.AccionActualizaInformacion()
            End If
        Catch ex As Exception
            Me.LogWriteLine(ex.Message)
            Me.UcInfoHilos1.ZMostrarLabelErrores(True)
            Me.BloquearInterface(False)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the normal window state, unlocks the controls and clears the path picker and the
    ''' progress display, so the next run starts with nothing selected.
    ''' </summary>
    Private Sub AccionFinDelProcesoBorrado()
        Me.WindowState = FormWindowState.Normal
        Me.BloquearInterface(False)
        Me.UcEscogeNombreFicheroCarpeta1.ZClear()
        Me.UcInfoHilos1.ZClear()
        'Forzar el valor de ontop on off
        Me.TopMost = True
        ' Setting True just before the menu's value makes the window rise to the top even when the
        ' check is off. For example, with the check off it is briefly topmost, comes in front of
        ' other windows and then loses the flag.
        Me.TopMost = Me.SiemprevisibleToolStripMenuItem.Checked
        Me.Refresh()
    End Sub

    Private Sub AccionActualizaInformacion()
        ' Updates are skipped while the window is minimized and while no director exists. Nothing
        ' is queued, so after a restore the display catches up only on the next event.
        If (Me.WindowState <> FormWindowState.Minimized) Then
            If _objDirectorGeneralBorrado IsNot Nothing Then
                Me.UcInfoHilos1.ZActualizarInformacion(_objDirectorGeneralBorrado.HilosVivos, _objDirectorGeneralBorrado.SubprocesosPendientes)
                Me.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True disables the pickers, the button panel, the Archivo menu and the clear-form item and
    ''' shows the wait cursor. False reverses each of these.
    ''' </summary>
    Private Sub BloquearInterface(interfaceBloqueada As Boolean)
        Me.UcEscogeNombreFicheroCarpeta1.Enabled = Not interfaceBloqueada
        Me.UcEscogeSistemaBorrado1.Enabled = Not interfaceBloqueada
        Me.TableLayoutPanelBotonesOkCancel.Enabled = Not interfaceBloqueada
        Me.ArchivoToolStripMenuItem.Enabled = Not interfaceBloqueada
        Me.BorrarElFormularioToolStripMenuItem.Enabled = Not interfaceBloqueada
        If interfaceBloqueada Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region "Evento asincronos: Actualizar informacion"

    Private Sub _objDirectorGeneralBorrado_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _objDirectorGeneralBorrado.DoWork
        ' The director raises its events on the workers' threads. This handler and the two below
        ' post the window's work to the window's own thread, and the worker does not wait for it.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Object, System.ComponentModel.DoWorkEventArgs)(AddressOf _objDirectorGeneralBorrado_DoWork), sender, e)
            Exit Sub
        End If
        ' Inicializar datos
        Me.UcInfoHilos1.ZInicializar(_objDirectorGeneralBorrado.HilosIniciales, _objDirectorGeneralBorrado.SubprocesosIniciales)
        Me.AccionActualizaInformacion()
    End Sub

    Private Sub _objDirectorGeneralBorrado_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles _objDirectorGeneralBorrado.ProgressChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Object, System.ComponentModel.ProgressChangedEventArgs)(AddressOf _objDirectorGeneralBorrado_ProgressChanged), sender, e)
            Exit Sub
        End If
        Me.AccionActualizaInformacion()
    End Sub

    Private Sub _objDirectorGeneralBorrado_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _objDirectorGeneralBorrado.RunWorkerCompleted
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Object, System.ComponentModel.RunWorkerCompletedEventArgs)(AddressOf _objDirectorGeneralBorrado_RunWorkerCompleted), sender, e)
            Exit Sub
        End If
        Me.AccionFinDelProcesoBorrado()
        ' A cancelled run goes through the same clean-up as a finished one and only adds the error
        ' label.
        If (e.Cancelled) Then
            Me.UcInfoHilos1.ZMostrarLabelErrores(True)
        End If
        ' Appends the director's whole log text to this form's log with LogWrite rather than
        ' LogWriteLine.
        Me.LogWrite(_objDirectorGeneralBorrado.LogToString)
    End Sub

#End Region

#Region "Funcionalidad Log"

    ''' <summary>
    ''' Backs the ILogSencillo members below. Each one forwards to this object and returns its
    ''' result unchanged, so the text the log menu item shows is this object's text.
    ''' </summary>
    Private WithEvents _logProceso As New Log.LogSencillo

    Public Event LogChanged As EventHandler(Of EventArgs) Implements Log.ILogSencillo.LogChanged

    ''' <summary>
    ''' Re-raises with the original sender. Listeners on the form's LogChanged therefore receive the
    ''' inner LogSencillo as sender, not the form.
    ''' </summary>
    Private Sub LogProcesoLogChanged(sender As Object, e As EventArgs) Handles _logProceso.LogChanged
        RaiseEvent LogChanged(sender, e)
    End Sub

    Public Sub LogClear() Implements Log.ILogSencillo.LogClear
        _logProceso.LogClear()
    End Sub

    Public ReadOnly Property LogToString As String Implements Log.ILogSencillo.LogToString
        Get
            Return _logProceso.LogToString
        End Get
    End Property

    Public Function LogWrite(texto As String) As String Implements Log.ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto)
    End Function

    Public Function LogWrite(texto As String, prefijoLog As Log.TipoLogE) As String Implements Log.ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto, prefijoLog)
    End Function

    Public Function LogWriteLine(texto As String) As String Implements Log.ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto)
    End Function

    Public Function LogWriteLine(texto As String, prefijoLog As Log.TipoLogE) As String Implements Log.ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto, prefijoLog)
    End Function

#End Region

#Region "Menu principal"

    ' Accion del menu
    Protected Overrides Sub AccionDeMenuArchivoTerminar()
        Me.Close()
    End Sub
    ' Accion del menu
    Protected Overrides Sub AccionDeMenuArchivoNuevo()
        ' Routes to the clear-form action, which does nothing here. As a result, both the Nuevo
        ' item and the clear-form item leave the form unchanged.
        AccionDeMenuHerramientasClearForm()
    End Sub
    ' Accion del menu
    Protected Overrides Sub AccionDeMenuHerramientasClearForm()
        ' No hay que hacer nada
    End Sub

    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        AccionDeMenuArchivoNuevo()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        AccionDeMenuArchivoTerminar()
    End Sub

    Private Sub CalculadoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalculadoraToolStripMenuItem.Click
        AccionDeMenuHerramientasLanzarCalculadora()
    End Sub

    Private Sub BlocDeNotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BlocDeNotasToolStripMenuItem.Click
        AccionDeMenuHerramientasLanzarBlocDeNotas()
    End Sub

    Private Sub NavegadorPorDefectoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NavegadorPorDefectoToolStripMenuItem.Click
        AccionDeMenuHerramientasLanzarNavegadorPorDefecto()
    End Sub

    Private Sub BorrarElFormularioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BorrarElFormularioToolStripMenuItem.Click
        AccionDeMenuHerramientasClearForm()
    End Sub

    Private Sub VerLogDelPorcesoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerLogDelPorcesoToolStripMenuItem.Click
        ' Passes the full log, including the director's log added at completion, to the helper.
        Util.Variado.LanzarLink.MostarTextoToNotePad(Me.LogToString)
    End Sub

    Private Sub SiemprevisibleToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles SiemprevisibleToolStripMenuItem.Click
        Me.SiemprevisibleToolStripMenuItem.Checked = Not Me.SiemprevisibleToolStripMenuItem.Checked
        ' Flips the check in code and applies the new value to the window at once.
        ' AccionFinDelProcesoBorrado reapplies the same value after each run.
        Me.TopMost = Me.SiemprevisibleToolStripMenuItem.Checked
    End Sub

    Private Sub WikioediaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WikioediaToolStripMenuItem.Click
        ' No hay que hacer nada
    End Sub

    Private Sub ContenidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContenidoToolStripMenuItem.Click
        ' The help contents are opened through a relative path, using the same helper as the
        ' reference pages below.
        Util.Variado.LanzarLink.DobleClick("AyudaDelPrograma\Contenidos.html")
    End Sub

    Private Sub SoporteTecnicoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SoporteTecnicoToolStripMenuItem.Click
        AccionDeMenuAyudaSoporteTecnico()
    End Sub

    Private Sub InformarDeUnBugOMejoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformarDeUnBugOMejoraToolStripMenuItem.Click
        AccionDeMenuAyudaInformarDeUnBUGOMejora()
    End Sub

    Private Sub AcercaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcercaDeToolStripMenuItem.Click
        AccionDeMenuAyudaAcercaDe()
    End Sub

    Private Sub PersistenciaDeDatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersistenciaDeDatosToolStripMenuItem.Click
        ' Each of these items hands one fixed reference page to the link helper and does nothing
        ' else.
        Util.Variado.LanzarLink.DobleClick("http://es.wikipedia.org/wiki/Persistencia_de_datos")
    End Sub

    Private Sub FileDeletionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileDeletionToolStripMenuItem.Click
        Util.Variado.LanzarLink.DobleClick("http://en.wikipedia.org/wiki/File_deletion")
    End Sub

    Private Sub DataRecoveryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataRecoveryToolStripMenuItem.Click
        Util.Variado.LanzarLink.DobleClick("http://en.wikipedia.org/wiki/Data_recovery")
    End Sub

    Private Sub DoD522022MToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoD522022MToolStripMenuItem.Click
        Util.Variado.LanzarLink.DobleClick("http://en.wikipedia.org/wiki/National_Industrial_Security_Program")
    End Sub

    Private Sub AFSSI5020ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AFSSI5020ToolStripMenuItem.Click
        Util.Variado.LanzarLink.DobleClick("http://en.wikipedia.org/wiki/AFSSI-5020")
    End Sub

    Private Sub AFSSI5020ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AFSSI_5020ToolStripMenuItem1.Click
        Util.Variado.LanzarLink.DobleClick("http://jya.com/afssi5020.htm")
    End Sub

    Private Sub GutmannMethodToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GutmannMethodToolStripMenuItem.Click
        Util.Variado.LanzarLink.DobleClick("http://en.wikipedia.org/wiki/Gutmann_method")
    End Sub

#End Region


End Class
