''' <summary>
''' Shows a dialog where, when RB_Yes is checked, the user can enter a CAN identifier and mark it as
''' extended. Each edit to TB_CAN_ID is parsed by Form1.HEX_DEC_CHECK. A value that parses is passed
''' on to the range check in CB_Extended_CheckedChanged, and that check also runs when the checkbox
''' is toggled. Any rejected value turns the box yellow and shows a warning. Get_CAN_Message looks
''' up an entry in CAN_Database, which the caller must assign first.
''' </summary>
Public Class Duplicate_CAN_ID_Messagebox

    Public ID As Integer
    Public IDisHex As Boolean
    Public CAN_Database As ArrayList


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TB_CAN_ID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_CAN_ID.TextChanged

        Dim value As Long
        ' Clears any earlier yellow marking before the new text is judged.
        TB_CAN_ID.BackColor = Drawing.SystemColors.Window

        Dim result As Boolean = Form1.HEX_DEC_CHECK(TB_CAN_ID.Text, value)
        If result = True Then
            TB_CAN_ID.BackColor = Drawing.SystemColors.Window
            ' Hands a parsed value on to the 11-bit or 29-bit range check, which reparses the text
            ' and may turn the box yellow again.
            Me.CB_Extended_CheckedChanged(sender, e)
        Else
            ' A bare "0x" prefix is treated as unfinished typing, so no warning is shown and the
            ' box stays white.
            If TB_CAN_ID.Text.ToUpper.Equals("0X") Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TB_CAN_ID.BackColor = Drawing.Color.Yellow
        End If

    End Sub

    Private Sub CB_Extended_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Extended.CheckedChanged
        TB_CAN_ID.BackColor = Drawing.SystemColors.Window

        Dim id As Long
        ' The parse result is ignored here, although toggling the checkbox reaches this line even
        ' when the text does not parse.
        Form1.HEX_DEC_CHECK(TB_CAN_ID.Text, id)
        If CB_Extended.Checked = True Then


            ' 536870911 is 2^29 - 1. For example, 0x800 (2048) passes here but fails the 11-bit
            ' limit of 2047 below.
            If id > 536870911 Then
                MessageBox.Show("Please provide a 29bits Identifier", "Identifier value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TB_CAN_ID.BackColor = Drawing.Color.Yellow
            Else
                TB_CAN_ID.BackColor = Drawing.SystemColors.Window
            End If
        Else
            If id > 2047 Then
                MessageBox.Show("Please provide a 11bits Identifier", "Identifier value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TB_CAN_ID.BackColor = Drawing.Color.Yellow
            Else
                TB_CAN_ID.BackColor = Drawing.SystemColors.Window
            End If
        End If
    End Sub

    Private Sub RB_Yes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Yes.CheckedChanged
        ' Unchecking RB_Yes disables both the identifier box and the extended checkbox.
        If RB_Yes.Checked = True Then
            TB_CAN_ID.Enabled = True
            CB_Extended.Enabled = True
        Else
            TB_CAN_ID.Enabled = False
            CB_Extended.Enabled = False
        End If
    End Sub

    Public Function Get_CAN_Message(ByVal id As Integer) As CAN_MESSAGE

        ' A linear scan that returns the first entry whose CAN_ID equals id, or Nothing when there
        ' is no match.
        For i = 0 To CAN_Database.Count - 1
            If CAN_Database(i).CAN_ID.Equals(id) Then
                Return CType(CAN_Database(i), CAN_MESSAGE)
            End If
        Next

        Return Nothing
    End Function

End Class
