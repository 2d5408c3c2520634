Imports ListViewEx
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ' Following variables are used during CAN Message Signal editing
    ' - isInsert_Signal
    ' - current_signal_list_index
    ' - current_signal - current_can_index - current_signal_index

    ' The variable isInsert_Signal is a temporary flag used when the existing message signal is written into the ArrayList database
    ' - It is reset immediately after the signal entry has been written back

    Private Sub List_CAN_Signal_End_Editing(ByVal sender As Object, ByVal e As ListViewEx.SubItemEndEditingEventArgs) Handles List_CAN_Signal.SubItemEndEditing
        ' The four flags stay False unless a case below sets them. Editing the startup value
        ' (sub-item 4) sets none of them, so that edit can never remove the row. Each case checks
        ' the edited column from e.DisplayText, because the row's own text for that column still
        ' holds the old value, and checks the other columns from the row's current sub-item text.
        Dim name_error As Boolean = False
        Dim startbit_lsb_error As Boolean = False
        Dim signal_bits_error As Boolean = False
        Dim signal_type_error As Boolean = False
        ' Sub-item columns are 1 name, 2 start bit (LSB), 3 bit length, 4 startup value and 5
        ' signal type. Each case also copies the edited value into current_signal, which is
        ' written back to CAN_Database after the Select.
        Select Case e.SubItem ' Validate Data Input Entry Here and update the CAN_Signal_Row	
            Case 1
                If e.DisplayText.Equals("") Then
                    name_error = True
                End If
                ' A start bit shown as "0" counts the same as an empty cell here, so a row whose
                ' name, length and type are also blank gets all four flags.
                If List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("") Then
                    startbit_lsb_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("") Then
                    signal_bits_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(5).Text.Equals("") Then
                    signal_type_error = True
                End If

                ' The name is stored even when it is empty; name_error only affects the removal
                ' decision below.
                current_signal.CAN_SIGNAL_NAME = e.DisplayText
            Case 2
                If List_CAN_Signal.Items(current_signal_list_index).SubItems(1).Text.Equals("") Then
                    name_error = True
                End If

                If e.DisplayText.Equals("0") Or e.DisplayText.Equals("") Then
                    startbit_lsb_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("") Then
                    signal_bits_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(5).Text.Equals("") Then
                    signal_type_error = True
                End If

                Dim startbit_lsb As Long
                ' The Boolean result of HEX_DEC_CHECK is not used here. The value stored is
                ' whatever it leaves in startbit_lsb. The TextChanged handler has already shown
                ' the user any parse problem.
                HEX_DEC_CHECK(e.DisplayText, startbit_lsb)
                current_signal.CAN_SIGNAL_LSB = startbit_lsb
            Case 3
                If List_CAN_Signal.Items(current_signal_list_index).SubItems(1).Text.Equals("") Then
                    name_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("") Then
                    startbit_lsb_error = True
                End If

                If e.DisplayText.Equals("0") Or e.DisplayText.Equals("") Then
                    signal_bits_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(5).Text.Equals("") Then
                    signal_type_error = True
                End If

                Dim signal_bits As Long
                ' Same pattern as the start bit: the parsed length is stored, and the range check
                ' against the LSB position happens in TB_Signal_Bit_Length_TextChanged.
                HEX_DEC_CHECK(e.DisplayText, signal_bits)
                current_signal.CAN_SIGNAL_BITS = signal_bits
            Case 4
                Dim startup_value As Long
                ' No emptiness flag exists for the startup value, so this column never contributes
                ' to deleting a row.
                HEX_DEC_CHECK(e.DisplayText, startup_value)
                current_signal.CAN_SIGNAL_STARTUP_VALUE = startup_value
            Case 5 'The Value should be reterived from ComboBox List directly
                If List_CAN_Signal.Items(current_signal_list_index).SubItems(1).Text.Equals("") Then
                    name_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(2).Text.Equals("") Then
                    startbit_lsb_error = True
                End If

                If List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("0") Or List_CAN_Signal.Items(current_signal_list_index).SubItems(3).Text.Equals("") Then
                    signal_bits_error = True
                End If

                If e.DisplayText.Equals("") Then
                    signal_type_error = True
                End If

                ' The following code only works if the user select the data from combo box list
                If Not CB_Signal_Type.SelectedItem Is Nothing Then
                    ' For a combo entry of the form "CODE - description", the text before the
                    ' first hyphen, trimmed, becomes the stored type code. The cell then shows the
                    ' whole entry text.
                    current_signal.CAN_SIGNAL_TYPE = CB_Signal_Type.SelectedItem.ToString.Split("-")(0).TrimStart.TrimEnd
                    e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                Else

                    ' This code only works if the user input manually the Signal Type Value
                    ' Set the combo box type into the corresponding value
                    ' - If the value not match with the current list V, F, B, AC, RC, CS, G and S, the value is set into empty string

                    current_signal.CAN_SIGNAL_TYPE = e.DisplayText.Split("-")(0).Trim.ToUpper
                    ' Typed text is normalised before matching. For example, " ac-xyz" splits to "
                    ' ac", trims to "ac" and upper-cases to "AC". That selects combo index 3, so
                    ' the cell shows the full combo entry and not what was typed. The index order
                    ' 0–7 must match the combo's item order.
                    Select Case current_signal.CAN_SIGNAL_TYPE
                        Case "V"
                            CB_Signal_Type.SelectedIndex = 0
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "F"
                            CB_Signal_Type.SelectedIndex = 1
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "B"
                            CB_Signal_Type.SelectedIndex = 2
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "AC"
                            CB_Signal_Type.SelectedIndex = 3
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "RC"
                            CB_Signal_Type.SelectedIndex = 4
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "CS"
                            CB_Signal_Type.SelectedIndex = 5
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "G"
                            CB_Signal_Type.SelectedIndex = 6
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        Case "S"
                            CB_Signal_Type.SelectedIndex = 7
                            e.DisplayText = CB_Signal_Type.SelectedItem.ToString.TrimStart.TrimEnd
                        ' An unknown code clears both the stored type and the cell text, and marks
                        ' the type as missing.
                        Case Else
                            signal_type_error = True
                            current_signal.CAN_SIGNAL_TYPE = ""
                            e.DisplayText = ""
                    End Select

                End If
        End Select

        ' next_subItem_edit is True only while an Enter-key handler below calls this method
        ' directly to move to the next column. In that path no removal check happens and the
        ' signal is always written back, so a row being filled in column by column is not deleted
        ' while its later fields are still blank.
        If next_subItem_edit = False Then
            ' A row is removed only when name, start bit, length and type are all missing at once.
            ' A row with any one of them filled is kept and written back.
            If signal_bits_error And name_error And startbit_lsb_error And signal_type_error Then

                ' An entry without any valid field is removed from the CAN MSG DATA BASE
                CAN_Database(current_can_index).CAN_SIGNALS.RemoveAt(current_signal_index)
                ' The database entry is removed at current_signal_index and the list row at
                ' current_signal_list_index, so both must refer to the same signal for the
                ' database and the list to stay aligned.
                List_CAN_Signal.Items.RemoveAt(current_signal_list_index)
                ' Reselection after removal: removing the first row selects the new first row.
                ' Removing the last row leaves the index equal to the new Count, so the previous
                ' row is selected. Otherwise the row that moved into the removed slot is selected.
                ' Example: with 5 rows, removing index 4 leaves Count 4, so row 3 is selected.
                If List_CAN_Signal.Items.Count > 0 Then
                    If current_signal_list_index = 0 Then
                        List_CAN_Signal.Items(0).Selected = True
                    ElseIf current_signal_list_index = List_CAN_Signal.Items.Count Then
                        List_CAN_Signal.Items(current_signal_list_index - 1).Selected = True
                    Else
                        List_CAN_Signal.Items(current_signal_list_index).Selected = True
                    End If
                End If
            Else
                ' The insert flag is cleared only on this normal end-of-editing path, after the
                ' row has passed the removal check.
                isInsert_Signal = False

                ' Write back first, then redraw the list row from the stored entry. Then re-run
                ' the selection handler with the same sender and arguments, and refresh the data
                ' grid, so every view shows the stored signal.
                CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal 'Update can msg signal array data base entry
                Update_List_CAN_Signal(current_signal_index, CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index))
                List_CAN_Signal_SelectedIndexChanged(sender, e)
                Update_DataGridBox()
            End If

        Else
            ' Same write-back and refresh as above, but isInsert_Signal is left unchanged while
            ' the user steps through the columns with Enter.
            CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal 'Update can msg signal array data base entry
            Update_List_CAN_Signal(current_signal_index, CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index))
            List_CAN_Signal_SelectedIndexChanged(sender, e)
            Update_DataGridBox()

        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter finishes column 1 with the text box contents and then opens the start-bit
    ''' editor on column 2. The flag is raised only around the direct call, so a half-filled row
    ''' survives. DoEvents lets pending UI messages run before the next editor starts.
    ''' </summary>
    Private Sub TB_Signal_Name_KeyDown(sender As Object, e As KeyEventArgs) Handles TB_Signal_Name.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter ' Enable move to next subItem
                next_subItem_edit = True
                Dim end_editing_args As New SubItemEndEditingEventArgs(List_CAN_Signal.Items(current_signal_index), 1, TB_Signal_Name.Text, False)
                List_CAN_Signal_End_Editing(sender, end_editing_args)
                Application.DoEvents()
                next_subItem_edit = False
                List_CAN_Signal.StartEditing(TB_Signal_Start_Bit, List_CAN_Signal.Items(current_signal_index), 2)
        End Select
    End Sub
    ''' <summary>
    ''' Validates the start bit as it is typed. The gray background is restored first, and only a
    ''' parse failure turns it yellow. An out-of-range value shows a message but leaves the
    ''' background gray.
    ''' </summary>
    Private Sub TB_Signal_Start_Bit_TextChanged(sender As Object, e As EventArgs) Handles TB_Signal_Start_Bit.TextChanged
        TB_Signal_Start_Bit.BackColor = Color.FromArgb(224, 224, 224)
        Dim numericValue As Long
        If HEX_DEC_CHECK(TB_Signal_Start_Bit.Text, numericValue) Then
            Dim LSB_Value As Integer = numericValue
            ' The MFLSB table is the default when data_notation matches none of the cases. Note
            ' that "IN_FLSB" uses the IBLSB table.
            Dim bits_rollout() As Integer = MFLSB_Bits_Rollout
            Select Case data_notation
                Case "MN_FLSB"
                    bits_rollout = MFLSB_Bits_Rollout
                Case "MN_BLSB"
                    bits_rollout = MBLSB_Bits_Rollout
                Case "IN_FLSB"
                    bits_rollout = IBLSB_Bits_Rollout
            End Select
            ' A start bit is accepted only if it appears in the chosen bit-order table and fits in
            ' the frame. For example, a DLC of 8 allows at most 8*8-1 = 63, and a DLC of 2 allows
            ' at most 15.
            If (Array.IndexOf(bits_rollout, LSB_Value) >= 0) And (LSB_Value <= CAN_Database(current_can_index).CAN_DLC * 8 - 1) Then	'IF the new value is a valid value, don't change the background color
                TB_Signal_Start_Bit.BackColor = Color.FromArgb(224, 224, 224)
            Else
                MessageBox.Show("Please provide start bit position value between 0 to " + (CAN_Database(current_can_index).CAN_DLC * 8 - 1).ToString,
                            "Invalid Start Bit Position", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            ' A lone "0x" or "0X" is treated as an unfinished hex prefix, so no warning is shown
            ' while the user is still typing.
            If TB_Signal_Start_Bit.Text.ToUpper.Equals("0X") Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation",
                            "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TB_Signal_Start_Bit.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub TB_Signal_Start_Bit_KeyDown(sender As Object, e As KeyEventArgs) Handles TB_Signal_Start_Bit.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter ' Enable move to next subItem
                next_subItem_edit = True
                Dim end_editing_args As New SubItemEndEditingEventArgs(List_CAN_Signal.Items(current_signal_index), 2, TB_Signal_Start_Bit.Text, False)
                List_CAN_Signal_End_Editing(sender, end_editing_args)
                Application.DoEvents()
                next_subItem_edit = False
                List_CAN_Signal.StartEditing(TB_Signal_Bit_Length, List_CAN_Signal.Items(current_signal_index), 3)
        End Select
    End Sub
    ''' <summary>
    ''' Validates the bit length against the room left from the current signal's LSB. The LSB is
    ''' taken from current_signal, the stored value, not from the start-bit text box. Its position
    ''' in the chosen bit-order table sets the maximum length.
    ''' </summary>
    Private Sub TB_Signal_Bit_Length_TextChanged(sender As Object, e As EventArgs) Handles TB_Signal_Bit_Length.TextChanged
        TB_Signal_Bit_Length.BackColor = Color.FromArgb(224, 224, 224)
        Dim SignalBitLength As Long
        If HEX_DEC_CHECK(TB_Signal_Bit_Length.Text, SignalBitLength) Then
            Dim LSBindex As Integer
            Dim bits_rollout() As Integer
            Select Case data_notation
                Case "MN_FLSB"
                    bits_rollout = MFLSB_Bits_Rollout
                    ' IndexOf returns -1 when the LSB is not in the table. In this case LSBindex
                    ' stays -1, so the checks below are skipped and nothing is reported.
                    LSBindex = Array.IndexOf(bits_rollout, current_signal.CAN_SIGNAL_LSB)

                Case "MN_BLSB"
                    bits_rollout = IBLSB_Bits_Rollout	' backward build in reverse will find the last index of the signal value
                    LSBindex = Array.IndexOf(bits_rollout, current_signal.CAN_SIGNAL_LSB)

                    ' The position is mirrored from the end of the frame. For example, with a DLC
                    ' of 8 and the LSB found at table index 10, LSBindex becomes 64-1-10 = 53,
                    ' allowing lengths up to 54.
                    LSBindex = 8 * CAN_Database(current_can_index).CAN_DLC - 1 - LSBindex

                Case "IN_FLSB"
                    bits_rollout = IBLSB_Bits_Rollout	' In intel type forward build also the last correct index will found first
                    LSBindex = Array.IndexOf(bits_rollout, current_signal.CAN_SIGNAL_LSB)

                    ' Same mirroring as the MN_BLSB case, using the same IBLSB table.
                    LSBindex = 8 * CAN_Database(current_can_index).CAN_DLC - 1 - LSBindex
            End Select

            If LSBindex >= 0 Then
                ' "V" signals are capped at 8 bits before the frame-position limit is considered.
                If current_signal.CAN_SIGNAL_TYPE.Equals("V") And SignalBitLength > 8 Then
                    MessageBox.Show("Maximum bit length of for data type ""V"" is 8",
                                     "Bit Length out of range for V Type Value", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TB_Signal_Bit_Length.BackColor = Color.Yellow
                Else
                    ' The largest allowed length is LSBindex+1. For example, LSBindex 7 allows 1
                    ' to 8 bits.
                    If SignalBitLength > LSBindex + 1 Then
                        MessageBox.Show("Please provide bit length between 1 to " + (LSBindex + 1).ToString,
                                        "Bit length out of range", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TB_Signal_Bit_Length.BackColor = Color.Yellow
                    Else
                        TB_Signal_Bit_Length.BackColor = Color.FromArgb(224, 224, 224)
                        ' Only a length that passes both limits refreshes the data grid while
                        ' typing.
                        Update_DataGridBox()
                    End If
                End If
            End If
        Else
            If TB_Signal_Bit_Length.Text.ToUpper.Equals("0X") Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation",
                            "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TB_Signal_Bit_Length.BackColor = Color.Yellow
        End If

    End Sub
    Private Sub TB_Signal_Bit_Length_KeyDown(sender As Object, e As KeyEventArgs) Handles TB_Signal_Bit_Length.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter ' Enable move to next subItem
                next_subItem_edit = True
                Dim end_editing_args As New SubItemEndEditingEventArgs(List_CAN_Signal.Items(current_signal_index), 3, TB_Signal_Bit_Length.Text, False)
                List_CAN_Signal_End_Editing(sender, end_editing_args)
                Application.DoEvents()
                next_subItem_edit = False
                List_CAN_Signal.StartEditing(TB_Signal_Startup_Value, List_CAN_Signal.Items(current_signal_index), 4)
        End Select
    End Sub
    ''' <summary>
    ''' Checks the startup value against what the signal's stored bit length can hold. Only the
    ''' upper bound is checked here.
    ''' </summary>
    Private Sub TB_Signal_Startup_Value_TextChanged(sender As Object, e As EventArgs) Handles TB_Signal_Startup_Value.TextChanged
        TB_Signal_Startup_Value.BackColor = Color.FromArgb(224, 224, 224)
        Dim SignalStartupValue As Long
        If HEX_DEC_CHECK(TB_Signal_Startup_Value.Text, SignalStartupValue) Then

            ' Computed as a Double from the stored CAN_SIGNAL_BITS. For example, 8 bits gives
            ' 2^8-1 = 255, and 1 bit gives 1.
            Dim max_Signal_Startup_Value As Double = 2 ^ current_signal.CAN_SIGNAL_BITS - 1

            If SignalStartupValue > max_Signal_Startup_Value Then
                MessageBox.Show("Please provide a startup value between 0 and " + max_Signal_Startup_Value.ToString,
                                "Startup value out of range", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TB_Signal_Startup_Value.BackColor = Color.Yellow
            Else
                TB_Signal_Startup_Value.BackColor = Color.FromArgb(224, 224, 224)
            End If
        Else
            If TB_Signal_Startup_Value.Text.ToUpper.Equals("0X") Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation",
                            "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TB_Signal_Startup_Value.BackColor = Color.Yellow
        End If

    End Sub
    ''' <summary>
    ''' Enter commits column 4 and opens the signal-type combo box on column 5, which completes the
    ''' column-by-column editing chain.
    ''' </summary>
    Private Sub TB_Signal_Startup_Value_KeyDown(sender As Object, e As KeyEventArgs) Handles TB_Signal_Startup_Value.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter ' Enable move to next subItem
                next_subItem_edit = True
                Dim end_editing_args As New SubItemEndEditingEventArgs(List_CAN_Signal.Items(current_signal_index), 4, TB_Signal_Startup_Value.Text, False)
                List_CAN_Signal_End_Editing(sender, end_editing_args)
                Application.DoEvents()
                next_subItem_edit = False
                List_CAN_Signal.StartEditing(CB_Signal_Type, List_CAN_Signal.Items(current_signal_index), 5)
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the selected signal after confirmation. The confirmation text is built from the
    ''' database entry at current_signal_index, in the form name(LSB,bits). After deletion, the
    ''' neighbouring row is reselected the same way as in List_CAN_Signal_End_Editing.
    ''' </summary>
    Private Sub BTN_REMOVE_Signal_Click(sender As Object, e As EventArgs) Handles BTN_REMOVE_Signal.Click

        ' With no row selected there is nothing to delete. Without this check,
        ' SelectedIndices.Item(0) below would fail.
        If List_CAN_Signal.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        If List_CAN_Signal.SelectedIndices.Item(0) >= 0 Then
            Dim msg As String = "Are you sure you want to permanantly delete CAN Message Data - """
            msg += CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index).CAN_SIGNAL_NAME
            msg += "(" + CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index).CAN_SIGNAL_LSB.ToString + ","
            msg += CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index).CAN_SIGNAL_BITS.ToString + ")"
            msg += """ ?"
            If MessageBox.Show(msg, "Delete CAN Message Signal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                'Update CAN MSG DATA BASE	
                CAN_Database(current_can_index).CAN_SIGNALS.RemoveAt(current_signal_index)
                List_CAN_Signal.Items.RemoveAt(current_signal_list_index)

                ' The grid is refreshed before reselection, so it reflects the shortened signal
                ' list even when no rows remain.
                Update_DataGridBox()

                If List_CAN_Signal.Items.Count > 0 Then
                    If current_signal_list_index = 0 Then
                        List_CAN_Signal.Items(0).Selected = True
                    ElseIf current_signal_list_index = List_CAN_Signal.Items.Count Then
                        List_CAN_Signal.Items(current_signal_list_index - 1).Selected = True
                    Else
                        List_CAN_Signal.Items(current_signal_list_index).Selected = True
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current CAN message, with all its signals, after confirmation. Nothing happens
    ''' when current_can_index is -1, which means no message is selected.
    ''' </summary>
    Private Sub BTN_REMOVE_CAN_MSG_Click(sender As Object, e As EventArgs) Handles BTN_REMOVE_CAN_MSG.Click

        If current_can_index >= 0 Then
            Dim can_message_id As String
            If ID_IS_HEX.Checked = True Then
                ' When the hex option is checked the ID is shown with a "0x" prefix. For example,
                ' ID 256 appears as "0x100"; otherwise it appears as "256".
                can_message_id = "0x" + Hex(CAN_Database(current_can_index).CAN_ID)
            Else
                can_message_id = CAN_Database(current_can_index).CAN_ID.ToString
            End If

            If MessageBox.Show("Are you sure you want to permanently delete CAN Message ID " + can_message_id + " ?", "Delete CAN Message ID", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                ' CAN_Database and List_CAN_Message are removed at the same index, so the two
                ' lists are expected to stay in the same order.
                CAN_Database.RemoveAt(current_can_index)
                List_CAN_Message.Items.RemoveAt(current_can_index)
                If List_CAN_Message.Items.Count > 0 Then
                    ' After a deletion the first remaining message is selected, and
                    ' current_can_index is set to match it.
                    List_CAN_Message.SelectedIndex = 0
                    current_can_index = 0

                Else
                    ' -1 marks "no message". It is the value the guard at the top of this method
                    ' checks, and the displays and the signal list are cleared to match.
                    current_can_index = -1
                    Display_CAN_Message_Info(-1)
                    List_CAN_Signal.Items.Clear()
                    Clear_Object()
                End If
            End If
        End If
    End Sub
End Class
