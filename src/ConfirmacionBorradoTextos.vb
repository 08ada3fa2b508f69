' Builds the Spanish text that summarises a pending deletion and shows it for confirmation in a
' modal dialog. Each public method has an overload taking a DatosFicheroCarpetaABorrar, which only
' unpacks its FileSystemInfo and erasure system and forwards them. ConfirmarBorradoConFormDialog
' classifies the target, picks a title and asks GenerarInformacionConfirmacionBorrado for the body
' text. It then shows FormComfirmacionBorradoDialog until the user gives a result other than
' Retry. The report is assembled in a StringWriter from a file or directory section, the erasure
' system's details and a time estimate.
Imports System.IO
Imports System.Reflection
Imports BorradoSeguro2024.Util.Enumeraciones

''' <summary>
''' Genera informacion para confirmar el borrado o para la ventana LOG
''' </summary>
Public Class ConfirmacionBorradoTextos

    ''' <summary>
    ''' Private so the class cannot be instantiated from outside; all its members are Shared.
    ''' </summary>
    Private Sub New()
        'no nos interesa crear instancias de este clase
    End Sub

    ''' <summary>
    ''' Delegates to the two-argument overload, so both entry points produce identical report text.
    ''' </summary>
    Public Shared Function GenerarInformacionConfirmacionBorrado( _
                    ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) As String
        Return ConfirmacionBorradoTextos. _
                    GenerarInformacionConfirmacionBorrado( _
                                objDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo, _
                                objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado)
    End Function

    Public Shared Function GenerarInformacionConfirmacionBorrado( _
                                ByVal objFileSystemInfo As FileSystemInfo, _
                                ByVal sistemaBorrado As SistemasDeBorrado) As String
        ' Uses the current culture, so values written through format placeholders follow the
        ' user's regional settings.
        Using oSw As New StringWriter(Globalization.CultureInfo.CurrentCulture)
            'Informacion y Estimacion del borrado
            '--------------------------------------
            oSw.WriteLine("----------------------------------")
            oSw.WriteLine(" Información Inicial ")
            oSw.WriteLine("----------------------------------")


            'Generación del informe para un fichero, o directorio en función del tipo recurso
            '---------------------------- -------------------------------------------------
            Dim tipoRecurso As TipoRecursoE = TipoRecursoE.None
            ' The resource kind decides which helper writes the detail section. None and any
            ' unexpected value throw, so no report is returned for them.
            tipoRecurso = UtilFileSystemInfo.GetTipoRecurso(objFileSystemInfo)
            Select Case tipoRecurso
                Case TipoRecursoE.None
                    Throw New EnumeracionInvalidOperationException( _
                         MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                         MethodInfo.GetCurrentMethod.Name, _
                         tipoRecurso.GetType.Name, _
                         tipoRecurso.ToString(), _
                         String.Empty)

                Case TipoRecursoE.Archive
                    ' The file helper is built from the same FileSystemInfo, and its report is
                    ' appended without an extra line break.
                    Dim objUtilFileInfo As New UtilFileInfo(objFileSystemInfo)
                    oSw.Write(objUtilFileInfo.GenerarInformeFile())


                Case TipoRecursoE.Directory
                    ' The directory helper is built in the same way, and its report is appended in
                    ' the same place as the file report.
                    Dim objUtilDirectoryInfo As New UtilDirectoryInfo(objFileSystemInfo)
                    oSw.Write(objUtilDirectoryInfo.GenerarInformeDirectory())

                Case Else
                    Throw New EnumeracionElseException( _
                             MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                             MethodInfo.GetCurrentMethod.Name, _
                             tipoRecurso.GetType.Name, _
                             tipoRecurso.ToString(), _
                             String.Empty)
            End Select


            '-----------------
            'Información sobre el sistema que se ha utilizado
            oSw.WriteLine("-----------")
            ' The enum member name, security level and description all refer to the same erasure
            ' system that was passed in.
            oSw.WriteLine("Sistema de borrado .: {0}  ", sistemaBorrado.ToString())
            oSw.WriteLine("Nivel de seguridad .: {0}  ", SistemasDeBorradoInfo.NivelDeSeguridad(sistemaBorrado))
            oSw.WriteLine("Breve descripción del sistema: ")
            oSw.WriteLine(SistemasDeBorradoInfo.Descripcion(sistemaBorrado))

            oSw.WriteLine("-----------")
            'Computo de tiempo estimado
            oSw.WriteLine(UtilDriveInfo.CalculoEstimadoTiempoBorradoToString(objFileSystemInfo))
            '.............
            oSw.Flush()
            ' Flush runs before ToString, and the text is read inside the Using, so the writer has
            ' not been disposed yet.
            Return oSw.ToString
        End Using
    End Function


    Public Shared Function ConfirmarBorradoConFormDialog( _
                            ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) As DialogResult
        ' Same unpacking as the report overload, so the dialog gets the object's FileSystemInfo
        ' and erasure system.
        Return ConfirmacionBorradoTextos. _
                ConfirmarBorradoConFormDialog( _
                            objDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo, _
                            objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado)
    End Function

    Public Shared Function ConfirmarBorradoConFormDialog(ByVal objFileSystemInfo As FileSystemInfo, _
                            ByVal sistemaBorrado As SistemasDeBorrado) As DialogResult
        Try
            Dim tituloFormConfBrrborrado, sRelacion As String

            tituloFormConfBrrborrado = String.Empty
            sRelacion = String.Empty

            Dim tipoRecurso As TipoRecursoE = TipoRecursoE.None

            ' Archive maps to FileInfo and Directory to DirectoryInfo. Each DirectCast relies on
            ' GetTipoRecurso agreeing with the object's actual type; if they disagree, it throws
            ' InvalidCastException.
            tipoRecurso = UtilFileSystemInfo.GetTipoRecurso(objFileSystemInfo)
            Select Case tipoRecurso
                Case TipoRecursoE.None
                    Throw New EnumeracionInvalidOperationException( _
                         MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                         MethodInfo.GetCurrentMethod.Name, _
                         tipoRecurso.GetType.Name, _
                         tipoRecurso.ToString(), _
                         String.Empty)

                Case TipoRecursoE.Archive
                    Dim objFileInfo As FileInfo = DirectCast(objFileSystemInfo, FileInfo)
                    tituloFormConfBrrborrado = "Borrado de un único fichero"
                    sRelacion = GenerarInformacionConfirmacionBorrado(objFileInfo, sistemaBorrado)

                Case TipoRecursoE.Directory
                    Dim objDirectoryInfo As DirectoryInfo = DirectCast(objFileSystemInfo, DirectoryInfo)
                    tituloFormConfBrrborrado = "Borrado de un directorio completo"
                    sRelacion = GenerarInformacionConfirmacionBorrado(objDirectoryInfo, sistemaBorrado)

                Case Else
                    Throw New EnumeracionElseException( _
                             MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                             MethodInfo.GetCurrentMethod.Name, _
                             tipoRecurso.GetType.Name, _
                             tipoRecurso.ToString(), _
                             String.Empty)
            End Select

            ' Raised only if the Select leaves the title empty; it stops an untitled dialog from
            ' being shown.
            If tituloFormConfBrrborrado = String.Empty Then
                Throw New NotSupportedException("problemas en la identificacion del tipo de archivo")
            End If

            Dim resultDialog As DialogResult = DialogResult.None

            ' The dialog is disposed when the Using ends, after the final result has been
            ' captured.
            Using confBorradoFicheroDialog As New FormComfirmacionBorradoDialog
                confBorradoFicheroDialog.Text = tituloFormConfBrrborrado
                confBorradoFicheroDialog.ZMensaje = sRelacion

                ' The same dialog instance is shown again for as long as it returns Retry. Any
                ' other result, such as OK or Cancel, ends the loop and is returned to the caller.
                Do
                    resultDialog = confBorradoFicheroDialog.ShowDialog()
                Loop While resultDialog = DialogResult.Retry

            End Using

            Return resultDialog

        Catch ex As Exception
            ' The bare Throw rethrows with the original stack trace, so callers see exactly the
            ' exceptions raised above.
            Throw
        End Try
    End Function


End Class
