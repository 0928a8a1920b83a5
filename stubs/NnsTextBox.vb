' Stand-in for the maker's input text box (NnsTextBox): a TextBox carrying the Nns… settings its designers set.
Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            All
            Numeric
            Alphabet
        End Enum

        Public Enum USE_MODE
            All
            Input
            Display
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean
    End Class
End Namespace
