' Holds small shared helpers. One upper-cases the first character of a string, and a TextBox
' subclass filters typed keys so only digits, the current culture's decimal separator and
' backspace reach the text.
Option Explicit On
Option Infer On

Public Module M9

    Public Function UpperCaseFirstLetter(ByVal val As String) As String
        If String.IsNullOrEmpty(val) Then
            Return val
        Else
            Dim array() As Char = val.ToCharArray
            array(0) = [Char].ToUpper(array(0))
            Return New String(array)
        End If
    End Function

    Public Class NumbersOnlyTextBox
        Inherits TextBox

        Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
            Dim backSpace As Char = ControlChars.Back
            ' CType takes the first character of the culture's separator string, such as "." or
            ' ",".
            Dim decimalPoint As Char = CType(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, Char)
            If Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = decimalPoint Or e.KeyChar = backSpace) Then
                e.Handled = True
            End If
        End Sub

    End Class

End Module
