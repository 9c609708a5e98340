Namespace calneRel
''' <summary>
''' StyledButton that holds which of its options is selected; OptionOffset moves the option area.
''' </summary>
Public Class OptionButton
    Inherits StyledButton

    Public Property SelectedOption As Integer
    Public Property OptionOffset As Integer

End Class
End Namespace
