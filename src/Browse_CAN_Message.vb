''' <summary>
''' Shows one CAN message for viewing only: header labels for its name, ID, DLC, interval and
''' transmission type, and a list with one row per signal. The caller assigns CAN_Message before the
''' form loads. Load fills the header through Update_CAN_Message_Information, then builds one row
''' per signal in CAN_SIGNALS order. The two check boxes switch numbers between hex and decimal:
''' ID_IS_HEX re-runs the header update, and DATA_IS_HEX rewrites each existing row in place through
''' Update_List_CAN_Signal, matching row i to signal i. Load and Update_List_CAN_Signal build the
''' same cell text, so any format change must be made in both.
''' </summary>
Public Class Browse_CAN_Message
    ''' <summary>
    ''' Must be assigned before the form is shown, since Load and both check-box handlers read it
    ''' and its CAN_SIGNALS list with no Nothing check.
    ''' </summary>
    Public CAN_Message As New_Data_Module.CAN_MESSAGE

    ''' <summary>
    ''' Sets the OK result, which a caller that showed this form as a dialog can read after it
    ''' closes; nothing in CAN_Message is changed here.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the header first, then one ListView row per signal in CAN_SIGNALS order, so row j
    ''' always describes signal j; DATA_IS_HEX_CheckedChanged relies on that pairing when it
    ''' rewrites rows.
    ''' </summary>
    Private Sub Browse_CAN_Message_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        Call Update_CAN_Message_Information()

        Dim i As Integer, j As Integer, bit_entry As Integer

        '***********Load Item***********
        List_CAN_Signal.Items.Clear()

        ' The list was cleared just above, so a repeated Load gives exactly one row per signal and
        ' no duplicates.
        For j = 0 To (CAN_Message.CAN_SIGNALS.Count - 1)
            ' Seven slots: entry 0 is never set, and entries 1 to 6 line up with sub-items 1 to 6,
            ' the same indices Update_List_CAN_Signal later writes.
            Dim itemData(6) As String
            itemData(1) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_NAME
            If DATA_IS_HEX.Checked = True Then
                ' With DATA_IS_HEX checked, numbers go through Hex with a 0x prefix, e.g. an LSB
                ' of 12 shows as 0xC and a bit length of 16 as 0x10; unchecked they show as 12 and
                ' 16.
                itemData(2) = "0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_LSB)  'SBP = LSB      
                itemData(3) = "0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BITS) 'Bit Leng = bits
                itemData(4) = "0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_STARTUP_VALUE) 'OFF = startup
            Else
                itemData(2) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_LSB.ToString   'SBP = LSB
                itemData(3) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BITS.ToString  'Bit Leng = bits
                itemData(4) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_STARTUP_VALUE.ToString  'OFF = startup
            End If

            ' A type code not listed here leaves column 5 unset, while the detail column below
            ' still gets an empty string through Case Else.
            Select Case CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_TYPE
                Case "V"
                    itemData(5) = "V - Value"
                Case "F"
                    itemData(5) = "F - Formulae"
                Case "B"
                    itemData(5) = "B - Bitwise"
                Case "RC"
                    itemData(5) = "RC - Rolling Counter"
                Case "AC"
                    itemData(5) = "AC - Alive Counter"
                Case "CS"
                    itemData(5) = "CS - Checksums"
                Case "G"
                    itemData(5) = "G - General"
                Case "S"
                    itemData(5) = "S - Spare"
            End Select

            '格式化显示可能性
            Select Case CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_TYPE
                Case "F"
                    ' Formula and unit are joined by a comma, and a default value is added only
                    ' when its description is non-empty, e.g. value 255 described as Invalid adds
                    ' ",[0xFF=Invalid]" in hex or ",[255=Invalid]" in decimal.
                    itemData(6) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_Formula + "," + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_UNIT
                    ' .Equals is called directly on these strings, so each description and the
                    ' signal comment must be a String and not Nothing, or a NullReferenceException
                    ' is raised.
                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                        If DATA_IS_HEX.Checked = True Then
                            itemData(6) += (",[0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE)) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        Else
                            itemData(6) += (",[" & CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"

                        End If
                    End If

                Case "RC"
                    ' The interval follows DATA_IS_HEX, as in Update_List_CAN_Signal.
                    If DATA_IS_HEX.Checked = True Then
                        itemData(6) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_Formula + "," + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_UNIT + ", Interval=" & "0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).ROLLING_COUNTER_INTERVAL)
                    Else
                        itemData(6) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_Formula + "," + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_UNIT + ", Interval=" + CAN_Message.CAN_SIGNALS.Item(j).ROLLING_COUNTER_INTERVAL.ToString
                    End If
                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                        If DATA_IS_HEX.Checked = True Then
                            itemData(6) += (",[0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE)) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        Else
                            itemData(6) += (",[" & CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        End If
                    End If

                Case "G"
                    ' General signals show only their default description, with no formula, unit
                    ' or value list.
                    itemData(6) = CAN_Message.CAN_SIGNALS.Item(j).CAN_GENERAL_DEFAULT_DESCRIPTION
                Case "V"
                    Dim temp_total_string As String
                    temp_total_string = ""


                    ' A value list that is Nothing adds no pairs, as in Update_List_CAN_Signal.
                    If CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE IsNot Nothing Then
                        ' Each value is paired with the description at the same index, so
                        ' CAN_SIGNAL_VALUE_DESCRIPTION needs at least as many entries as
                        ' CAN_SIGNAL_VALUE.
                        For i = 0 To (CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE.Length) - 1
                            ' Entries described exactly as "undefined value" are left out; each
                            ' listed pair ends with a comma, e.g. values 0 and 1 described as Off
                            ' and On give "0=Off,1=On,".
                            If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE_DESCRIPTION(i).Equals("undefined value") Then
                                If DATA_IS_HEX.Checked = True Then
                                    temp_total_string += ("0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE(i))) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE_DESCRIPTION(i) + ","
                                Else
                                    temp_total_string += (CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE(i).ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_VALUE_DESCRIPTION(i) + ","
                                End If
                            End If
                        Next
                    End If

                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                        If DATA_IS_HEX.Checked = True Then
                            temp_total_string += (",[0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE)) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        Else
                            temp_total_string += (",[" & CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        End If
                    End If

                    '判断 "Which other DEFAULT parameter is used?"
                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals("") Then
                        ' This Default= tag is added only for the V type and comes after any
                        ' formula default.
                        temp_total_string += ",[Default=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION + "]"
                    End If

                    itemData(6) = temp_total_string
                ' Alive counters, and spare signals below, get an empty detail cell; only a signal
                ' comment in braces can still appear in it.
                Case "AC"
                    itemData(6) = ""
                Case "CS"
                    ' Checksums use the same formula, unit and default-value layout as the F type.
                    itemData(6) = CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_Formula + "," + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_UNIT
                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                        If DATA_IS_HEX.Checked = True Then
                            itemData(6) += (",[0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE)) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        Else
                            itemData(6) += (",[" & CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        End If
                    End If
                Case "S"
                    itemData(6) = ""
                Case "B"
                    Dim temp_total_string As String
                    temp_total_string = ""

                    ' Walks each bit from 0 to CAN_SIGNAL_BITS - 1 and lists only bits found in
                    ' CAN_SIGNAL_BIT_POSITION; positions at or above the bit length never appear,
                    ' and a bit length of 0 gives no entries.
                    For i = 0 To (CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BITS - 1)
                        If CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BIT_POSITION IsNot Nothing Then
                            ' Array.IndexOf returns the first match, so a bit position listed
                            ' twice uses its first entry. Example: BITS 3 and positions {2, 0}
                            ' give ",b0:" plus element 0 of description entry 1, then ",b2:" plus
                            ' element 0 of entry 0; bit 1 is skipped.
                            bit_entry = Array.IndexOf(CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BIT_POSITION, i)
                            If bit_entry >= 0 Then '-1 indicates item not in array
                                ' Each entry starts with its own comma, so the finished text
                                ' begins with one.
                                temp_total_string += "," + "b" + i.ToString + ":" + CAN_Message.CAN_SIGNALS.Item(j).CAN_SIGNAL_BIT_DESCRIPTION(bit_entry)(0)
                            End If
                        End If
                    Next

                    If Not CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                        If DATA_IS_HEX.Checked = True Then
                            temp_total_string += (",[0x" & Hex(CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE)) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        Else
                            temp_total_string += (",[" & CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + CAN_Message.CAN_SIGNALS.Item(j).CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                        End If
                    End If

                    itemData(6) = temp_total_string
                Case Else
                    itemData(6) = ""
            End Select

            ' A non-empty signal comment is appended in braces to whatever detail text the type
            ' produced, including the empty text of AC and S.
            If Not CAN_Message.CAN_SIGNALS.Item(j).Signal_Comment.Equals("") Then
                itemData(6) += ("{" + CAN_Message.CAN_SIGNALS.Item(j).Signal_Comment + "}")
            End If

            ' This ListViewItem constructor takes the first array element as the item text and the
            ' rest as sub-items.
            Dim item As New ListViewItem(itemData)
            List_CAN_Signal.Items.Add(item)
        Next
    End Sub
    ''' <summary>
    ''' Fills the four header labels from CAN_Message; ID_IS_HEX controls the ID, DLC and repeat
    ''' count, while the interval is always shown in decimal milliseconds.
    ''' </summary>
    Private Sub Update_CAN_Message_Information()
        CAN_NAME.Text = "Name: " + CAN_Message.CAN_NAME
        If ID_IS_HEX.Checked = True Then
            ' For example an ID of 291 shows as "ID: 0x123" when hex is checked and "ID: 291"
            ' otherwise.
            CAN_ID.Text = "ID: 0x" & Hex(CAN_Message.CAN_ID)
        Else
            CAN_ID.Text = "ID: " + CAN_Message.CAN_ID.ToString
        End If
        ' An extension value of 2 tags the ID as 11 bits and 4 as 29 bits; any other value adds no
        ' tag.
        Select Case CAN_Message.CAN_EXTENSION
            Case = 2
                CAN_ID.Text += " (11bits)"
            Case = 4
                CAN_ID.Text += " (29bits)"
        End Select
        If ID_IS_HEX.Checked = True Then
            CAN_DLC.Text = "DLC: 0x" & Hex(CAN_Message.CAN_DLC) + " bytes"
            CAN_INTERVAL.Text = "Interval: " + CAN_Message.CAN_INTERVAL.ToString + " ms"
            ' CAN_TYPE True means periodic; otherwise the message is shown as event-driven with
            ' its repeat count, e.g. a repeat of 10 shows as 0xA in hex and 10 in decimal.
            If CAN_Message.CAN_TYPE = True Then
                CAN_TRANSMISSION.Text = "Type: Periodic"
            Else
                CAN_TRANSMISSION.Text = "Type: Event - Repeat: 0x" & Hex(CAN_Message.CAN_REPEAT)
            End If
        Else
            CAN_DLC.Text = "DLC: " + CAN_Message.CAN_DLC.ToString + " bytes"
            CAN_INTERVAL.Text = "Interval: " + CAN_Message.CAN_INTERVAL.ToString + " ms"
            If CAN_Message.CAN_TYPE = True Then
                CAN_TRANSMISSION.Text = "Type: Periodic"
            Else
                CAN_TRANSMISSION.Text = "Type: Event - Repeat: " + CAN_Message.CAN_REPEAT.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the cells of the existing row SIGNAL_INDEX from temp_signal, using the same text
    ''' rules as Load. The row must already exist with sub-items 1 to 6, which Load creates;
    ''' otherwise indexing the list or its sub-items throws.
    ''' </summary>
    Private Sub Update_List_CAN_Signal(ByVal SIGNAL_INDEX As Integer, ByVal temp_signal As CAN_SIGNAL)
        ' Slot 0 is never written back, so the row's own item text stays as Load left it.
        Dim itemData(6) As String
        Dim temp_total_string As String
        Dim i As Integer, bit_entry As Integer

        itemData(1) = temp_signal.CAN_SIGNAL_NAME
        ' Same hex/decimal switch as in Load, read from the current DATA_IS_HEX state at the time
        ' the handler calls in.
        If DATA_IS_HEX.Checked = True Then
            itemData(2) = "0x" & Hex(temp_signal.CAN_SIGNAL_LSB)  'SBP = LSB      
            itemData(3) = "0x" & Hex(temp_signal.CAN_SIGNAL_BITS) 'Bit Leng = bits
            itemData(4) = "0x" & Hex(temp_signal.CAN_SIGNAL_STARTUP_VALUE) 'OFF = startup
        Else
            itemData(2) = temp_signal.CAN_SIGNAL_LSB.ToString
            itemData(3) = temp_signal.CAN_SIGNAL_BITS.ToString
            itemData(4) = temp_signal.CAN_SIGNAL_STARTUP_VALUE.ToString
        End If

        Select Case temp_signal.CAN_SIGNAL_TYPE
            Case "V"
                itemData(5) = "V - Value"
            Case "F"
                itemData(5) = "F - Formulae"
            Case "B"
                itemData(5) = "B - Bitwise"
            Case "RC"
                itemData(5) = "RC - Rolling Counter"
            Case "AC"
                itemData(5) = "AC - Alive Counter"
            Case "CS"
                itemData(5) = "CS - Checksums"
            Case "G"
                itemData(5) = "G - General"
            Case "S"
                itemData(5) = "S - Spare"
        End Select

        '格式化显示可能性
        Select Case temp_signal.CAN_SIGNAL_TYPE
            Case "F"
                itemData(6) = temp_signal.CAN_SIGNAL_Formula + "," + temp_signal.CAN_SIGNAL_UNIT
                If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                    If DATA_IS_HEX.Checked = True Then
                        itemData(6) += (",[0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    Else
                        itemData(6) += (",[" & temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    End If
                End If

            Case "RC"
                If DATA_IS_HEX.Checked = True Then
                    ' Rolling counters add their interval after formula and unit, e.g. an interval
                    ' of 20 shows as ", Interval=0x14" in hex and ", Interval=20" in decimal.
                    itemData(6) = temp_signal.CAN_SIGNAL_Formula + "," + temp_signal.CAN_SIGNAL_UNIT + ", Interval=" & "0x" & Hex(temp_signal.ROLLING_COUNTER_INTERVAL)
                Else
                    itemData(6) = temp_signal.CAN_SIGNAL_Formula + "," + temp_signal.CAN_SIGNAL_UNIT + ", Interval=" & temp_signal.ROLLING_COUNTER_INTERVAL.ToString
                End If
                If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                    If DATA_IS_HEX.Checked = True Then
                        itemData(6) += (",[0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    Else
                        itemData(6) += (",[" & temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    End If
                End If

            Case "G"
                itemData(6) = temp_signal.CAN_GENERAL_DEFAULT_DESCRIPTION
            Case "V"
                temp_total_string = ""
                If temp_signal.CAN_SIGNAL_VALUE IsNot Nothing Then
                    For i = 0 To (temp_signal.CAN_SIGNAL_VALUE.Length) - 1
                        If Not temp_signal.CAN_SIGNAL_VALUE_DESCRIPTION(i).Equals("undefined value") Then
                            If DATA_IS_HEX.Checked = True Then
                                temp_total_string += ("0x" & Hex(temp_signal.CAN_SIGNAL_VALUE(i))) + "=" + temp_signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) + ","
                            Else
                                temp_total_string += (temp_signal.CAN_SIGNAL_VALUE(i).ToString) + "=" + temp_signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) + ","
                            End If
                        End If
                    Next
                End If
                If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                    If DATA_IS_HEX.Checked = True Then
                        temp_total_string += (",[0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    Else
                        temp_total_string += (",[" & temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    End If
                End If

                '判断 "Which other DEFAULT parameter is used?"
                If Not temp_signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals("") Then
                    temp_total_string += ",[Default=" + temp_signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION + "]"
                End If

                itemData(6) = temp_total_string
            Case "AC"
                itemData(6) = ""
            Case "CS"
                itemData(6) = temp_signal.CAN_SIGNAL_Formula + "," + temp_signal.CAN_SIGNAL_UNIT
                If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                    If DATA_IS_HEX.Checked = True Then
                        itemData(6) += (",[0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    Else
                        itemData(6) += (",[" & temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    End If
                End If
            Case "S"
                itemData(6) = ""
            Case "B"
                temp_total_string = ""
                ' Bits are visited in ascending order, so the text lists b0, b1 and so on whatever
                ' the order of CAN_SIGNAL_BIT_POSITION.
                For i = 0 To (temp_signal.CAN_SIGNAL_BITS - 1)
                    If temp_signal.CAN_SIGNAL_BIT_POSITION IsNot Nothing Then
                        bit_entry = Array.IndexOf(temp_signal.CAN_SIGNAL_BIT_POSITION, i)
                        If bit_entry >= 0 Then '-1 indicates item not in array
                            ' The description is taken from index bit_entry of the position array,
                            ' not from bit index i. The two arrays must line up entry for entry.
                            temp_total_string += "," + "b" + i.ToString & ":" & temp_signal.CAN_SIGNAL_BIT_DESCRIPTION(bit_entry)(0)
                        End If
                    End If
                Next

                If Not temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                    If DATA_IS_HEX.Checked = True Then
                        temp_total_string += (",[0x" & Hex(temp_signal.CAN_FORMULA_DEFAULT_VALUE)) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    Else
                        temp_total_string += (",[" & temp_signal.CAN_FORMULA_DEFAULT_VALUE.ToString) + "=" + temp_signal.CAN_FORMULA_DEFAULT_DESCRIPTION + "]"
                    End If
                End If

                itemData(6) = temp_total_string
            Case Else
                itemData(6) = ""
        End Select

        ' As in Load, the comment goes last in braces and so always ends the detail text.
        If Not temp_signal.Signal_Comment.Equals("") Then
            itemData(6) += ("{" + temp_signal.Signal_Comment + "}")
        End If

        ' Only sub-items 1 to 6 are set; the row itself stays in the list rather than being
        ' removed and rebuilt.
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(1).Text = itemData(1)
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(2).Text = itemData(2)
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(3).Text = itemData(3)
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(4).Text = itemData(4)
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(5).Text = itemData(5)
        List_CAN_Signal.Items.Item(SIGNAL_INDEX).SubItems.Item(6).Text = itemData(6)
    End Sub
    ''' <summary>
    ''' Redraws each row in the new format. Row i is paired with CAN_SIGNALS.Item(i), which holds
    ''' because Load added the rows in list order; while the list is empty the loop runs zero times.
    ''' </summary>
    Private Sub DATA_IS_HEX_CheckedChanged(sender As Object, e As EventArgs) Handles DATA_IS_HEX.CheckedChanged
        Dim i As Integer
        For i = 0 To (List_CAN_Signal.Items.Count - 1)
            Update_List_CAN_Signal(i, CAN_Message.CAN_SIGNALS.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' Only the header labels depend on ID_IS_HEX, so the signal rows are left unchanged.
    ''' </summary>
    Private Sub ID_IS_HEX_CheckedChanged(sender As Object, e As EventArgs) Handles ID_IS_HEX.CheckedChanged
        Update_CAN_Message_Information()
    End Sub

End Class
