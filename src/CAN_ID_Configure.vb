''' <summary>
''' Edits a message's header: name, ID (shown in hex when IDisHex), standard or extended, DLC,
''' periodic or event, interval and repeat (in hex when DataisHex). OK writes them into
''' temp_message, which keeps its signals; Cancel leaves it as it was.
''' </summary>
Public Class CAN_ID_Configure

    Public IDisHex As Boolean
    Public DataisHex As Boolean
    Public temp_message As New_Data_Module.CAN_MESSAGE

    ''' <summary>
    ''' The fields are loaded each time the dialog is shown, since one instance may be shown again.
    ''' A new message's ID of -1 shows as an empty box.
    ''' </summary>
    Private Sub CAN_ID_Configure_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        TB_CAN_NAME.Text = temp_message.CAN_NAME
        If temp_message.CAN_ID < 0 Then
            TB_CAN_ID.Text = ""
        ElseIf IDisHex Then
            TB_CAN_ID.Text = "0x" & Hex(temp_message.CAN_ID)
        Else
            TB_CAN_ID.Text = temp_message.CAN_ID.ToString
        End If
        CB_Extended.Checked = (temp_message.CAN_EXTENSION = 4)
        NUD_DLC.Value = Math.Max(0, temp_message.CAN_DLC)
        RB_Periodic.Checked = temp_message.CAN_TYPE
        RB_Event.Checked = Not temp_message.CAN_TYPE
        NUD_Interval.Hexadecimal = DataisHex
        NUD_Repeat.Hexadecimal = DataisHex
        NUD_Interval.Value = temp_message.CAN_INTERVAL
        NUD_Repeat.Value = temp_message.CAN_REPEAT
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim id As Long = -1
        If Not Form1.HEX_DEC_CHECK(TB_CAN_ID.Text, id) Or id < 0 Then
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' 536870911 is 0x1FFFFFFF, the largest 29-bit identifier; 2047 is 0x7FF, the largest 11-bit one.
        If CB_Extended.Checked And id > 536870911 Then
            MessageBox.Show("Please provide a 29bits Identifier", "Identifier value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        ElseIf Not CB_Extended.Checked And id > 2047 Then
            MessageBox.Show("Please provide a 11bits Identifier", "Identifier value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        temp_message.CAN_NAME = TB_CAN_NAME.Text
        temp_message.CAN_ID = id
        temp_message.CAN_EXTENSION = If(CB_Extended.Checked, 4, 2)
        temp_message.CAN_DLC = NUD_DLC.Value
        temp_message.CAN_TYPE = RB_Periodic.Checked
        temp_message.CAN_INTERVAL = NUD_Interval.Value
        temp_message.CAN_REPEAT = NUD_Repeat.Value
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
