' A read-only, right-aligned text box that shows a whole-number percentage clamped to 0–100. The
' Value setter is the only place that stores the number and writes the display text, and ZValue,
' ValueReset and the Text setter all pass through it, so the text always matches the stored
' number.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Globalization

Namespace Util.Controles.TextBox

    Public Class UCTextBoxPorcentaje
        Inherits System.Windows.Forms.TextBox

        Private _ValorNumerico As Integer = 0


        Public Sub New()

            'alineamos los datos numericos a la derecha
            MyBase.TextAlign = HorizontalAlignment.Right
            'el control en modo solo lectura para todos
            MyBase.ReadOnly = True

        End Sub

        Public Property Value() As Integer
            Get
                Return _ValorNumerico
            End Get
            Set(ByVal value As Integer)
                ' Out-of-range input is clamped rather than rejected, for example -5 becomes 0 and
                ' 150 becomes 100.
                If value < 0 Then value = 0
                If value > 100 Then value = 100
                _ValorNumerico = value
                ' The width-3 field right-aligns the number before the sign, so 7 displays as "  7
                ' % " and 100 as "100 % ".
                MyBase.Text = String.Format(CultureInfo.CurrentCulture, "{0,3:0} % ", value)
            End Set

        End Property


        Public Property ZValue() As Integer
            Get
                Return Value()
            End Get
            Set(ByVal value As Integer)
                Me.Value = value
            End Set

        End Property

        ''' <summary>
        ''' resetea el contenido a cero
        ''' </summary>
        Public Sub ValueReset()
            Me.Value() = 0
        End Sub

        ''' <summary>
        ''' Hidden from the designer's property grid, so percentages are set through Value.
        ''' </summary>
        <Browsable(False)>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                Dim resultadoTryParse As Integer = 0
                ' Only a plain integer string is parsed and then clamped by Value, so "42" shows "
                ' 42 % ", while empty or non-numeric text sets 0.
                If Integer.TryParse(value, resultadoTryParse) Then
                    Me.Value() = resultadoTryParse
                Else
                    Me.Value = 0
                End If
            End Set
        End Property


    End Class
End Namespace
