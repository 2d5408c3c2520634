' Keeps the signal list in step with the selected message and shows the editor panel for the
' selected signal's type. Choosing a message sets current_can_index and fills List_CAN_Signal from
' CAN_Database; the handler then selects the first row, and the signal-selection handler loads
' current_signal and picks its type in CB_Signal_Type. Changing the combo's selection brings up
' that type's panel. Sorting a column also reorders that message's CAN_SIGNALS, so a row's
' position stays equal to its signal's index. gbDummyBox covers the type panels whenever no
' message, signal or known type is selected.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub List_CAN_Message_SelectedIndexChanged(sender As Object, e As EventArgs) Handles List_CAN_Message.SelectedIndexChanged
        ' The blank box goes in front before anything else, so an empty message or a failed lookup
        ' never leaves the previous signal's panel showing.
        gbDummyBox.BringToFront()
        current_can_index = List_CAN_Message.SelectedIndex
        If current_can_index = -1 Then Exit Sub

        Display_CAN_Message_Info(current_can_index)

        ' data_notation_idx is passed through unchanged to the DLC grid, together with the
        ' message's CAN_DLC.
        Fill_DataGridView_DLC(data_notation_idx, Me.CAN_Database.Item(current_can_index).CAN_DLC)

        List_CAN_Signal.Items.Clear()
        Dim item As ListViewItem
        For i As Integer = 0 To Me.CAN_Database.Item(current_can_index).CAN_SIGNALS.Count - 1
            ' The six cells are the position, name, LSB, bit count, startup value and type label;
            ' the position in cell 0 is what the column-sort handler reads to map rows back to
            ' signals.
            Dim row(5) As String
            row(0) = i.ToString
            row(1) = Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_NAME
            If DATA_IS_HEX.Checked Then
                ' Hex() gives uppercase digits without a prefix, e.g. an LSB of 26 shows as
                ' "0x1A".
                row(2) = "0x" & Hex(Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_LSB)
                row(3) = "0x" & Hex(Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_BITS)
                row(4) = "0x" & Hex(Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_STARTUP_VALUE)
            Else
                row(2) = Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_LSB.ToString
                row(3) = Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_BITS.ToString
                row(4) = Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_STARTUP_VALUE.ToString
            End If
            ' A type code not listed here leaves row(5) as Nothing, so that row's type cell shows
            ' empty.
            Select Case Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(i).CAN_SIGNAL_TYPE
                Case "V" : row(5) = "V - Value"
                Case "F" : row(5) = "F - Formulae"
                Case "B" : row(5) = "B - Bitwise"
                Case "RC" : row(5) = "RC - Rolling Counter"
                Case "AC" : row(5) = "AC - Alive Counter"
                Case "CS" : row(5) = "CS - Checksums"
                Case "G" : row(5) = "G - General"
                Case "S" : row(5) = "S - Spare"
            End Select
            item = New ListViewItem(row)
            List_CAN_Signal.Items.Add(item)
        Next i

        If List_CAN_Signal.Items.Count > 0 Then
            ' Selecting the first row raises List_CAN_Signal_SelectedIndexChanged, which loads
            ' current_signal and sends the blank box back.
            List_CAN_Signal.Items(0).Selected = True
        End If
    End Sub

    Private Sub List_CAN_Signal_ColumnClicked(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles List_CAN_Signal.ColumnClick
        Dim new_sorting_column As ColumnHeader = List_CAN_Signal.Columns(e.Column)
        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder

        ' m_SortingColumn only holds the direction marker. The first click on any column sorts
        ' ascending, and every later click flips the direction, whichever column is clicked.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            m_SortingColumn = New ColumnHeader
            sort_order = Windows.Forms.SortOrder.Ascending
        Else
            If m_SortingColumn.Text.StartsWith("> ") Then
                ' Reverse the current sort direction.
                sort_order = Windows.Forms.SortOrder.Descending
            Else
                ' Sort ascending.
                sort_order = Windows.Forms.SortOrder.Ascending
            End If
        End If

        ' Display the new sort order.
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> "
        Else
            m_SortingColumn.Text = "< "
        End If


        ' Create a comparer.
        List_CAN_Signal.ListViewItemSorter = New clsListviewSorter(e.Column, sort_order)
        ' Sort.
        List_CAN_Signal.Sort()
        ' Each row's cell 0 still holds its signal's index from before the sort. For example, rows
        ' reading 2, 0, 1 collect [S2, S0, S1], are renumbered 0, 1, 2, and CAN_SIGNALS becomes
        ' [S2, S0, S1].
        Dim signal_list As New ArrayList
        For i As Integer = 0 To List_CAN_Signal.Items.Count - 1
            signal_list.Add(Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(Convert.ToInt32(List_CAN_Signal.Items(i).SubItems(0).Text)))
            List_CAN_Signal.Items(i).SubItems(0).Text = i.ToString
        Next i
        ' The write-back runs in its own loop after all reads. Writing inside the first loop would
        ' overwrite entries that later rows still point to by their old index.
        For j As Integer = 0 To signal_list.Count - 1
            Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(j) = signal_list(j)
        Next j
        ' Clearing the sorter means later row additions and edits keep their positions instead of
        ' being sorted again.
        List_CAN_Signal.ListViewItemSorter = Nothing
        ' The selected row has moved: the current signal is taken from it again.
        List_CAN_Signal_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub List_CAN_Signal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles List_CAN_Signal.SelectedIndexChanged
        If List_CAN_Signal.SelectedIndices.Count = 0 Then Exit Sub

        If List_CAN_Signal.SelectedIndices.Count > 0 AndAlso List_CAN_Signal.SelectedIndices(0) >= 0 Then

            ' The row position is used directly as the signal index. This relies on the list order
            ' matching CAN_SIGNALS, which the column-sort handler keeps true.
            Me.current_signal_list_index = Me.List_CAN_Signal.SelectedIndices(0)
            Me.current_signal_index = Me.current_signal_list_index
            Me.current_signal = Me.CAN_Database.Item(current_can_index).CAN_SIGNALS(current_signal_index)
            Update_DataGridBox()

            gbDummyBox.SendToBack()

            ' The combo's order puts AC at 3 and RC at 4. If the combo already holds the wanted
            ' index, setting it again raises no change event, so the panel handler is called
            ' directly.
            Select Case current_signal.CAN_SIGNAL_TYPE
                Case "V"
                    If CB_Signal_Type.SelectedIndex = 0 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 0
                    End If
                Case "F"
                    If CB_Signal_Type.SelectedIndex = 1 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 1
                    End If
                Case "B"
                    If CB_Signal_Type.SelectedIndex = 2 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 2
                    End If
                Case "AC"
                    If CB_Signal_Type.SelectedIndex = 3 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 3
                    End If
                Case "RC"
                    If CB_Signal_Type.SelectedIndex = 4 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 4
                    End If
                Case "CS"
                    If CB_Signal_Type.SelectedIndex = 5 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 5
                    End If
                Case "G"
                    If CB_Signal_Type.SelectedIndex = 6 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 6
                    End If
                Case "S"
                    If CB_Signal_Type.SelectedIndex = 7 Then
                        CB_Signal_Type_SelectedIndexChanged(sender, e)
                    Else
                        CB_Signal_Type.SelectedIndex = 7
                    End If
                Case Else
                    ' Clearing the text and the index can both reach
                    ' CB_Signal_Type_SelectedIndexChanged, which lands in its Case Else; the box
                    ' is brought to the front here as well.
                    CB_Signal_Type.Text = ""
                    CB_Signal_Type.SelectedIndex = -1
                    gbDummyBox.BringToFront()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Redraws row index of List_CAN_Signal from signal, in the layout that
    ''' List_CAN_Message_SelectedIndexChanged builds; the type cell takes the combo item of the
    ''' signal's type, or stays empty.
    ''' </summary>
    Private Sub Update_List_CAN_Signal(ByVal index As Integer, ByVal signal As CAN_SIGNAL)
        ' index must be an existing row. Cell 0, the position, is left alone.
        Dim row As ListViewItem = List_CAN_Signal.Items(index)
        row.SubItems(1).Text = signal.CAN_SIGNAL_NAME
        If DATA_IS_HEX.Checked Then
            row.SubItems(2).Text = "0x" & Hex(signal.CAN_SIGNAL_LSB)
            row.SubItems(3).Text = "0x" & Hex(signal.CAN_SIGNAL_BITS)
            row.SubItems(4).Text = "0x" & Hex(signal.CAN_SIGNAL_STARTUP_VALUE)
        Else
            row.SubItems(2).Text = signal.CAN_SIGNAL_LSB.ToString
            row.SubItems(3).Text = signal.CAN_SIGNAL_BITS.ToString
            row.SubItems(4).Text = signal.CAN_SIGNAL_STARTUP_VALUE.ToString
        End If
        row.SubItems(5).Text = ""
        ' Each combo item is split at its first "-" and the trimmed code is compared, e.g. "RC -
        ' Rolling Counter" gives "RC". The items must be strings for this loop, the last match
        ' wins, and with no match the cell stays empty.
        For Each type_text As String In CB_Signal_Type.Items
            If type_text.Split("-")(0).Trim = signal.CAN_SIGNAL_TYPE Then row.SubItems(5).Text = type_text
        Next
    End Sub

    ''' <summary>
    ''' Shows the panel of the selected type (the combo's order: V, F, B, AC, RC, CS, G, S) for
    ''' current_signal; with no type selected the blank box covers them.
    ''' </summary>
    Private Sub CB_Signal_Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Signal_Type.SelectedIndexChanged, CB_Signal_Type.TextChanged
        ' This also runs on TextChanged, but the panel is chosen only by SelectedIndex, so typed
        ' text that selects no item shows the blank box.
        Select Case CB_Signal_Type.SelectedIndex
            Case 0 : Update_V_Display(current_signal)
            Case 1 : Update_F_Display(current_signal)
            Case 2 : Update_B_Display(current_signal)
            Case 3 : Update_AC_Display(current_signal)
            Case 4 : Update_RC_Display(current_signal)
            Case 5 : Update_CS_Display(current_signal)
            Case 6 : Update_G_Display(current_signal)
            Case 7 : Update_S_Display(current_signal)
            Case Else : gbDummyBox.BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' Empties every type panel's inputs and lists. Flag_Clear_Object keeps the panels'
    ''' TextChanged handlers from storing the emptied texts.
    ''' </summary>
    Private Sub Clear_Object()
        ' The flag stays raised for the whole loop, because each Text assignment below can raise a
        ' TextChanged handler.
        Flag_Clear_Object = True
        V_ListView.Items.Clear()
        B_ListView.Items.Clear()
        ' V_ListView and B_ListView are emptied above; the text inputs of every panel are cleared
        ' here in one pass.
        For Each input As TextBoxBase In New TextBoxBase() {V_Abnormal_Conditional_Value, V_Abnormal_Conditional_Description,
                V_Default_Conditional_Value_Description, V_Comment, F_Formula, F_UNIT, F_Conditional_Value, F_Conditional_Description,
                F_Comment, B_Abnormal_Conditional_Value, B_Abnormal_Conditional_Description, B_Comment, AC_Comment, RC_Formula, RC_Unit,
                RC_Interval, RC_Conditional_Value, RC_Conditional_Description, RC_Comment, txtCS_Method, CS_Comment, G_Description,
                G_Comment, S_Comment}
            input.Text = ""
        Next
        Flag_Clear_Object = False
    End Sub

    ''' <summary>
    ''' ListViewEx raises SubItemClicked with the row and column. Column 0, the position, has no
    ''' case, so it cannot be edited.
    ''' </summary>
    Private Sub List_CAN_Signal_SubItem_Clicked(ByVal sender As Object, ByVal e As ListViewEx.SubItemEventArgs) Handles List_CAN_Signal.SubItemClicked
        'Display the control based on which item subitem was clicked
        Select Case e.SubItem
            Case 1
                'Start editing name
                Me.List_CAN_Signal.StartEditing(TB_Signal_Name, e.Item, e.SubItem)
            Case 2
                'Start editing LSB
                Me.List_CAN_Signal.StartEditing(TB_Signal_Start_Bit, e.Item, e.SubItem)
            Case 3
                'Start editing BITS
                Me.List_CAN_Signal.StartEditing(TB_Signal_Bit_Length, e.Item, e.SubItem)
            Case 4
                'Start editing StartUP values
                Me.List_CAN_Signal.StartEditing(TB_Signal_Startup_Value, e.Item, e.SubItem)
            Case 5
                'Start editing Type
                Me.List_CAN_Signal.StartEditing(CB_Signal_Type, e.Item, e.SubItem)
        End Select
    End Sub

    Private Sub Btn_Edit_Signal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Edit_Signal.Click
        If List_CAN_Signal.SelectedIndices.Count = 0 Then Exit Sub
        ' The row comes from current_signal_list_index, which the selection handler sets, and
        ' editing starts on the name column (1). The guard above makes sure a row is selected.
        List_CAN_Signal_SubItem_Clicked(sender, New ListViewEx.SubItemEventArgs(List_CAN_Signal.Items(current_signal_list_index), 1))
    End Sub


End Class
