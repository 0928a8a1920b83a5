' Stand-in for the maker's header panel (cntHaedPanel): title, name, version, store, terminal and operator.
Namespace cntHaedPanel
    ''' <summary>
    ''' In this stub, mcntHP_Disp copies the ten mcntHP_NAME strings into labels lblHP0 to lblHP9,
    ''' and edits show only after that call.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        ''' <summary>0 title, 1 name, 2 version, 3/4 store, 5/6 terminal, 7/8 operator code, 9 operator name</summary>
        Public mcntHP_NAME(9) As String
        Private ReadOnly mlbl(9) As Label

        Public Sub New()
            Me.Size = New Size(1012, 96)
            Me.BackColor = Color.Navy
            Dim rects() As Rectangle = {New Rectangle(8, 10, 500, 40), New Rectangle(520, 14, 300, 20), New Rectangle(830, 14, 170, 20),
                New Rectangle(320, 66, 80, 24), New Rectangle(400, 66, 60, 24), New Rectangle(470, 66, 80, 24), New Rectangle(550, 66, 60, 24),
                New Rectangle(620, 66, 70, 24), New Rectangle(690, 66, 70, 24), New Rectangle(760, 66, 240, 24)}
            For i As Integer = 0 To 9
                mlbl(i) = New Label With {.ForeColor = Color.White, .Bounds = rects(i), .Name = "lblHP" & i}
                If i = 0 Then mlbl(i).Font = New Font(Me.Font.FontFamily, 18, FontStyle.Bold)
                Me.Controls.Add(mlbl(i))
            Next
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                mlbl(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace
