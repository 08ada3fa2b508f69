' A dialog for choosing a deletion system from a list box filled with the SistemasDeBorrado
' values. Each change of selection parses the list text into _SistemaDeBorradoUsado, which
' ZSistemaBorrado returns. It also refreshes the help text and security level labels, and the
' estimated duration label when a file has been set. Set ZFicheroABorrar before CargarValores, or
' call the overload that takes the file, so the first refresh can show a duration. OK and Cancel
' set DialogResult and close the form.
Imports System.ComponentModel.Design
Imports System.Security.AccessControl
Imports System.Windows.Forms

Friend Class FormUCEscogeSistemaBorradoDialogOld

    Private _SistemaDeBorradoUsado As SistemasDeBorrado = SistemasDeBorrado.None
    Private _ficheroABorrar As IO.FileInfo = Nothing

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
#Region "LIstBox"
    Private Sub ListBoxSistemas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxSistemas.SelectedIndexChanged
        Try
            EscribeAyuda(ListBoxSistemas.Text)
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Metodos Comunes"
    Private Sub EscribeAyuda(textoSeleccionado As String)
        ' TryParse writes straight into _SistemaDeBorradoUsado. On failure the field is reset to
        ' None, and the level and duration labels keep whatever text they had before.
        If BorradoSeguro2024.Util.Enumeraciones.UtilEnum.TryParse(Of SistemasDeBorrado)(textoSeleccionado, _SistemaDeBorradoUsado) = False Then
            LabelDescripcion.Text = "PROBLEMAS - No se ha escogido ningun sistema de borrado"
            _SistemaDeBorradoUsado = SistemasDeBorrado.None
            Exit Sub
        End If
        LabelDescripcion.Text = SistemasDeBorradoInfo.TextoAyuda(_SistemaDeBorradoUsado)

        '' Label de nivel de seguridad
        LabelNivelDeSeguridad.Text = "Nivel de seguridad - " & SistemasDeBorradoInfo.NivelDeSeguridad(_SistemaDeBorradoUsado)

        '' Label de duracion estimada
        If ZFicheroABorrar Is Nothing Then
            LabelDuracionProceso.Text = "Duración estimada del proceso - (desconocido)"
        Else
            Dim tiempoBorrado As String = String.Empty
            tiempoBorrado = BorradoSeguro2024.Util.Fechas.FormatoFechasMultihilos.FormatTimeSpan(UtilDriveInfo.CalculoEstimadoTiempoBorrado(ZFicheroABorrar))
            LabelDuracionProceso.Text = "Duración estimada del proceso - " & tiempoBorrado
        End If

    End Sub

#End Region
    Private WriteOnly Property EscribeEnLabel As String
        Set(value As String)
            ' Appends rather than replaces, so each value lands on its own line after the current
            ' description.
            LabelDescripcion.Text &= value & Environment.NewLine
        End Set
    End Property
    Public Property ZSistemaBorradoString As String
        Get
            Return ListBoxSistemas.Text
        End Get
        Set(value As String)
            Dim eleccion As SistemasDeBorrado = SistemasDeBorrado.None
            If BorradoSeguro2024.Util.Enumeraciones.UtilEnum.TryParse(Of SistemasDeBorrado)(value, eleccion) = False Then eleccion = SistemasDeBorrado.None
            ' The enum's numeric value is used as the list index, so a value of 2 selects the
            ' third item. Any unparsable text falls back to None's index.
            ListBoxSistemas.SetSelected(CInt(eleccion), True)
            EscribeAyuda(eleccion.ToString)
        End Set
    End Property

    Public ReadOnly Property ZSistemaBorrado As SistemasDeBorrado
        Get
            Return _SistemaDeBorradoUsado
        End Get
    End Property

    Public Property ZFicheroABorrar As IO.FileInfo
        Get
            Return _ficheroABorrar
        End Get
        Set(value As IO.FileInfo)
            _ficheroABorrar = value
        End Set
    End Property

    Public Sub CargarValores()
        Dim valores As SistemasDeBorrado = SistemasDeBorrado.None
        ' Fills the list from the enum, then shows help for whatever item is currently selected.
        BorradoSeguro2024.Util.Enumeraciones.UtilEnum.CargarListBox(ListBoxSistemas, valores)

        EscribeAyuda(ListBoxSistemas.Text)
    End Sub
    Public Sub CargarValores(ficheroABorrar As IO.FileInfo)
        ' The file is stored first, so the help text written by CargarValores has its duration.
        ZFicheroABorrar = ficheroABorrar
        CargarValores()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormInfoSistemasBorradoDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts from None so only the OK or Cancel handlers decide the result the caller reads.
        DialogResult = DialogResult.None

    End Sub

End Class
