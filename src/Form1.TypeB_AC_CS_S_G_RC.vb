' Edits the fields of the selected CAN signal through one panel per signal type: the bitmap list
' with its abnormal-value and comment boxes, then the AC, CS, S, G and RC panels. Each
' Update_*_Display method calls Clear_Object, brings its group box in front of gbDummyBox and
' copies fields of the passed signal into the controls. Each change handler returns at once while
' Flag_Clear_Object is True. Otherwise it copies the control's value into current_signal, stores
' current_signal back into CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) and
' calls Update_List_CAN_Signal to refresh the list. So current_signal, current_can_index and
' current_signal_index must already point at the signal being edited. Numeric boxes go through
' HEX_DEC_CHECK and turn yellow with a warning when refused, leaving the stored value unchanged.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Bitmap ListView Editing"


    ''' <summary>
    ''' Only edits to column 2 are stored, and the edited row's index is taken as the bit position.
    ''' CAN_SIGNAL_BIT_POSITION and CAN_SIGNAL_BIT_DESCRIPTION are parallel arrays: entry k of the
    ''' first holds a bit number, and entry k of the second is a two-slot string array whose slot 0
    ''' holds that bit's text.
    ''' </summary>
    Private Sub B_ListView_SubItem_EndEditing(ByVal sender As Object, ByVal e As ListViewEx.SubItemEndEditingEventArgs) Handles B_ListView.SubItemEndEditing
        Dim sig_index As Integer
        Dim temp_description As String
        Dim sig_pos As Integer
        Select Case e.SubItem
            Case Is = 2
                sig_index = B_ListView.Items.IndexOf(e.Item)
                temp_description = e.DisplayText
                ' With no positions yet, both arrays are created with one entry, and ReDim of
                ' (0)(1) gives the inner description array two slots. For example, editing row 3
                ' of an empty signal yields positions {3} and descriptions {{text, Nothing}}.
                If current_signal.CAN_SIGNAL_BIT_POSITION Is Nothing Then
                    ReDim current_signal.CAN_SIGNAL_BIT_POSITION(0)
                    ReDim current_signal.CAN_SIGNAL_BIT_DESCRIPTION(0)
                    ReDim current_signal.CAN_SIGNAL_BIT_DESCRIPTION(0)(1)
                    current_signal.CAN_SIGNAL_BIT_POSITION(0) = sig_index
                    current_signal.CAN_SIGNAL_BIT_DESCRIPTION(0)(0) = temp_description
                Else
                    Try
                        ' Looks up whether this bit already has an entry. Any exception from the
                        ' lookup counts as not found, so a new entry is appended.
                        sig_pos = Array.IndexOf(Of Integer)(current_signal.CAN_SIGNAL_BIT_POSITION, sig_index)
                    Catch ex As Exception
                        sig_pos = -1
                    End Try


                    ' An existing entry keeps its slot and only its text is replaced, so editing
                    ' the same bit twice never adds a duplicate.
                    If sig_pos >= 0 Then
                        current_signal.CAN_SIGNAL_BIT_POSITION(sig_pos) = sig_index
                        current_signal.CAN_SIGNAL_BIT_DESCRIPTION(sig_pos)(0) = temp_description
                    Else
                        ' Both arrays grow by one, because ReDim Preserve uses the old Length as
                        ' the new upper bound. The new last slot then gets a fresh two-slot
                        ' description array. For example, positions {3} followed by an edit of row
                        ' 5 become {3, 5}.
                        ReDim Preserve current_signal.CAN_SIGNAL_BIT_POSITION(current_signal.CAN_SIGNAL_BIT_POSITION.Length)
                        ReDim Preserve current_signal.CAN_SIGNAL_BIT_DESCRIPTION(current_signal.CAN_SIGNAL_BIT_DESCRIPTION.Length)
                        ReDim Preserve current_signal.CAN_SIGNAL_BIT_DESCRIPTION(current_signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(1)
                        current_signal.CAN_SIGNAL_BIT_POSITION(current_signal.CAN_SIGNAL_BIT_POSITION.Length - 1) = sig_index
                        current_signal.CAN_SIGNAL_BIT_DESCRIPTION(current_signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(0) = temp_description
                    End If
                End If
                ' Writing current_signal back into its database slot is what makes the edit
                ' persist. Update_List_CAN_Signal then refreshes that signal's row in the list.
                CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = _
                current_signal
                Update_List_CAN_Signal(current_signal_index, current_signal)
            Case Else
                ' Edits to any other column are not stored.
                Application.DoEvents()
        End Select
    End Sub

    Private Sub B_Abnormal_Conditional_Value_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Abnormal_Conditional_Value.TextChanged
        ' While Flag_Clear_Object is True nothing is stored; the same guard opens every handler
        ' below.
        If Flag_Clear_Object Then Exit Sub
        ' Gray is restored first, so an earlier yellow error mark clears as soon as the text
        ' becomes valid.
        B_Abnormal_Conditional_Value.BackColor = Color.FromArgb(224, 224, 224)
        Dim TEMP_VALUE As Long
        If HEX_DEC_CHECK(B_Abnormal_Conditional_Value.Text, TEMP_VALUE) Then
            Dim temp_max_value As Double
            ' This is the largest raw value the signal's bits can hold: 8 bits give 2^8 - 1 = 255.
            temp_max_value = 2 ^ current_signal.CAN_SIGNAL_BITS - 1
            ' Over-range values are refused and not stored. For a 4-bit signal the limit is 15, so
            ' 16 turns the box yellow.
            If TEMP_VALUE > temp_max_value Then
                MessageBox.Show("Please provide a conditional value between 0 and " _
                                 & temp_max_value.ToString, _
                                "Conditional value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                B_Abnormal_Conditional_Value.BackColor = Color.Yellow
            Else
                current_signal.CAN_FORMULA_DEFAULT_VALUE = TEMP_VALUE
                CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = _
                current_signal
                Update_List_CAN_Signal(current_signal_index, current_signal)
                B_Abnormal_Conditional_Value.BackColor = Color.FromArgb(224, 224, 224)
            End If
        Else
            ' A bare "0X" in either case gets no warning, so the user can go on typing hex digits
            ' after the prefix.
            If B_Abnormal_Conditional_Value.Text.ToUpper.Equals("0X") Then
                Exit Sub
            Else
                MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                B_Abnormal_Conditional_Value.BackColor = Color.Yellow
            End If
        End If
    End Sub

    Private Sub B_Abnormal_Conditional_Description_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Abnormal_Conditional_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_FORMULA_DEFAULT_DESCRIPTION = B_Abnormal_Conditional_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = _
        current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    ''' <summary>
    ''' Both the bitmap panel's comment box and each type panel's comment box write the same
    ''' Signal_Comment field.
    ''' </summary>
    Private Sub B_Comment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = B_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "AC Signal Update and processing"


    ''' <summary>
    ''' Setting AC_Comment.Text raises AC_Comment_TextChanged, which writes the text back into
    ''' current_signal unless Flag_Clear_Object is True.
    ''' </summary>
    Private Sub Update_AC_Display(ByVal temp_signal As CAN_SIGNAL)
        Me.Clear_Object()
        ' The type's group box comes to the front and gbDummyBox goes behind; every other display
        ' method below swaps panels the same way.
        gbTypeAC.BringToFront()
        gbDummyBox.SendToBack()
        AC_Comment.Text = temp_signal.Signal_Comment
    End Sub


    Private Sub AC_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AC_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = AC_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = _
                 current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "CS Signal Update and processing"

    Private Sub Update_CS_Display(ByVal temp_signal As CAN_SIGNAL)
        Me.Clear_Object()
        gbTypeCS.BringToFront()
        gbDummyBox.SendToBack()
        ' txtCS_Method edits CAN_SIGNAL_Formula, the same field that RC_Formula edits for RC
        ' signals.
        txtCS_Method.Text = temp_signal.CAN_SIGNAL_Formula
        CS_Comment.Text = temp_signal.Signal_Comment
    End Sub

    Private Sub txtCS_Method_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCS_Method.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_SIGNAL_Formula = txtCS_Method.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub CS_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CS_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = CS_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "S Signal Update and Processing"

    Private Sub Update_S_Display(ByVal temp_signal As CAN_SIGNAL)
        Me.Clear_Object()
        gbTypeS.BringToFront()
        gbDummyBox.SendToBack()
        S_Comment.Text = temp_signal.Signal_Comment
    End Sub

    Private Sub S_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles S_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = S_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)

    End Sub

#End Region

#Region "G Signal Update and Processing"

    Private Sub Update_G_Display(ByVal temp_signal As CAN_SIGNAL)
        Me.Clear_Object()
        gbTypeG.BringToFront()
        gbDummyBox.SendToBack()

        ' When there is no general description, G_Description is not set here.
        If temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION IsNot Nothing Then
            G_Description.Text = ""
            Dim i As Integer
            For i = 0 To temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION.Length - 1
                If temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION(i).Equals(Chr(10)) Then
                    G_Description.Text &= vbCrLf
                Else
                    G_Description.Text &= temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION(i)
                End If
            Next i
            G_Description.Text = temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION
        End If

        G_Comment.Text = current_signal.Signal_Comment

    End Sub

    ''' <summary>
    ''' The whole multi-line text is stored unchanged as CAN_GENERAL_DEFAULT_DESCRIPTION.
    ''' </summary>
    Private Sub G_Description_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_GENERAL_DEFAULT_DESCRIPTION = G_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub G_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = G_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

#End Region

#Region "RC Signal Display and Processing"

    Private Sub Update_RC_Display(ByVal temp_signal As CAN_SIGNAL)
        Me.Clear_Object()
        gbTypeRC.BringToFront()
        gbDummyBox.SendToBack()
        RC_Formula.Text = temp_signal.CAN_SIGNAL_Formula
        RC_Unit.Text = temp_signal.CAN_SIGNAL_UNIT
        ' DATA_IS_HEX chooses the number format shown. An interval of 255 appears as "0x" &
        ' Hex(255) = "0xFF" when it is checked, and as "255" otherwise.
        If Me.DATA_IS_HEX.Checked = True Then
            RC_Interval.Text = "0x" & Hex(temp_signal.ROLLING_COUNTER_INTERVAL)
        Else
            RC_Interval.Text = temp_signal.ROLLING_COUNTER_INTERVAL.ToString
        End If

        ' The conditional value and description are filled only when a description exists;
        ' otherwise both boxes are not set here.
        If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then

            RC_Conditional_Description.Text = temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION
            If Me.DATA_IS_HEX.Checked = True Then
                RC_Conditional_Value.Text = "0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)
            Else
                RC_Conditional_Value.Text = temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString
            End If
        End If
        RC_Comment.Text = temp_signal.Signal_Comment
    End Sub

    ''' <summary>
    ''' Unlike the bitmap panel's version, a blank box stores 0. The signal is also written back at
    ''' the end when input is refused; current_signal then still holds its previous value.
    ''' </summary>
    Private Sub RC_Conditional_Value_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC_Conditional_Value.TextChanged
        If Flag_Clear_Object Then Exit Sub
        RC_Conditional_Value.BackColor = Color.FromArgb(224, 224, 224)
        Dim TEMP_VALUE As Long
        ' Because of Trim, a box holding only spaces also counts as blank and stores 0.
        If Trim(RC_Conditional_Value.Text) = "" Then
            current_signal.CAN_FORMULA_DEFAULT_VALUE = 0
        Else
            If HEX_DEC_CHECK(RC_Conditional_Value.Text, TEMP_VALUE) Then
                Dim temp_max_value As Double
                ' This is the same limit as for the abnormal value, 2^bits - 1; for example, 12
                ' bits give 4095.
                temp_max_value = 2 ^ current_signal.CAN_SIGNAL_BITS - 1
                If TEMP_VALUE > temp_max_value Then
                    MessageBox.Show("Please provide a conditional value between 0 and " & _
                                       temp_max_value.ToString, _
                                       "Conditional value out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    RC_Conditional_Value.BackColor = Color.Yellow
                Else
                    RC_Conditional_Value.BackColor = Color.FromArgb(224, 224, 224)
                    current_signal.CAN_FORMULA_DEFAULT_VALUE = TEMP_VALUE
                End If
            Else
                ' Returns before the write-back at the end, so "0X" alone changes nothing.
                If RC_Conditional_Value.Text.ToUpper.Equals("0X") Then
                    Exit Sub
                Else
                    MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    RC_Conditional_Value.BackColor = Color.Yellow
                End If
            End If
        End If
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    ''' <summary>
    ''' The formula text is stored as typed; nothing here checks it.
    ''' </summary>
    Private Sub RC_Formula_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC_Formula.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_SIGNAL_Formula = RC_Formula.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub RC_Unit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC_Unit.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_SIGNAL_UNIT = RC_Unit.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub RC_Conditional_Description_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC_Conditional_Description.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.CAN_FORMULA_DEFAULT_DESCRIPTION = RC_Conditional_Description.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    Private Sub RC_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RC_Comment.TextChanged
        If Flag_Clear_Object Then Exit Sub
        current_signal.Signal_Comment = RC_Comment.Text
        CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
        Update_List_CAN_Signal(current_signal_index, current_signal)
    End Sub

    ''' <summary>
    ''' On success the interval is stored and written back. On refusal, nothing is written and the
    ''' box turns yellow.
    ''' </summary>
    Private Sub RC_Interval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC_Interval.TextChanged
        If Flag_Clear_Object Then Exit Sub
        RC_Interval.BackColor = Color.FromArgb(224, 224, 224)
        Dim temp_value As Long
        ' A value outside Integer range is refused like text that does not parse.
        If HEX_DEC_CHECK(RC_Interval.Text, temp_value) AndAlso Integer.MinValue <= temp_value AndAlso temp_value <= Integer.MaxValue Then
            ' CInt cannot overflow here because the range test above has already passed. A parsed
            ' 3000000000 exceeds Integer.MaxValue (2147483647) and goes to the warning branch
            ' instead.
            current_signal.ROLLING_COUNTER_INTERVAL = CInt(temp_value)
            CAN_Database(current_can_index).CAN_SIGNALS(current_signal_index) = current_signal
            Update_List_CAN_Signal(current_signal_index, current_signal)
            RC_Interval.BackColor = Color.FromArgb(224, 224, 224)
        Else
            ' As in the other numeric boxes, a bare hex prefix returns quietly and keeps the
            ' stored interval.
            If RC_Interval.Text.ToUpper.Equals("0X") Then
                Exit Sub
            Else
                MessageBox.Show("Please provide integer value or hexdecimal value with ""0X"" or ""h"" notation", "Invalid Numeric Value", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                RC_Interval.BackColor = Color.Yellow
            End If
        End If

    End Sub

#End Region

End Class
