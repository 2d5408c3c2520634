' Event handlers on the main form for editing the CAN message list and the detail panels of the
' selected signal. Message buttons open a CAN_ID_Configure dialog and write its result into
' CAN_Database at current_can_index, refusing IDs that Check_Multiple_CAN_ID reports as taken.
' Each signal type has its own panel (V value table, F formula, B bit list), shown by an
' Update_*_Display routine that brings its group box to the front. Edits in a panel go into
' current_signal, which is then stored back at
' CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) and redrawn through
' Update_List_CAN_Signal. Those handlers therefore rely on current_can_index, current_signal and
' current_signal_index already pointing at the signal on screen, and they do nothing while
' Flag_Clear_Object is set.
Imports ListViewEx
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Main CAN ID Form"

    ''' <summary>
    ''' Edits the selected message in a dialog and writes it back only if its ID passes the
    ''' duplicate check. If the user answers No to the duplicate prompt, the jump to Exit_Loop skips
    ''' the refresh below. A Cancel in the dialog still goes through the refresh with the unchanged
    ''' entry.
    ''' </summary>
    Private Sub BTN_UPDATE_CAN_MSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UPDATE_CAN_MSG.Click
        If current_can_index < 0 Then Exit Sub


        ' The dialog gets the same ID and data notations as the main form's two check boxes.
        Dim Temp_ID_Config As New CAN_ID_Configure

        If ID_IS_HEX.Checked = True Then
            Temp_ID_Config.IDisHex = True
        Else : Temp_ID_Config.IDisHex = False
        End If

        If DATA_IS_HEX.Checked = True Then
            Temp_ID_Config.DataisHex = True
        Else : Temp_ID_Config.DataisHex = False
        End If

        ' The dialog works on temp_message and not on the database slot. The database changes only
        ' when the assignment after the duplicate check runs.
        Temp_ID_Config.temp_message = CAN_Database(current_can_index)

