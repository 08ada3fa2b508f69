Imports System.Windows.Forms
Imports System.Collections
Imports System.Globalization

Namespace Util.Enumeraciones

    ''' <summary>
    ''' This class has only shared members and is never instantiated.
    ''' </summary>
    Public NotInheritable Class UtilEnum

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Comprobar si el nobre esta contenido en una enumeracion
        ''' </summary>
        ''' <param name="unaEnumeracion">la enumeracion donde buscamos (tipo [System.Enum])</param>
        ''' <param name="pTexto">el texto que buscamos en la enumeracion</param>
        ''' <returns>[true] si el texto esta en la enumeracion, si no es que no esta</returns>
        Public Shared Function EstaElTextoEnLaEnumeracion(ByVal unaEnumeracion As [Enum], ByVal pTexto As String) As Boolean
            Dim resultado As Boolean = False
            ' The match is case-sensitive, unlike the position searches below. A Nothing text
            ' makes Enum.IsDefined throw ArgumentNullException.
            If ([Enum].IsDefined(unaEnumeracion.GetType(), pTexto)) Then
                resultado = True
            End If

            Return resultado
        End Function

        ''' <summary>
        ''' Obtiene la posicion (indice) donde se encuentra un texto en una enumeracion
        ''' </summary>
        ''' <param name="unaEnumeracion">la enumeracion donde buscaremos el texto (tipo [system.Enum])</param>
        ''' <param name="pTexto">el texto que buscamos en la enumeracion</param>
        ''' <returns>[int] con la posicion donde esta el texto, si no lo encuentra devuelve [-1]</returns>
        Public Shared Function PosicionDelTextoEnLaEnumeracion(unaEnumeracion As [Enum], pTexto As String) As Integer
            ' -1 means not found. A Nothing or empty text returns -1 before the enumeration is
            ' checked, so a Nothing enumeration only throws when there is text to search for.
            Dim resultado As Integer = -1

            ' comprobaciones inciales
            If (pTexto Is Nothing) Then
                Return resultado
            End If

            If (pTexto = String.Empty) Then
                Return resultado
            End If

            ' comprobaciones inciales
            If (unaEnumeracion Is Nothing) Then
                Throw New ArgumentNullException("unaEnumeracion", "La Enumeracion rebibida tiene un valor nothing")
            End If


            Try
                Dim unaCadena As String = String.Empty
                Dim myArrayDeValoresEnum As String() = [Enum].GetNames(unaEnumeracion.GetType())


                Dim contador As Integer = 0
                For Each nombre As String In myArrayDeValoresEnum
                    ' The comparison ignores case under the current culture. The position is the
                    ' index in Enum.GetNames, which is sorted by underlying value, not by
                    ' declaration order. For an enumeration declared as B = 2, A = 1, the name A
                    ' is at position 0.
                    If (String.Compare(nombre, pTexto, True, CultureInfo.CurrentCulture) = 0) Then
                        ' lo encontramos
                        resultado = contador
                        Exit For
                    End If
                    contador += 1
                Next

            Catch ex As Exception
                Throw
            End Try

            Return resultado
        End Function


        ''' <summary>
        ''' metodo de conveniencia
        ''' Carga los nombres de los elementos de una enumeración en un array de string 
        ''' </summary>
        ''' <param name="unaEnumeracion">la enumeracion que recibimos</param>
        ''' <returns>[array of string con los nombres de la enumeracion]</returns>
        ''' <remarks>
        ''' [Enum.GetNames()]
        '''  Devuelve una matriz de tipo System.String de constantes con nombre de una determinada enumeración</remarks>
        Public Shared Function CargarEnMatriz(ByVal unaEnumeracion As [Enum]) As String()
            ' comprobaciones inciales
            If (unaEnumeracion Is Nothing) Then
                Throw New ArgumentNullException("unaEnumeracion", "La Enumeracion rebibida tiene un valor nothing")
            End If

            Try
                ' The names come back in underlying-value order, the same order the position
                ' searches use.
                Return [Enum].GetNames(unaEnumeracion.GetType())
            Catch ex As Exception
                Throw
            End Try

        End Function


        ''' <summary>
        ''' Comprobamos si el texto que recibimos existe en la lista 
        ''' </summary>
        ''' <param name="myList">la lista, tipo [ArrayList]</param>
        ''' <param name="pTexto">pText:  [String]el texto que debemos encontrar en la lista (le pasamos por referencia) </param>
        ''' <returns>True o false, si lo encuentra en la lista o no</returns>
        Public Shared Function EstaElTextoEnLaMatriz(myList As IEnumerable, ByRef pTexto As String) As Boolean
            ' On a match, pTexto is overwritten with the element's own spelling. For example,
            ' "abc" becomes "ABC". A Nothing list throws, while a Nothing or empty text returns
            ' False without enumerating.
            Dim resultado As Boolean

            ' comprobaciones inciales
            If (myList Is Nothing) Then
                Throw New ArgumentNullException("myList", "La lista rebibida tiene un valor nothing")
            End If

            If (pTexto Is Nothing) Then
                Return False
            End If

            If (pTexto = String.Empty) Then
                Return False
            End If

            resultado = False
            Try

                Dim mielem As IEnumerator = myList.GetEnumerator()
                While mielem.MoveNext()
                    If (String.Compare(mielem.Current.ToString(), pTexto, True, CultureInfo.CurrentCulture) = 0) Then
                        ' Callers can rely on the ByRef text matching the list element exactly
                        ' after a True result.
                        pTexto = mielem.Current.ToString()
                        resultado = True
                        Exit While
                    End If
                End While


            Catch ex As Exception
                Throw
            End Try

            Return resultado
        End Function

        ''' <summary>
        ''' Comprobamos si el texto que recibimos existe en la lista 
        ''' </summary>
        ''' <param name="unaMatriz">la listade tipo array </param>
        ''' <param name="pTexto">el elemento a buscar dentro del array</param>
        ''' <returns>la posicion donde esta en el array, y si no esta devuelve [-1]</returns>
        Public Shared Function PosicionDelTextoEnLaMatriz(unaMatriz As String(), pTexto As String) As Integer
            ' A Nothing array returns -1 here instead of throwing, unlike CargarCombo with an
            ' array.
            Dim resultado As Integer = -1

            ' comprobaciones inciales
            If (pTexto Is Nothing) Then
                Return resultado
            End If

            If (pTexto = String.Empty) Then
                Return resultado
            End If

            If (unaMatriz Is Nothing) Then
                Return resultado
            End If

            Try
                Dim posicionActual As Integer = 0
                For Each nombre As String In unaMatriz
                    If (String.Compare(nombre, pTexto, True, CultureInfo.CurrentCulture) = 0) Then
                        resultado = posicionActual
                        Exit For
                    End If
                    posicionActual += 1
                Next


            Catch ex As Exception
                Throw
            End Try

            Return resultado
        End Function

        ''' <summary>
        ''' Carga los nombres de los elementos de una enumeración en un array<c>ArrayList</c>.
        ''' </summary>
        ''' <param name="unaEnumeracion">la enumeracion (de tipo [Enum]) a pasar a coleccion</param>
        ''' <returns>[Arraylist con los datos de la enumeracion]</returns>
        Public Shared Function CargarArrayList(unaEnumeracion As [Enum]) As ArrayList

            ' comprobaciones inciales
            If (unaEnumeracion Is Nothing) Then
                Throw New ArgumentNullException("unaEnumeracion", "La eumeracion rebibida tiene un valor nothing")
            End If

            Dim myList As ArrayList

            Try
                myList = New ArrayList()

                Dim unaCadena As String = String.Empty

                ' Names are added in underlying-value order, as Enum.GetNames returns them.
                For Each nombre As String In [Enum].GetNames(unaEnumeracion.GetType())

                    unaCadena = nombre

                    myList.Add(unaCadena)

                Next

            Catch ex As Exception
                Throw
            End Try

            Return myList
        End Function


        ''' <summary>
        ''' carga el contenido de una enumeracion en un control [ComboBox]
        ''' </summary>
        ''' <param name="controlCombo">el control combos box ya instaciado que contendra el contenido de la enumeracion</param>
        ''' <param name="unaEnumeracion">la enumeracion con los datos</param>
        Public Shared Sub CargarCombo(ByRef controlCombo As ComboBox, unaEnumeracion As [Enum])

            ' comprobaciones inciales
            If (controlCombo Is Nothing) Then
                Throw New ArgumentNullException("controlCombo", "El control ComboBox tiene un valor nothing")
            End If

            If (unaEnumeracion Is Nothing) Then
                Throw New ArgumentNullException("unaEnumeracion", "La eumeracion rebibida tiene un valor nothing")
            End If

            Try
                ' Items already in the combo are discarded.
                controlCombo.Items.Clear()

                Dim unaCadena As String = String.Empty

                ' BeginUpdate and EndUpdate around the loop stop the control from repainting after
                ' every item.
                Dim miMatrizDeValoresEnum As String() = [Enum].GetNames(unaEnumeracion.GetType())

                'habilitamos la escritura en el control
                controlCombo.BeginUpdate()

                For Each nombre As String In miMatrizDeValoresEnum

                    unaCadena = nombre

                    controlCombo.Items.Add(unaCadena)
                Next

                'deshabilitamos la escritura en el control
                controlCombo.EndUpdate()

                ' Selecting the first item raises SelectedIndexChanged on any attached handler. An
                ' enumeration with no members leaves the combo empty, and this line then throws
                ' ArgumentOutOfRangeException.
                controlCombo.SelectedIndex = 0
                ' The user can only pick one of the enumeration names and cannot type other text.
                controlCombo.DropDownStyle = ComboBoxStyle.DropDownList


            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' carga el contenido de una enumeracion en un control [ComboBox]
        ''' </summary>
        ''' <param name="controlCombo">el control combos box ya instaciado que contendra el contenido de la enumeracion</param>
        ''' <param name="unaMatriz">la matriz unidimensional con los datos</param>
        Public Shared Sub CargarCombo(ByRef controlCombo As ComboBox, ByRef unaMatriz As String())

            ' comprobaciones inciales
            If (controlCombo Is Nothing) Then
                Throw New ArgumentNullException("controlCombo", "El control ComboBox tiene un valor nothing")
            End If

            If (unaMatriz Is Nothing) Then
                Throw New ArgumentNullException("unaMatriz", "La matriz rebibida tiene un valor nothing")
            End If

            Try
                controlCombo.Items.Clear()

                Dim unaCadena As String = String.Empty

                'habilitamos la escritura en el control
                controlCombo.BeginUpdate()

                For Each nombre As String In unaMatriz

                    unaCadena = nombre

                    controlCombo.Items.Add(unaCadena)
                Next

                'deshabilitamos la escritura en el control
                controlCombo.EndUpdate()

                ' An empty array makes this line throw ArgumentOutOfRangeException.
                controlCombo.SelectedIndex = 0
                ' Unlike the enumeration overload, the user may type text that is not in the
                ' array.
                controlCombo.DropDownStyle = ComboBoxStyle.DropDown

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' carga el contenido de una enumeracion en un control [ListBox]
        ''' </summary>
        ''' <param name="controlListbox">el control [ListBox] ya instaciado que contendra el contenido de la enumeracion</param>
        ''' <param name="unaEnumeracion">la enumeracion con los datos</param>
        Public Shared Sub CargarListBox(ByRef controlListbox As ListBox, unaEnumeracion As [Enum])
            'comprobaciones inciales
            If (controlListbox Is Nothing) Then
                Throw New ArgumentNullException("controlListbox", "El Control Listbox rebibido tiene un valor nothing")
            End If

            If (unaEnumeracion Is Nothing) Then
                Throw New ArgumentNullException("unaEnumeracion", "La eumeracion rebibida tiene un valor nothing")
            End If

            Try
                controlListbox.Items.Clear()

                Dim unaCadena As String = String.Empty

                Dim miMatrizDeValoresEnum As String() = [Enum].GetNames(unaEnumeracion.GetType())

                'habilitamos la escritura en el control
                controlListbox.BeginUpdate()

                For Each elem As String In miMatrizDeValoresEnum

                    unaCadena = elem

                    controlListbox.Items.Add(unaCadena)
                Next

                'deshabilitamos la escritura en el control
                controlListbox.EndUpdate()

                ' Selecting the first item raises SelectedIndexChanged. An enumeration with no
                ' members makes this line throw ArgumentOutOfRangeException.
                controlListbox.SelectedIndex = 0

            Catch ex As Exception
                Throw
            End Try
        End Sub

#Region "de .net a partir de la version .net 4.0"

        ''' <summary>
        ''' Tedermina si una cadena de texto se puede convertir a la correspondiente constante enumerada
        ''' </summary>
        ''' <typeparam name="TEnum">Tipo de la enumeracion astract al que le pertenece el elemento a analizar</typeparam>
        ''' <param name="value">la cadena de texto a probar que puedea ser un valor de la enumeracion</param>
        ''' <param name="result">el valor de la enumeracion que le corresponde si se puede convertir</param>
        ''' <returns>si devuelve [True], nos indica que el valor de la cadena de texto recibida se corresponde con un elemento de la enume. Si devuelve [False], no se puede realizar la conversion</returns>
        ''' <remarks>NOTA: al final cuando devuelve [True] es porque al final llama al metodo propio de .net del mismo nombre [TryParse()]</remarks>
        Public Shared Function TryParse(Of TEnum As Structure)(ByVal value As String, ByRef result As TEnum) As Boolean
            ' The name match is case-sensitive. Numeric strings also succeed even when no member
            ' has that value: "42" parses to a value of 42. A Nothing value returns False.
            Return [Enum].TryParse(Of TEnum)(value, result)
        End Function

#End Region
    End Class
End Namespace
