' Stands in for TextBoxValidate (a validating TextBox control): shows the error colours while the text does not match Validation.
Namespace TextBoxValidate
    Public Class TextBoxValidator
        Inherits TextBox
        Public ErrorBackColor As Color = Color.Red, ErrorForeColor As Color = Color.White, Required As Boolean, Validation As String = ""
        Private shown As Boolean, normalBack, normalFore As Color
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If If(Text = "", Required, Not System.Text.RegularExpressions.Regex.IsMatch(Text, Validation)) Then
                If Not shown Then normalBack = BackColor : normalFore = ForeColor : shown = True
                BackColor = ErrorBackColor : ForeColor = ErrorForeColor
            ElseIf shown Then
                BackColor = normalBack : ForeColor = normalFore : shown = False
            End If
        End Sub
    End Class
End Namespace