ReShowDialog:
        ' The dialog is shown again with the rejected temp_message still in it, so the user can
        ' correct the ID without retyping the other fields.
        If Temp_ID_Config.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Modify the information back to the CAN database
            If Check_Multiple_CAN_ID(Temp_ID_Config.temp_message) = True Then
                Dim sResult As DialogResult = MessageBox.Show("CAN Message ID of " & Temp_ID_Config.temp_message.CAN_ID.ToString & "(0x" & Hex(Temp_ID_Config.temp_message.CAN_ID) & ") has been existing in the database, Do you wish to modify the CAN ID ? or otherwise changes would not be executed.", "Existing CAN Message ID found", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If sResult = Windows.Forms.DialogResult.Yes Then
                    GoTo ReShowDialog
                Else
                    GoTo Exit_Loop
                End If
            End If
            CAN_Database(current_can_index) = Temp_ID_Config.temp_message
        End If

        '  Naturally, update the CAN Database data, and don't forget updating the MainForm List_CAN_Message.Text
        Display_CAN_Message_Info(current_can_index)
        ' Refreshes the list entry's text, because the dialog may have renamed the message.
        List_CAN_Message.Items(current_can_index) = CAN_Database(current_can_index).CAN_NAME
        ' Rebuilds the data grid for the entry's DLC, which the dialog may have changed.
        Fill_DataGridView_DLC(data_notation_idx, CAN_Database(current_can_index).CAN_DLC)
        Update_DataGridBox()
Exit_Loop:
    End Sub

    ''' <summary>
    ''' Adds a message made in CAN_ID_Configure, refusing an ID that the database holds already,
    ''' and selects it.
    ''' </summary>
    Private Sub BTN_ADD_CAN_MSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ADD_CAN_MSG.Click
        Dim Temp_ID_Config As New CAN_ID_Configure
        Temp_ID_Config.IDisHex = ID_IS_HEX.Checked
        Temp_ID_Config.DataisHex = DATA_IS_HEX.Checked
        ' Starts the dialog from an initialized, empty message rather than a copy of the selected
        ' one.
        Temp_ID_Config.temp_message.Initialize()

        ' With -1 Check_Multiple_CAN_ID compares the new message with every message.
        Dim selected_can_index As Integer = current_can_index
        current_can_index = -1
        ' Each pass reopens the dialog with the previous entries. The loop ends on Cancel, on a
        ' successful add, or when the user declines to change a duplicate ID.
        While Temp_ID_Config.ShowDialog = Windows.Forms.DialogResult.OK
            If Check_Multiple_CAN_ID(Temp_ID_Config.temp_message) = False Then
                CAN_Database.Add(Temp_ID_Config.temp_message)
                List_CAN_Message.Items.Add(Temp_ID_Config.temp_message.CAN_NAME)
                ' Selecting the new last entry makes it the current message in the list.
                List_CAN_Message.SelectedIndex = List_CAN_Message.Items.Count - 1
                ' Returning here skips the restore of current_can_index at the end. The selection
                ' just made decides which message is current.
                Exit Sub
            End If
            If MessageBox.Show("CAN Message ID of " & Temp_ID_Config.temp_message.CAN_ID.ToString & "(0x" & Hex(Temp_ID_Config.temp_message.CAN_ID) & ") has been existing in the database, Do you wish to modify the CAN ID ? or otherwise the message would not be added.", "Existing CAN Message ID found", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                Exit While
            End If
        End While
        ' Reached only after Cancel or a declined duplicate, so the earlier selection becomes
        ' current again.
        current_can_index = selected_can_index
    End Sub

    Private Sub BTN_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Browse.Click
        ' With no message selected there is nothing to browse.
        If current_can_index < 0 Then Exit Sub
        Dim browse As New Browse_CAN_Message
        ' Opens a viewer for the selected message that uses the main form's hex settings for IDs
        ' and data.
        browse.CAN_Message = CAN_Database(current_can_index)
        browse.ID_IS_HEX.Checked = ID_IS_HEX.Checked
        browse.DATA_IS_HEX.Checked = DATA_IS_HEX.Checked
        browse.ShowDialog()
    End Sub

    Private Sub ID_IS_HEX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ID_IS_HEX.CheckedChanged
        ' Redraws the message fields in the new ID notation.
        Display_CAN_Message_Info(current_can_index)
    End Sub

    ''' <summary>
    ''' Redraws the signal rows, then the open type panel through the signal selection.
    ''' </summary>
    Private Sub DATA_IS_HEX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATA_IS_HEX.CheckedChanged
        If current_can_index < 0 Then Exit Sub
        ' Relies on row i of List_CAN_Signal matching CAN_SIGNALS(i) of the current message.
        For i As Integer = 0 To List_CAN_Signal.Items.Count - 1
            Update_List_CAN_Signal(i, CAN_Database(current_can_index).CAN_SIGNALS(i))
        Next
        List_CAN_Signal_SelectedIndexChanged(sender, e)
    End Sub

#End Region


#Region "Insert signal"

    Private Sub BTN_Next_Signal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DOWN.Click

        ' Only the first selected row counts. On the last row nothing happens.
        If List_CAN_Signal.SelectedIndices.Count > 0 Then
            If List_CAN_Signal.SelectedIndices(0) < List_CAN_Signal.Items.Count - 1 Then
                List_CAN_Signal.Items(List_CAN_Signal.SelectedIndices(0) + 1).Selected = True
            End If
        End If
    End Sub

    Private Sub BTN_Insert_Signal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Insert_Signal.Click
        ' A signal can only be inserted when a message is selected in List_CAN_Message.
        If List_CAN_Message.SelectedIndex < 0 Then Exit Sub

        ' Flag read elsewhere while the new signal's name is being entered.
        isInsert_Signal = True

        ' Clears the signal edit boxes and the type choice so the new signal starts blank.
        TB_Signal_Name.Text = ""
        TB_Signal_Start_Bit.Text = ""
        TB_Signal_Bit_Length.Text = ""
        TB_Signal_Startup_Value.Text = ""

        CB_Signal_Type.SelectedIndex = -1

        Dim Temp_Signal As New CAN_SIGNAL
        Temp_Signal.Initialize()
        ' Add returns the new signal's position, which is its index and the text of column 0 of
        ' its row.
        Dim SignalIdx As Integer = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS.Add(Temp_Signal)

        ' Add new ListViewItem = List_CAN_Signal
        Dim row(6) As String
        ' The row columns are the index, name, start bit, bit count, startup value and type, all
        ' taken from the freshly initialized signal.
        row(0) = SignalIdx.ToString
        row(1) = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS(SignalIdx).CAN_SIGNAL_NAME
        row(2) = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS(SignalIdx).CAN_SIGNAL_LSB.ToString
        row(3) = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS(SignalIdx).CAN_SIGNAL_BITS.ToString
        row(4) = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS(SignalIdx).CAN_SIGNAL_STARTUP_VALUE.ToString
        row(5) = CAN_Database(List_CAN_Message.SelectedIndex).CAN_SIGNALS(SignalIdx).CAN_SIGNAL_TYPE
        ' Covers the type panels, because the new signal has no type yet.
        gbDummyBox.BringToFront()
        Dim SignalItem As New ListViewItem(row)
        List_CAN_Signal.Items.Add(SignalItem)
        ' Finds the row's position so it can be selected and scrolled into view.
        Dim LastIndex As Integer = List_CAN_Signal.Items.IndexOf(SignalItem)
        List_CAN_Signal.Items(LastIndex).Selected = True
        List_CAN_Signal.EnsureVisible(LastIndex)
        List_CAN_Signal.Refresh()

        ' Opens TB_Signal_Name over the name column (1) of the new row so the name can be typed
        ' straight away.
        List_CAN_Signal.StartEditingList(TB_Signal_Name, SignalItem, 1)

    End Sub

    Private Sub BTN_Previous_Signal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UP.Click
        If List_CAN_Signal.SelectedIndices.Count > 0 Then
            ' On the first row nothing happens.
            If List_CAN_Signal.SelectedIndices(0) > 0 Then
                List_CAN_Signal.Items(List_CAN_Signal.SelectedIndices(0) - 1).Selected = True
            End If
        End If
    End Sub

#End Region


#Region "Type V Modifications"
    ''' <summary>
    ''' Fills the value-table panel with one row for each raw value the signal can hold. For
    ''' example, 3 bits gives 2 ^ 3 - 1 = 7 as the upper bound, so rows 0 to 7 appear. Those rows
    ''' read 0x0 to 0x7 when DATA_IS_HEX is checked. The row count doubles with each bit, so 16 bits
    ''' already gives 65536 rows.
    ''' </summary>
    Private Sub Update_V_Display(ByVal temp_signal As CAN_SIGNAL)
        Clear_Object()
        gbTypeV.BringToFront()
        gbDummyBox.SendToBack()

        '* Push the information to the list
        For I As Integer = 0 To 2 ^ temp_signal.CAN_SIGNAL_BITS - 1
            ' Three columns: column 0 stays empty, column 1 holds the raw value and column 2 holds
            ' its description.
            Dim SignalValue(2) As String
            If DATA_IS_HEX.Checked = True Then
                SignalValue(1) = "0x" & Hex(I)
            Else
                SignalValue(1) = I.ToString
            End If
            If temp_signal.CAN_SIGNAL_VALUE Is Nothing = False Then
                ' The value is converted to Int64 so it matches the Long elements of
                ' CAN_SIGNAL_VALUE. Array.IndexOf compares boxed values with Equals, so an Integer
                ' would never match a Long.
                Dim ValueIdx As Integer = Array.IndexOf(temp_signal.CAN_SIGNAL_VALUE, Convert.ToInt64(I))
                ' A value with no entry in CAN_SIGNAL_VALUE gets an empty description cell.
                If ValueIdx >= 0 Then
                    ' The "undefined value" placeholder is shown as an empty cell.
                    If temp_signal.CAN_SIGNAL_VALUE_DESCRIPTION(ValueIdx).Equals("undefined value") = True Then
                        SignalValue(2) = ""
                    Else
                        SignalValue(2) = temp_signal.CAN_SIGNAL_VALUE_DESCRIPTION(ValueIdx)
                    End If
                End If
            End If
            Dim SignalItem As New ListViewItem(SignalValue)
            V_ListView.Items.Add(SignalItem)
        Next

        ' *Then fulfill THE ABNORMAL Value and Description if necessary
        If temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
            V_Abnormal_Conditional_Description.Text = temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION
            If DATA_IS_HEX.Checked = True Then
                V_Abnormal_Conditional_Value.Text = "0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)
            Else
                V_Abnormal_Conditional_Value.Text = temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString
            End If
        End If
        V_Default_Conditional_Value_Description.Text = temp_signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION

        V_Comment.Text = temp_signal.Signal_Comment

    End Sub

    Private Sub V_Description_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles V_Description.KeyDown
        ' Enter commits the edit and moves the editor to the next row, so descriptions can be
        ' typed one row after another.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If V_ListView.SelectedIndices.Count > 0 Then
                ' Builds end-editing arguments by hand for column 2 with the typed text, not
                ' cancelled, and runs the same commit code as a normal end of editing.
                Dim temp_e As New SubItemEndEditingEventArgs(V_ListView.Items(V_ListView.SelectedIndices(0)), 2, V_Description.Text, False)
                V_listView_SubItem_EndEditing(sender, temp_e)
                ' Lets pending window messages run before the selection moves.
                Application.DoEvents()

                ' On the last row the edit is committed but the editor does not move on.
                If V_ListView.SelectedIndices(0) >= 0 And V_ListView.SelectedIndices(0) < V_ListView.Items.Count - 1 Then
                    V_ListView.Items(V_ListView.SelectedIndices(0) + 1).Selected = True
                    V_ListView.EnsureVisible(V_ListView.SelectedIndices(0))
                    V_ListView.Refresh()
                    V_ListView.StartEditing(V_Description, V_ListView.Items(V_ListView.SelectedIndices(0)), 2)

                End If
            End If
        End If
    End Sub

    Private Sub V_ListView_Sub_ItemClick(ByVal sender As Object, ByVal e As ListViewEx.SubItemEventArgs) Handles V_ListView.SubItemClicked
        ' Only the description column (2) can be edited. Clicks on the value column do nothing.
        If e.SubItem = 2 Then
            V_ListView.StartEditing(V_Description, e.Item, e.SubItem)
        Else : Exit Sub
        End If
    End Sub

    ' * Event Handlers to handle
    Private Sub V_listView_SubItem_EndEditing(ByVal sender As Object, ByVal e As ListViewEx.SubItemEndEditingEventArgs) Handles V_ListView.SubItemEndEditing


        ' Rebuilds both arrays from every row of the table, so they always have one entry per
        ' possible raw value.
        Dim SignalValueDescription(V_ListView.Items.Count - 1) As String
        Dim SignalValue(V_ListView.Items.Count - 1) As Long

        For I As Integer = 0 To V_ListView.Items.Count - 1
            ' The raw value is the row index, because Update_V_Display adds rows for 0, 1, 2 and
            ' so on in order.
            SignalValue(I) = I


            ' The edited row takes its text from e.DisplayText rather than from its cell. Empty
            ' text becomes the "undefined value" placeholder that Update_V_Display shows as blank.
            ' For example, with 2 bits and "ON" typed on row 1, the values are {0,1,2,3}. The
            ' descriptions are {"undefined value","ON","undefined value","undefined value"}.
            If V_ListView.Items(I).Equals(e.Item) Then

                If e.DisplayText = "" Then
                    SignalValueDescription(I) = "undefined value"
                Else : SignalValueDescription(I) = e.DisplayText
                End If
            Else
                If V_ListView.Items(I).SubItems(2).Text.Equals("") Then
                    SignalValueDescription(I) = "undefined value"
                Else : SignalValueDescription(I) = V_ListView.Items(I).SubItems(2).Text
                End If

            End If
        Next
        ' *Push SignalValueDescription, SignalValue to                          CAN Database
        '   && CAN SIGNAL List_SIGNAL
        current_signal.CAN_SIGNAL_VALUE_DESCRIPTION = SignalValueDescription
        current_signal.CAN_SIGNAL_VALUE = SignalValue
        ' Stores the updated signal in the current message, then redraws its row in the signal
        ' list.
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)

    End Sub

    Private Sub V_Abnormal_Conditional_Value_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles V_Abnormal_Conditional_Value.TextChanged
        ' Does nothing while Flag_Clear_Object is set.
        If Flag_Clear_Object Then Exit Sub
        ' Resets the gray background before validating, so an earlier yellow warning goes away
        ' once the text is valid.
        V_Abnormal_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Dim result As Long
        ' HEX_DEC_CHECK parses the text into result. The hex notations it accepts are the ones
        ' named in the message below.
        If HEX_DEC_CHECK(V_Abnormal_Conditional_Value.Text, result) = True Then
            ' The highest raw value the signal can carry is 2 ^ bits - 1. For 8 bits that is 255,
            ' so "0x100" (256) is refused and the box turns yellow.
            Dim bit_value As Double = 2 ^ current_signal.CAN_SIGNAL_BITS - 1
            If result > bit_value Then
                MessageBox.Show("Please provide a conditional value between 0 and " & bit_value.ToString, "Conditional value out of range", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                V_Abnormal_Conditional_Value.BackColor = Color.Yellow
            Else
                V_Abnormal_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
                current_signal.CAN_FORMULA_DEFAULT_VALUE = result
            End If
        Else
            ' A bare "0x" is treated as hex still being typed. It returns without a message and
            ' without storing anything.
            If V_Abnormal_Conditional_Value.Text.ToUpper.Equals("0X") = True Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            V_Abnormal_Conditional_Value.BackColor = Color.Yellow
        End If

        ' Also runs after a rejected value. In that case current_signal keeps its previous
        ' CAN_FORMULA_DEFAULT_VALUE, and only that old value is stored.
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal

        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    ''' <summary>
    ''' The V, F and B panels all write the same CAN_FORMULA_DEFAULT_DESCRIPTION and
    ''' CAN_FORMULA_DEFAULT_VALUE fields. Each keystroke stores the whole signal and redraws its
    ''' list row.
    ''' </summary>
    Private Sub V_Abnormal_Conditional_Description_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles V_Abnormal_Conditional_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_FORMULA_DEFAULT_DESCRIPTION = V_Abnormal_Conditional_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub V_Default_Conditional_Description_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles V_Default_Conditional_Value_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        ' Text used for raw values that have no entry of their own in the table.
        current_signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = V_Default_Conditional_Value_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub V_Comment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles V_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        ' The V and F panels write the same Signal_Comment field.
        current_signal.Signal_Comment = V_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "Type F Modifications"
    ''' <summary>
    ''' Shows the formula panel and fills its formula, unit and comment. The conditional value and
    ''' description are only filled when a default description exists, as in the V panel.
    ''' </summary>
    Private Sub Update_F_Display(ByVal temp_signal As CAN_SIGNAL)
        Clear_Object()
        gbTypeF.BringToFront()
        gbDummyBox.SendToBack()

        F_Formula.Text = temp_signal.CAN_SIGNAL_Formula
        F_UNIT.Text = temp_signal.CAN_SIGNAL_UNIT
        If temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
            F_Conditional_Description.Text = temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION
            If DATA_IS_HEX.Checked = True Then
                ' The conditional value follows the data notation: hex with a "0x" prefix, or
                ' decimal.
                F_Conditional_Value.Text = "0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)
            Else
                F_Conditional_Value.Text = temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString
            End If

        End If
        F_Comment.Text = current_signal.Signal_Comment
    End Sub


    Private Sub F_Conditional_Value_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Conditional_Value.TextChanged
        If Flag_Clear_Object Then Exit Sub
        F_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Dim result As Long
        ' Same validation as the V panel's abnormal value: the value must parse and must not
        ' exceed 2 ^ bits - 1 for the signal's bit count.
        If HEX_DEC_CHECK(F_Conditional_Value.Text, result) = True Then
            Dim bit_value As Double = 2 ^ current_signal.CAN_SIGNAL_BITS - 1
            If result > bit_value Then
                MessageBox.Show("Please provide a conditional value between 0 and " & bit_value.ToString, "Conditional value out of range", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                F_Conditional_Value.BackColor = Color.Yellow
            Else
                F_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
                current_signal.CAN_FORMULA_DEFAULT_VALUE = result
            End If
        Else
            ' A bare "0x" counts as input still being typed and is neither reported nor stored.
            If F_Conditional_Value.Text.ToUpper.Equals("0X") = True Then Exit Sub
            MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            F_Conditional_Value.BackColor = Color.Yellow
        End If

        ' Also runs when the value was rejected, so the previously accepted value is stored again.
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal

        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub F_Formula_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Formula.TextChanged
        If Flag_Clear_Object Then Exit Sub
        ' The formula text is stored on every keystroke without any check here.
        current_signal.CAN_SIGNAL_Formula = F_Formula.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub F_Unit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_UNIT.TextChanged
        If Flag_Clear_Object Then Exit Sub
        ' The unit is stored as typed.
        current_signal.CAN_SIGNAL_UNIT = F_UNIT.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub F_Conditional_Description_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Conditional_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_FORMULA_DEFAULT_DESCRIPTION = F_Conditional_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub F_Comment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = F_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "Type B Modifications"
    ''' <summary>
    ''' Lists one row per bit, B0 up to B(bits - 1). A bit's description comes from
    ''' CAN_SIGNAL_BIT_DESCRIPTION at the same position that the bit number has in
    ''' CAN_SIGNAL_BIT_POSITION.
    ''' </summary>
    Private Sub Update_B_Display(ByVal temp_signal As CAN_SIGNAL)
        Clear_Object()
        gbTypeB.BringToFront()
        gbDummyBox.SendToBack()

        For I As Integer = 0 To temp_signal.CAN_SIGNAL_BITS - 1

            Dim BIT_IDX As Integer
            ' If the lookup throws, for example when CAN_SIGNAL_BIT_POSITION is Nothing, the bit
            ' counts as having no description.
            Try
                BIT_IDX = Array.IndexOf(temp_signal.CAN_SIGNAL_BIT_POSITION, I)
            Catch ex As Exception
                BIT_IDX = -1
            End Try

            If BIT_IDX >= 0 Then
                Dim SignalValue(2) As String

                SignalValue(0) = ""
                SignalValue(1) = "B" & I.ToString
                ' Only the first element of the bit's description is shown. For example, positions
                ' {0, 3} with 4 bits give descriptions on B0 (entry 0) and B3 (entry 1). B1 and B2
                ' stay blank.
                SignalValue(2) = temp_signal.CAN_SIGNAL_BIT_DESCRIPTION(BIT_IDX)(0)
                Dim SignalItem As New ListViewItem(SignalValue)
                B_ListView.Items.Add(SignalItem)
            Else
                Dim SignalValue(2) As String

                SignalValue(0) = ""
                SignalValue(1) = "B" & I.ToString
                SignalValue(2) = ""

                Dim SignalItem As New ListViewItem(SignalValue)
                B_ListView.Items.Add(SignalItem)
            End If
        Next

        ' &* Abnormal Value
        ' *Then fulfill THE ABNORMAL Value and Description if necessary
        If temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
            B_Abnormal_Conditional_Description.Text = temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION
            If DATA_IS_HEX.Checked = True Then
                B_Abnormal_Conditional_Value.Text = "0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)
            Else
                B_Abnormal_Conditional_Value.Text = temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString
            End If
        End If
        B_Comment.Text = temp_signal.Signal_Comment

    End Sub

#End Region

    Private Sub B_Description_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B_Description.KeyDown
        ' Enter commits the typed bit description through B_ListView_SubItem_EndEditing. Unlike
        ' the V panel, the editor does not move on to the next row.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If B_ListView.SelectedIndices.Count > 0 Then
                Dim temp_e As New ListViewEx.SubItemEndEditingEventArgs(B_ListView.Items(B_ListView.SelectedIndices(0)), 2, B_Description.Text, False)
                B_ListView_SubItem_EndEditing(sender, temp_e)
            End If
        End If
    End Sub


    Private Sub B_ListView_SubItem_Clicked(ByVal sender As Object, ByVal e As ListViewEx.SubItemEventArgs) Handles B_ListView.SubItemClicked
        ' Only the description column (2) opens the editor. Other columns just let pending window
        ' messages run.
        Select Case e.SubItem
            Case 2
                B_ListView.StartEditing(B_Description, e.Item, e.SubItem)
            Case Else : Application.DoEvents()
        End Select

    End Sub


End Class
