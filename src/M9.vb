Public Module M9

    ''' <summary>
    ''' Null or empty input is returned unchanged. Only the first character is uppercased, using the
    ''' current culture, so "heat one" becomes "Heat one".
    ''' </summary>
    Function UpperCaseFirstLetter(ByVal val As String) As String
        ' test for an empty string
        If String.IsNullOrEmpty(val) Then
            Return val
        End If
        ' convert to character array.
        Dim array() As Char = val.ToCharArray
        ' uppercase first character
        array(0) = Char.ToUpper(array(0))
        ' return new string
        Return New String(array)
    End Function

    Public Class NumbersOnlyTextBox
        Inherits TextBox

        ' CALL WITH: 
        '   Dim .name As NumbersOnlyTextBox 
        '   Handled on Key Down 
        ' http://msdn.microsoft.com/library/system.windows.forms.textbox.keydown.aspx

        'Checks while keys are pressed if it's a number or used numeric characters
        Public Sub New()
            MyBase.New()
            ' Attaching the handler in the constructor makes every instance filter keys without
            ' any wiring by the caller.
            AddHandler KeyPress, AddressOf HandleKeyPress
        End Sub

        Private Sub HandleKeyPress(ByVal sender As Object,
                                   ByVal e As KeyPressEventArgs)
            Const BackSpaceChar As Char = ControlChars.Back
            Dim DecimalSeparatorChar As Char
            ' Converting the culture's separator string to Char keeps only its first character.
            DecimalSeparatorChar =
                CType(Globalization.
                      CultureInfo.
                      CurrentCulture.
                      NumberFormat.
                      NumberDecimalSeparator,
                      Char)

            ' Char.IsNumber also accepts non-ASCII numeric characters. Backspace is let through so
            ' deleting still works. Text assigned in code is not filtered.
            If Not (Char.IsNumber(e.KeyChar) Or
                    e.KeyChar = DecimalSeparatorChar Or
                    e.KeyChar = BackSpaceChar) Then

                e.Handled = True

            End If
        End Sub
    End Class


End Module
