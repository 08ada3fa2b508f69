' Supplies fixed, display-ready information about each secure-deletion method of the
' SistemasDeBorrado enumeration: a help text, a description, a security level, a total pass count,
' and a DataTable that gathers them. Each lookup is a Select Case over the same twelve members.
' Any other value ends in an EnumeracionElseException that carries the class, method, enum type
' and value. TextoAyuda calls Descripcion and puts its text under a header, and the table builder
' also calls Descripcion for each row. The table's name, level and count cells are literals typed
' beside those calls, not read from NivelDeSeguridad or SobreEscriturasNumeroTotal, so edits to
' one member must be copied by hand to every method. The class holds no state, so its members can
' be called in any order.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.IO
Imports System.Globalization


''' <summary>
''' Sealed and with only a private constructor, the class serves as a holder of shared lookups:
''' nothing outside it can create an instance or derive from it.
''' </summary>
Public NotInheritable Class SistemasDeBorradoInfo

    ''' <summary>
    ''' Private and empty so that no instance is ever created; every member of the class is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Texto de ayuda, descripcion sobre el sistema de borrado utilizado en la sobreescritura
    ''' </summary>
    ''' <param name="sistemaDeBorradoUsado">sistema de borrado utilizado</param>
    ''' <returns>Texto de ayuda sobre el sistema de borrado</returns>
    Public Shared Function TextoAyuda(ByVal sistemaDeBorradoUsado As SistemasDeBorrado) As String

        ' Only literal strings are written, so the culture given to the writer does not change the
        ' text. Each WriteLine ends with Environment.NewLine.
        Using wSW As New StringWriter(CultureInfo.CurrentCulture)

            ' Every case writes the same block: display name, a "Grado" number, the security word,
            ' a dashed separator, then Descripcion. The Grado numbers (1, 2, 3, 4, 6, 7 … 13) are
            ' the same values the DataTable stores in orden_id for that member. The security words
            ' are the ones NivelDeSeguridad returns.
            Select Case sistemaDeBorradoUsado
                Case SistemasDeBorrado.None
                    wSW.WriteLine("Ninguno")
                    wSW.WriteLine("Grado - 1.")
                    wSW.WriteLine("Nivel de seguridad - Ninguno")
                    wSW.WriteLine("----------")
                    ' Descripcion already ends each of its lines with a newline, so this WriteLine
                    ' adds one more. The help text therefore closes with an empty line.
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                ' Worked example: Zero_Write yields "Zero Write", "Grado - 2.", "Nivel de
                ' seguridad - Bajo", "----------", the one-line zero-fill description, and a blank
                ' line, six lines in all.
                Case SistemasDeBorrado.Zero_Write
                    wSW.WriteLine("Zero Write")
                    wSW.WriteLine("Grado - 2.")
                    wSW.WriteLine("Nivel de seguridad - Bajo")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.Zero_Uno_Write
                    wSW.WriteLine("Zero Uno Write")
                    wSW.WriteLine("Grado - 3.")
                    wSW.WriteLine("Nivel de seguridad - Bajo")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.Random_Write
                    wSW.WriteLine("Random Write")
                    wSW.WriteLine("Grado - 4.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.Random_Zero_Write
                    wSW.WriteLine("Random + Zero Write")
                    wSW.WriteLine("Grado - 6.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.NAVSO_P_5239_26_RLL
                    wSW.WriteLine("NAVSO P-5239-26 – RLL")
                    wSW.WriteLine("Grado - 7.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))

                Case SistemasDeBorrado.Bit_Toggle
                    wSW.WriteLine("Bit Toggle")
                    wSW.WriteLine("Grado - 8.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.Random_Random_Zero
                    wSW.WriteLine("Random Random Zero")
                    wSW.WriteLine("Grado - 9.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.DoD_5220_22_M
                    wSW.WriteLine("DoD 5220.22-M")
                    wSW.WriteLine("Grado - 10.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.AFSSI_5020
                    wSW.WriteLine("AFSSI 5020")
                    wSW.WriteLine("Grado - 11.")
                    wSW.WriteLine("Nivel de seguridad - Medio")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.NATO_Standard
                    wSW.WriteLine("NATO Standard")
                    wSW.WriteLine("Grado - 12.")
                    wSW.WriteLine("Nivel de seguridad - Alto")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case SistemasDeBorrado.Peter_Gutmann
                    wSW.WriteLine("Peter Gutmann Secure Deletion")
                    wSW.WriteLine("Grado - 13.")
                    wSW.WriteLine("Nivel de seguridad - Alto")
                    wSW.WriteLine("----------")
                    wSW.WriteLine(Descripcion(sistemaDeBorradoUsado))
                Case Else
                    ' Reached for any value that is not one of the twelve listed members, such as
                    ' an integer cast to SistemasDeBorrado. Reflection supplies the declaring
                    ' class name and "TextoAyuda". The enum value's ToString gives its member
                    ' name, or its number when the value is undefined.
                    Throw New Util.Enumeraciones.EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, sistemaDeBorradoUsado.GetType.Name, sistemaDeBorradoUsado.ToString, String.Empty)
            End Select

            wSW.Flush()
            ' The string is taken while the writer is still open; End Using disposes the writer
            ' only after the return value exists.
            Return (wSW.ToString)
        End Using
    End Function


    ''' <summary>
    ''' Descripcion del sistema de borrado utilizado en la sobreescritura
    ''' </summary>
    ''' <param name="sistemaDeBorradoUsado">sistema de borrado utilizado</param>
    ''' <returns>Descripcion del sistema de borrado utilizado en la sobreescritura</returns>
    Public Shared Function Descripcion(ByVal sistemaDeBorradoUsado As SistemasDeBorrado) As String

        ' Builds one to four lines of Spanish prose per member, each ending in a newline. The
        ' result is shown on its own or embedded by TextoAyuda and by the DataTable's descripcion
        ' column.
        Using wSW As New StringWriter(CultureInfo.CurrentCulture)

            ' The pass counts in these texts are plain literals and are not computed from
            ' anything. They happen to agree with SobreEscriturasNumeroTotal: for example, random,
            ' zero, random, zero for Random_Zero_Write is 4, and the last case's 4 + 27 + 4 is 35.
            Select Case sistemaDeBorradoUsado
                Case SistemasDeBorrado.None
                    ' Matches SobreEscriturasNumeroTotal returning 0 for None: no overwrite pass,
                    ' only a normal delete.
                    wSW.WriteLine("No se ha escogido ningún sistema de borrado seguro")
                    wSW.WriteLine("El fichero se borrara normalmente, sin hacer ninguna sobreescritura")
                Case SistemasDeBorrado.Zero_Write
                    wSW.WriteLine("Sobreescritura del fichero con un valor fijo (0x00). Una única pasada")
                Case SistemasDeBorrado.Zero_Uno_Write
                    wSW.WriteLine("Sobreescritura del fichero con un valor fijo (0x00). y  seguidamente con el valor (0xff)")
                Case SistemasDeBorrado.Random_Write
                    wSW.WriteLine("Sobreescritura del fichero con valores aleatorios. ")
                    ' The three default passes stated here are the 3 that
                    ' SobreEscriturasNumeroTotal returns for Random_Write.
                    wSW.WriteLine("Su fiabilidad aumenta con el número de pasadas. Pasadas predefinidas Tres(3) ")
                Case SistemasDeBorrado.Random_Zero_Write
                    wSW.WriteLine("Después de sobreescribir el fichero con valores aleatorios, se vuelve a sobreescribir de nuevo con el valor fijo cero (0x00), a continuacion se sobreescribe con valores aleatorios y se termina sobreescribiendo el valor cero. ")
                    wSW.WriteLine("Este método es más seguro que Zero Write.")
                Case SistemasDeBorrado.NAVSO_P_5239_26_RLL
                    wSW.WriteLine("Estándar de la Armada estadounidense (US Navy) NAVSO P-5239-26 para discos codificados con RLL (Run Length Limited). ")
                    wSW.WriteLine("TRES Sobreescrituras(de 4 bytes cada una), valor fijo (0xFFFF FFFF), valor fijo (0x27FF FFFF), y finaliza escibiendo valores aleatorios. ")
                    wSW.WriteLine("El área de datos se lee para verificar la sobreescritura. ")
                    wSW.WriteLine("El método es aplicable a discos duros y soportes ópticos como el CD, DVD o el disco BlueRay.")
                Case SistemasDeBorrado.Bit_Toggle
                    ' Four alternating writes, the 4 returned for Bit_Toggle.
                    wSW.WriteLine("CUATRO escrituras, primera (0x0000 0000), segunda(0xFFFF FFFF), tercera(0x0000 0000) y cuarta(0xFFFF FFFF)")
                Case SistemasDeBorrado.Random_Random_Zero
                    ' Two random, one zero, two random, one zero gives the six passes counted for
                    ' Random_Random_Zero.
                    wSW.WriteLine("SEIS Sobreescritura del fichero dos veces con valores aleatorios, una vez con ceros. dos veces con valores aleatorios y una última vez con ceros")
                    wSW.WriteLine("El método es más seguro que Random (mas) Zero Write.")
                Case SistemasDeBorrado.DoD_5220_22_M
                    wSW.WriteLine("Este método de borrado fue introducido por el Departamento de Defensa de los EE.UU. (Pentágono) y es conocido como -DoD5220.22-M-. ")
                    wSW.WriteLine("El método consiste en la sobreescritura del fichero con un valor fijo determinado una vez (por ejemplo 0x00), seguidamente se escribe su valor complementario (0xff) una vez, y finalmente se repasa convalores aleatorios una vez. ")
                    wSW.WriteLine("El disco se verifica para comprobar la escritura correcta de los valores.")
                Case SistemasDeBorrado.AFSSI_5020
                    wSW.WriteLine("Estándar de las Fuerzas Aéreas de los EE.UU. (US Air Force) AFSSI5020.")
                    wSW.WriteLine("Este método de borrado primero sobreescribe el fichero con un valor fijo (0x00), después otro valor fijo (0xff), y finalmente un valor aleatorio constante. ")
                    wSW.WriteLine("Se comprueba al menos un 10% del disco para verificar la sobreescritura.")
                Case SistemasDeBorrado.NATO_Standard
                    wSW.WriteLine("Estándar de borrado de la OTAN (North Atlantic Treaty Organization). ")
                    ' Six alternating fixed passes plus one random pass give the 7 returned for
                    ' NATO_Standard.
                    wSW.WriteLine("Sobreescribe el del fichero siete veces.Las primeras seis pasadas son de sobreescritura con valores fijos alternativos entre cada pasada (0x00) y (0xff). La séptima pasada se sobreescribe con un valor aleatorio.")
                Case SistemasDeBorrado.Peter_Gutmann
                    wSW.WriteLine("El método fue creado po Peter Gutmann en 1996. ")
                    wSW.WriteLine("Probablemente sea el método de borrado de datos más seguro que existe sin combinación con otros métodos. ")
                    wSW.WriteLine("La sobreescritura se realiza grabando valores aleatorios cuatro veces en el fichero. Seguidamente se sobreescribirá todo el fichero con valores fijos predeterminados durante veintisiete pasadas. Para terminar, se escribirán valores aleatorios durante cuatro pasadas.")
                    wSW.WriteLine("En total, se realizan treinta y cinco pasadas de sobreescritura.")
                Case Else
                    ' The same reporting as in TextoAyuda, except that the method name passed to
                    ' the exception is "Descripcion".
                    Throw New Util.Enumeraciones.EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, sistemaDeBorradoUsado.GetType.Name, sistemaDeBorradoUsado.ToString, String.Empty)
            End Select

            wSW.Flush()
            Return (wSW.ToString)
        End Using
    End Function

    ''' <summary>
    ''' Nivel de seguridad del sistema de borrado utilizado en la sobreescritura
    ''' </summary>
    ''' <param name="sistemaDeBorradoUsado">sistema de borrado utilizado</param>
    ''' <returns>Nivel de seguridad del sistema de borrado utilizado en la sobreescritura</returns>
    Public Shared Function NivelDeSeguridad(ByVal sistemaDeBorradoUsado As SistemasDeBorrado) As String

        ' Uses Write rather than WriteLine, so the result is a single bare word with no trailing
        ' newline. Example: NATO_Standard returns "Alto", the same word TextoAyuda prints after
        ' "Nivel de seguridad - ".
        Using wSW As New StringWriter(CultureInfo.CurrentCulture)

            ' Only four words are possible: "Ninguno" for None, "Bajo" for the two zero-based
            ' methods, "Alto" for the last two members, and "Medio" for the rest.
            Select Case sistemaDeBorradoUsado
                Case SistemasDeBorrado.None
                    wSW.Write("Ninguno")
                Case SistemasDeBorrado.Zero_Write
                    wSW.Write("Bajo")
                Case SistemasDeBorrado.Zero_Uno_Write
                    wSW.Write("Bajo")
                Case SistemasDeBorrado.Random_Write
                    wSW.Write("Medio")
                Case SistemasDeBorrado.Random_Zero_Write
                    wSW.Write("Medio")
                Case SistemasDeBorrado.NAVSO_P_5239_26_RLL
                    wSW.Write("Medio")
                Case SistemasDeBorrado.Bit_Toggle
                    wSW.Write("Medio")
                Case SistemasDeBorrado.Random_Random_Zero
                    wSW.Write("Medio")
                Case SistemasDeBorrado.DoD_5220_22_M
                    wSW.Write("Medio")
                Case SistemasDeBorrado.AFSSI_5020
                    wSW.Write("Medio")
                Case SistemasDeBorrado.NATO_Standard
                    wSW.Write("Alto")
                Case SistemasDeBorrado.Peter_Gutmann
                    wSW.Write("Alto")
                Case Else
                    Throw New Util.Enumeraciones.EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, sistemaDeBorradoUsado.GetType.Name, sistemaDeBorradoUsado.ToString, String.Empty)
            End Select

            wSW.Flush()
            Return (wSW.ToString)
        End Using
    End Function


    ''' <summary>
    ''' Numero total de escrituras que compone el sistema de borrado utilizado en la sobreescritura
    ''' </summary>
    ''' <param name="sistemaDeBorradoUsado">sistema de borrado utilizado</param>
    ''' <returns>Numero total de escrituras que compone el sistema de borrado utilizado en la sobreescritura</returns>
    Public Shared Function SobreEscriturasNumeroTotal(ByVal sistemaDeBorradoUsado As SistemasDeBorrado) As Integer

        ' Returns the literal directly, with no writer. For every member this number equals the
        ' escrituras plus lecturas cells that the DataTable stores for that member. Example:
        ' NAVSO_P_5239_26_RLL is 3 writes + 1 read = 4 here.
        Select Case sistemaDeBorradoUsado
            Case SistemasDeBorrado.None
                Return 0
            Case SistemasDeBorrado.Zero_Write
                Return 1
            Case SistemasDeBorrado.Zero_Uno_Write
                Return 2
            Case SistemasDeBorrado.Random_Write
                Return 3
            Case SistemasDeBorrado.Random_Zero_Write
                Return 4
            Case SistemasDeBorrado.NAVSO_P_5239_26_RLL
                Return 4
            Case SistemasDeBorrado.Bit_Toggle
                Return 4
            Case SistemasDeBorrado.Random_Random_Zero
                Return 6
            Case SistemasDeBorrado.DoD_5220_22_M
                Return 4
            Case SistemasDeBorrado.AFSSI_5020
                Return 4
            Case SistemasDeBorrado.NATO_Standard
                Return 7
            Case SistemasDeBorrado.Peter_Gutmann
                Return 35
            Case Else
                ' Values outside the twelve members throw instead of returning a count, so callers
                ' never receive a default such as 0 for an unknown method.
                Throw New Util.Enumeraciones.EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, sistemaDeBorradoUsado.GetType.Name, sistemaDeBorradoUsado.ToString, String.Empty)
        End Select
    End Function

    ''' <summary>
    ''' Crea un DataTable con informacion de los procesos de borrado
    ''' </summary>
    ''' <returns>DataTable con informacion de los procesos de borrado</returns>
    Public Shared Function InformacionProcesosBorradoToDataTable() As DataTable

        ' Any failure while building the table is logged and then rethrown unchanged, so callers
        ' still see the original exception.
        Try

            Dim column As DataColumn = Nothing
            Dim row As DataRow = Nothing
            Dim tableProcesosBorrado As New DataTable("InfoProcesosBorado")

            ' Room for 20 rows exceeds the twelve added below. With CaseSensitive False, string
            ' comparisons in Select, Find and sorting ignore case, and Locale makes them follow
            ' the current culture.
            tableProcesosBorrado.MinimumCapacity = 20
            tableProcesosBorrado.CaseSensitive = False
            tableProcesosBorrado.Locale = CultureInfo.CurrentCulture

            '(Int32)
            column = New DataColumn()
            ' orden_id is neither unique nor a primary key. It carries the same value as the
            ' "Grado" line TextoAyuda prints for the member, not the row's position.
            column.ColumnName = "orden_id"
            column.Caption = "Orden"
            ' Type.GetType with the full framework name resolves to the Int32 type, the same as
            ' GetType(Integer).
            column.DataType = Type.GetType("System.Int32")
            ' All seven columns refuse DBNull. A row added with any column left unset fails in
            ' Rows.Add with NoNullAllowedException, so every row block must assign all seven
            ' cells.
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(String)
            column = New DataColumn()
            ' Although the column is typed String, the rows assign SistemasDeBorrado members to
            ' it, and the row converts each one to the column's type on assignment.
            column.ColumnName = "sistema_borrado"
            column.Caption = "SistemaDeBorraro"
            column.DataType = Type.GetType("System.String")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(String)
            column = New DataColumn()
            column.ColumnName = "nombre"
            column.Caption = "Nombre"
            column.DataType = Type.GetType("System.String")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(String)
            column = New DataColumn()
            ' Holds the multi-line text from Descripcion, including its trailing newlines.
            column.ColumnName = "descripcion"
            column.Caption = "Descripcion"
            column.DataType = Type.GetType("System.String")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(String)
            column = New DataColumn()
            ' Filled with literals that repeat the words NivelDeSeguridad returns for the same
            ' member.
            column.ColumnName = "seguridad"
            column.Caption = "Seguridad"
            column.DataType = Type.GetType("System.String")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(Int32)
            column = New DataColumn()
            ' escrituras and the following lecturas column together hold the pass count: their sum
            ' per row equals SobreEscriturasNumeroTotal for that row's member.
            column.ColumnName = "escrituras"
            column.Caption = "Escrituras"
            column.DataType = Type.GetType("System.Int32")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)

            '(Int32)
            column = New DataColumn()
            column.ColumnName = "lecturas"
            column.Caption = "Lecturas"
            column.DataType = Type.GetType("System.Int32")
            column.AllowDBNull = False
            column.Unique = False
            tableProcesosBorrado.Columns.Add(column)


            'Fila 1
            row = tableProcesosBorrado.NewRow()
            ' None gets zero writes and zero reads, consistent with a plain delete and a total
            ' count of 0.
            row("orden_id") = 1
            row("sistema_borrado") = SistemasDeBorrado.None
            row("nombre") = "Ninguno"
            row("seguridad") = "Ninguno"
            row("escrituras") = 0
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.None)
            tableProcesosBorrado.Rows.Add(row)

            'fila 2
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 2
            row("sistema_borrado") = SistemasDeBorrado.Zero_Write
            row("nombre") = "Zero Write"
            row("seguridad") = "Bajo"
            row("escrituras") = 1
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Zero_Write)
            tableProcesosBorrado.Rows.Add(row)

            'fila 3
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 3
            row("sistema_borrado") = SistemasDeBorrado.Zero_Uno_Write
            row("nombre") = "Zero Uno Write"
            row("seguridad") = "Bajo"
            row("escrituras") = 2
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Zero_Uno_Write)
            tableProcesosBorrado.Rows.Add(row)


            'fila 4
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 4
            row("sistema_borrado") = SistemasDeBorrado.Random_Write
            row("nombre") = "Random Write"
            row("seguridad") = "Medio"
            row("escrituras") = 3
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Random_Write)
            tableProcesosBorrado.Rows.Add(row)

            'fila 5
            row = tableProcesosBorrado.NewRow()
            ' orden_id jumps from 4 to 6 here because it follows the Grado numbers in TextoAyuda,
            ' where Random + Zero Write is grade 6, not the "fila" position.
            row("orden_id") = 6
            row("sistema_borrado") = SistemasDeBorrado.Random_Zero_Write
            row("nombre") = "Random + Zero Write"
            row("seguridad") = "Medio"
            row("escrituras") = 4
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Random_Zero_Write)
            tableProcesosBorrado.Rows.Add(row)

            'fila 6
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 7
            row("sistema_borrado") = SistemasDeBorrado.NAVSO_P_5239_26_RLL
            row("nombre") = "NAVSO P 5239 26 RLL"
            row("seguridad") = "Medio"
            ' The four passes counted for this method are split into 3 writes and 1 verifying
            ' read, matching the read-back step its description mentions.
            row("escrituras") = 3
            row("lecturas") = 1
            row("descripcion") = Descripcion(SistemasDeBorrado.NAVSO_P_5239_26_RLL)
            tableProcesosBorrado.Rows.Add(row)


            'fila 7
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 8
            row("sistema_borrado") = SistemasDeBorrado.Bit_Toggle
            row("nombre") = "Bit Toggle"
            row("seguridad") = "Medio"
            row("escrituras") = 4
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Bit_Toggle)
            tableProcesosBorrado.Rows.Add(row)


            'fila 8
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 9
            row("sistema_borrado") = SistemasDeBorrado.Random_Random_Zero
            row("nombre") = "Random Random Zero"
            row("seguridad") = "Medio"
            row("escrituras") = 6
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Random_Random_Zero)
            tableProcesosBorrado.Rows.Add(row)


            'fila 9
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 10
            row("sistema_borrado") = SistemasDeBorrado.DoD_5220_22_M
            row("nombre") = "DoD 5220.22-M"
            row("seguridad") = "Medio"
            ' Like NAVSO: 3 writes + 1 read = 4, the count SobreEscriturasNumeroTotal returns,
            ' with the read matching the disk verification in the description.
            row("escrituras") = 3
            row("lecturas") = 1
            row("descripcion") = Descripcion(SistemasDeBorrado.DoD_5220_22_M)
            tableProcesosBorrado.Rows.Add(row)

            'fila 10
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 11
            row("sistema_borrado") = SistemasDeBorrado.AFSSI_5020
            row("nombre") = "AFSSI 5020"
            row("seguridad") = "Medio"
            ' Same 3 + 1 split, with the read matching the partial-disk check in the AFSSI_5020
            ' description.
            row("escrituras") = 3
            row("lecturas") = 1
            row("descripcion") = Descripcion(SistemasDeBorrado.AFSSI_5020)
            tableProcesosBorrado.Rows.Add(row)


            'fila 11
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 12
            row("sistema_borrado") = SistemasDeBorrado.NATO_Standard
            row("nombre") = "NATO Standard"
            row("seguridad") = "Alto"
            row("escrituras") = 7
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.NATO_Standard)
            tableProcesosBorrado.Rows.Add(row)

            'fila 12
            row = tableProcesosBorrado.NewRow()
            row("orden_id") = 13
            row("sistema_borrado") = SistemasDeBorrado.Peter_Gutmann
            row("nombre") = "Peter Gutmann Secure Deletion"
            row("seguridad") = "Alto"
            ' 35 writes is the 4 + 27 + 4 pass sequence given in this member's description, and no
            ' read pass is counted.
            row("escrituras") = 35
            row("lecturas") = 0
            row("descripcion") = Descripcion(SistemasDeBorrado.Peter_Gutmann)
            tableProcesosBorrado.Rows.Add(row)


            ' AcceptChanges is not called, so all twelve rows are returned in the Added state, and
            ' GetChanges on the result would return every one of them.
            Return tableProcesosBorrado

        Catch ex As Exception
            ' The exception is recorded at Error level in the application log before Throw passes
            ' it on with its stack trace kept.
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.Message)
            Throw
        End Try

    End Function


End Class
