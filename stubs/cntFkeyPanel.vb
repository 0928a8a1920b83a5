' Stand-in for the maker's function key panel (cntFkeyPanel): 12 keys on two pages (slots 1-12, Shift page 13-24),
' a message line and a progress bar.
Namespace cntFkeyPanel
    ''' <summary>
    ''' In this stub, 24 slot arrays feed 12 buttons, and slot 0 is never shown. cntsubFP_Disp mode
    ''' 1 or 2 picks the page, so key i maps to slot i or i+12. A button is enabled only when its
    ''' slot's flag is set, and hidden when its name is empty. Clicks go through cntFkey_Down_Chk,
    ''' which raises cntFkey_Down with the slot number. Changes to the arrays show only after
    ''' cntsubFP_Disp runs.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        ''' <summary>(0) maximum, (1) value</summary>
        Public mcntFPintPbar(1) As Integer

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblKey(12) As Label
        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mpbr As New ProgressBar
        Private mintPage As Integer = 1

        Public Sub New()
            Me.Size = New Size(1012, 100)
            mlblMsg.SetBounds(4, 4, 700, 22)
            mlblMsg.ForeColor = Color.Blue
            mpbr.SetBounds(712, 4, 290, 20)
            Me.Controls.Add(mlblMsg)
            Me.Controls.Add(mpbr)
            For i As Integer = 1 To 12
                Dim intX As Integer = 4 + (i - 1) * 84 + ((i - 1) \ 4) * 2
                mlblKey(i) = New Label With {.TextAlign = ContentAlignment.MiddleCenter}
                mlblKey(i).SetBounds(intX, 30, 80, 16)
                mbtnKey(i) = New Button With {.Tag = i, .TabStop = False}
                mbtnKey(i).SetBounds(intX, 48, 80, 44)
                AddHandler mbtnKey(i).Click, AddressOf Key_Click
                AddHandler mbtnKey(i).MouseEnter, Sub(s, e) RaiseEvent cntFkey_Mouse(True, SlotOf(s))
                AddHandler mbtnKey(i).MouseLeave, Sub(s, e) RaiseEvent cntFkey_Mouse(False, SlotOf(s))
                Me.Controls.Add(mlblKey(i))
                Me.Controls.Add(mbtnKey(i))
            Next
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            cntsubFP_Disp(1)
        End Sub

        ''' <summary>1/2: show page 1/2, 5: message, 6: progress</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintPage = intMode
                    For i As Integer = 1 To 12
                        Dim intSlot As Integer = SlotOfKey(i)
                        mlblKey(i).Text = mcntFPstrL_NAME(intSlot)
                        mbtnKey(i).Text = mcntFPstrB_NAME(intSlot)
                        mbtnKey(i).BackColor = If(mcntFPintF_FUNC(intSlot), mcntFPcolBColor(intSlot), SystemColors.Control)
                        mbtnKey(i).ForeColor = mcntFPcolFColor(intSlot)
                        mbtnKey(i).Enabled = mcntFPintF_FUNC(intSlot)
                        mbtnKey(i).Visible = mcntFPstrB_NAME(intSlot) <> ""
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbr.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbr.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbr.Maximum)
            End Select
        End Sub

        ''' <summary>Raises cntFkey_Down for key intKey (1-12) of the shown page when it is enabled.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 12 Then Return
            Dim intSlot As Integer = SlotOfKey(intKey)
            If mcntFPintF_FUNC(intSlot) Then RaiseEvent cntFkey_Down(intSlot)
        End Sub

        Public Sub cntsubFP_Focus(ByVal intSlot As Integer)
            Dim intKey As Integer = (intSlot - 1) Mod 12 + 1
            If mbtnKey(intKey).CanFocus Then mbtnKey(intKey).Focus()
        End Sub

        Private Function SlotOfKey(ByVal intKey As Integer) As Integer
            Return If(mintPage = 2, intKey + 12, intKey)
        End Function

        Private Function SlotOf(ByVal sender As Object) As Integer
            Return SlotOfKey(CInt(CType(sender, Button).Tag))
        End Function

        Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
        End Sub
    End Class
End Namespace
