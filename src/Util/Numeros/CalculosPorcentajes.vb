Namespace Util.Numeros

#Region "calculos relacionados con numeros en forma de porcentaje"

    Friend NotInheritable Class CalculosPorcentajes


        Private Sub New()
        End Sub

        ''' <summary>
        ''' calculamos el porcentaje de procesoa realizado, con dos valores numericos enteros
        ''' </summary>
        ''' <param name="valorParcial">es el valor actual (las partes procesadas del proceso a medir)</param>
        ''' <param name="valorCienPorCien">la cantidad total del proceso que queremos calcular</param>
        ''' <returns>valor numerico [int]con el  porcentaje de proceso realizado/completado</returns>
        Public Shared Function PorcentajeProcesoRealizado(valorParcial As Integer, valorCienPorCien As Integer) As Integer
            Dim resultado As Integer = 0

            ' Zero or negative in either argument gives 0, which also avoids dividing by zero.
            If (valorParcial < 1 Or valorCienPorCien < 1) Then
                Return 0
            Else
                Dim x As Double = (CType(valorParcial, Double) * 100 / CType(valorCienPorCien, Double))
                ' Convert.ToInt32 rounds to the nearest integer, with ties going to even. For
                ' example, 1 of 3 gives 33, 2 of 3 gives 67, and 1 of 8 (12.5) gives 12.
                resultado = Convert.ToInt32(x)

                If (resultado < 0) Then resultado = 0
                ' A partial value larger than the total is capped at 100.
                If (resultado > 100) Then resultado = 100

                Return resultado

            End If

        End Function
        ''' <summary>
        ''' calculamos el inverso, el valor que queda para llegar a 100%, a partir del vlor pasado por parenetessi
        ''' </summary>
        ''' <param name="valorParcial">e l valor acutal contra el que hay que calcular</param>
        ''' <param name="valorCienPorCien">es el valor total como referencia</param>
        ''' <returns>valor numerico (int) con el valor procentual calculado</returns>
        Public Shared Function PorcentajeProcesoRealizadoInverso(valorParcial As Integer, valorCienPorCien As Integer) As Integer
            Dim v As Integer = PorcentajeProcesoRealizado(valorParcial, valorCienPorCien)

            ' For example, 1 of 4 gives 75. Invalid or zero inputs give 100, because the base
            ' result is 0.
            Return 100 - v

        End Function


    End Class

#End Region

End Namespace
