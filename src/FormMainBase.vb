Imports System.Configuration
Imports BorradoSeguro2024.Util.Interfaces
Imports BorradoSeguro2024.Util.Formularios
Imports System.Windows.Forms
Imports BorradoSeguro2024.Util.Variado
Imports BorradoSeguro2024.Util.Ayuda

Public Class FormMainBase


    Private Sub FormMainBase_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Herramienta borrado seguro"
        ToolStripStatusLabel1.Text = TextosFormularios.TextoParaBarraEstado()

        ' Settings are read during Load, before the form is first shown.
        CargaDatosDeSettings()
    End Sub

    Private Sub FormMainBase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Close from the Terminar menu also raises FormClosing, so the window bounds and TopMost
        ' are saved on every close.
        GuardaDatosEnSettings()
    End Sub

    ''' <summary>
    ''' Efectua la carga de los datos del form que se han guardado en settings
    ''' (Tamaño y posicion de la ventana)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CargaDatosDeSettings()
        Try
            'Cargar valores del formulario si existen en settings
            If Convert.ToInt32(My.Settings.FormMain_Left) > 0 Then
                Me.Left = My.Settings.FormMain_Left
                Me.Top = My.Settings.FormMain_Top
                Me.Width = My.Settings.FormMain_Width
                Me.Height = My.Settings.FormMain_Height
            End If
            Me.TopMost = My.Settings.FormMain_TopMost
        Catch exConfig As ConfigurationException
            My.Application.Log.WriteException(exConfig, TraceEventType.Warning,
                                              "Ocurrió durante el proceso de Lectura de datos de 'Settings' ")
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning,
                                              "Ocurrió durante el proceso de Lectura de datos de 'Settings' ")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Se guardan sólo los valores con los que se lanzo este formulario
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GuardaDatosEnSettings()
        Try
            'Hay que preguntar si esta minimizado, en caso de estarlo hay coger la poscion,ancho y alto del 
            'ultimo estado normal para saber donde hay que restaurar la ventana y alos tamaños cuando se restaure al pasar a estado normal
            If Me.WindowState <> FormWindowState.Normal Then
                My.Settings.FormMain_Left = Me.RestoreBounds.Left
                My.Settings.FormMain_Top = Me.RestoreBounds.Top
                My.Settings.FormMain_Width = Me.RestoreBounds.Width
                My.Settings.FormMain_Height = Me.RestoreBounds.Height
            Else
                My.Settings.FormMain_Left = Me.Left
                My.Settings.FormMain_Top = Me.Top
                My.Settings.FormMain_Width = Me.Width
                My.Settings.FormMain_Height = Me.Height
            End If
            ' TopMost is saved whatever the window state.
            My.Settings.FormMain_TopMost = Me.TopMost
            'Guardar en settings
            My.Settings.Save()
        Catch exConfig As ConfigurationException
            My.Application.Log.WriteException(exConfig, TraceEventType.Warning,
                                              "Ocurrió durante el proceso de guardado de datos en 'Settings' ")
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning,
                                              "Ocurrió durante el proceso de guardado de datos en 'Settings' ")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cerrar este formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonTerminar_Click(sender As Object, e As EventArgs)
        AccionDeMenuArchivoTerminar()
    End Sub

#Region "Funciones implementadas funcionalidades del menu"
    ''' <summary>
    ''' Se ejecuta cuando se pulsa en el menu la opcion Terminar
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub AccionDeMenuArchivoTerminar()
        Close()
    End Sub

    ''' <summary>
    '''  Se ejecuta cuando se pulsa en el menu la opcion Nuevo
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub AccionDeMenuArchivoNuevo()
        ' A derived form must override this; the base version always throws.
        Throw New NotImplementedException(" No se ha implementado esta funcion en la clase derivada")
    End Sub

    ''' <summary>
    ''' Se ejecuta cuando se pulsa en el menu la opcion Reset
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub AccionDeMenuHerramientasClearForm()
        ' A derived form must override this; the base version always throws.
        Throw New NotImplementedException(" No se ha implementado esta funcion en la clase derivada")
    End Sub

    ''' <summary>
    '''  Se ejecuta cuando se pulsa en el menu la opcion Lanzar Calculadora de Windows
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuHerramientasLanzarCalculadora()
        LanzarLink.LanzarCalculadora()
    End Sub

    ''' <summary>
    '''  Se ejecuta cuando se pulsa en el menu la opcion Lanzar BlocDe Notas de Windows
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuHerramientasLanzarBlocDeNotas()
        LanzarLink.LanzarNotepad()
    End Sub

    ''' <summary>
    '''  Se ejecuta cuando se pulsa en el menu la opcion Lanzar Navegador por Defecto, abre el navegador web por defecto
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuHerramientasLanzarNavegadorPorDefecto()
        LanzarLink.LanzarNavegadorPorDefecto()
    End Sub

    ''' <summary>
    '''  Se ejecuta cuando se pulsa en el menu la opcion Soporte Tecnico
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuAyudaSoporteTecnico()
        InformarDeUnBug.AccionDeMenuAyudaSoporteTecnico()
    End Sub

    ''' <summary>
    ''' Se ejecuta cuando se pulsa en el menu la opcion Ayuda de contenidos
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuAyudaContenidos()
        InformarDeUnBug.AccionDeMenuAyudaContenidos()
    End Sub

    ''' <summary>
    ''' Se ejecuta cuando se pulsa en el menu la opcion Acerca de..
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuAyudaAcercaDe()
        ' A form shown with ShowDialog is not disposed when it closes, so Using disposes it once
        ' the dialog returns.
        Using fmAcerca As New AboutBox1
            fmAcerca.ShowDialog()
            fmAcerca.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Se ejecuta cuando se pulsa en el menu la opcion Informar de un BUG o Mejora
    ''' </summary>
    ''' <remarks></remarks>
    Protected Shared Sub AccionDeMenuAyudaInformarDeUnBUGOMejora()
        InformarDeUnBug.AccionDeMenuAyudaInformarDeUnBUGOMejora()
    End Sub

#End Region

End Class
