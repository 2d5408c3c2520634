''' <summary>
''' Tests the signal side of the main window: in-place editing of signal rows, inserting, copying,
''' removing, moving and sorting signals, the type panels, and the checks on start bit, bit length
''' and values. Edits are made as a user would make them: a test sets a text box and raises Enter or
''' Escape with Program.Press, or clicks a cell with Program.ClickCell. The results are then read
''' from the list view and from the CAN_SIGNAL entries in CAN_Database. A field that is checked
''' raises its error dialog as soon as its text changes, so a test queues one OK for each expected
''' error and compares Dialogs.Seen after the two dialogs of Open. OpenMessage writes a file with
''' one message in a chosen notation, for checks that depend on the notation.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SignalTests

    ''' <summary>
    ''' CAN_SIGNALS is cast to ArrayList so that LINQ can read the stored order; this is how a test
    ''' checks that sorting the view also reorders the stored signals.
    ''' </summary>
    Private Shared Function SignalNames(form As CAN3_Writer.Form1, message As Integer) As String()
        Return CType(form.CAN_Database(message).CAN_SIGNALS, ArrayList).Cast(Of CAN3_Writer.New_Data_Module.CAN_SIGNAL).Select(Function(s) s.CAN_SIGNAL_NAME).ToArray()
    End Function

    ''' <summary>
    ''' Skips the row's first sub-item and takes the next five: name, start bit, length, start-up
    ''' value and type.
    ''' </summary>
    Private Shared Function Cells(form As CAN3_Writer.Form1, row As Integer) As String()
        Return form.List_CAN_Signal.Items(row).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Take(5).Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>The demo file with the one message given, after its header.</summary>
    Private Shared Function OpenMessage(notation As String, ParamArray signals() As String) As CAN3_Writer.Form1
        ' A header with title T and the given notation, then one Engine message of 8 bytes at ID
        ' 256, then the given signal records.
        Return Program.Open(Program.WriteEncoded("m.ini", {"WT CAN Message Data Initialisation File,01000000,T," & notation, "@Periodic,256,Engine,8,S,100,1"}.Concat(signals).ToArray()))
    End Function

    <Test>
    Public Sub EditInPlace_EnterWalksAlongTheRow()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Edit opens the name cell of the selected first signal, Gear.
        form.Btn_Edit_Signal.PerformClick()
        Assert.That(form.TB_Signal_Name.Visible)
        Assert.AreEqual("Gear", form.TB_Signal_Name.Text)
        form.TB_Signal_Name.Text = "Lever"
        ' Enter stores the cell and moves the editor to the next column, the start bit.
        Program.Press(form.TB_Signal_Name, Keys.Enter)
        Assert.AreEqual("Lever", Program.Signal(form, 0, 0).CAN_SIGNAL_NAME)
        Assert.That(form.TB_Signal_Start_Bit.Visible)
        form.TB_Signal_Start_Bit.Text = "2"
        Program.Press(form.TB_Signal_Start_Bit, Keys.Enter)
        form.TB_Signal_Bit_Length.Text = "3"
        Program.Press(form.TB_Signal_Bit_Length, Keys.Enter)
        ' The start-up value is typed in hex and stored and shown as 5.
        form.TB_Signal_Startup_Value.Text = "0x5"
        Program.Press(form.TB_Signal_Startup_Value, Keys.Enter)
        Assert.That(form.CB_Signal_Type.Visible)
        ' Index 1 of the type list is F; the list runs V, F, B, AC, RC, CS, G, S, as the panels
        ' test below shows.
        form.CB_Signal_Type.SelectedIndex = 1
        Program.Press(form.CB_Signal_Type, Keys.Enter)
        ' Enter on the type, the last edited column, closes the editor.
        Assert.IsFalse(form.CB_Signal_Type.Visible)
        Dim lever = Program.Signal(form, 0, 0)
        Assert.AreEqual({2, 3, 5}, {lever.CAN_SIGNAL_LSB, lever.CAN_SIGNAL_BITS, CInt(lever.CAN_SIGNAL_STARTUP_VALUE)})
        Assert.AreEqual("F", lever.CAN_SIGNAL_TYPE)
        Assert.AreEqual({"Lever", "2", "3", "5", "F - Formulae"}, Cells(form, 0))
        ' Nothing was shown beyond the two dialogs of Open.
        Assert.AreEqual(0, Dialogs.Seen.Count - 2, "no warning")
        ' A type typed by hand instead of picked from the list.
        Program.ClickCell(form.List_CAN_Signal, 0, 5)
        ' With no item selected, only the typed text is left, so the type comes from its letter: a
        ' lower-case b is stored as B.
        form.CB_Signal_Type.SelectedIndex = -1
        form.CB_Signal_Type.Text = "b"
        Program.Press(form.CB_Signal_Type, Keys.Enter)
        Assert.AreEqual("B", Program.Signal(form, 0, 0).CAN_SIGNAL_TYPE)
        Assert.AreEqual("B - Bitwise", Cells(form, 0)(4))
    End Sub

    <Test>
    Public Sub Insert_NewRowIsEditedAndAnEmptyOneDropped()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Insert adds a blank third row and opens its name cell for editing.
        form.BTN_Insert_Signal.PerformClick()
        Assert.AreEqual(3, form.List_CAN_Signal.Items.Count)
        Assert.That(form.TB_Signal_Name.Visible)
        ' Escape on a row that is still empty removes it from the view and from the message.
        Program.Press(form.TB_Signal_Name, Keys.Escape)
        Assert.AreEqual(2, form.List_CAN_Signal.Items.Count)
        Assert.AreEqual(2, form.CAN_Database(0).CAN_SIGNALS.Count)

        form.BTN_Insert_Signal.PerformClick()
        form.TB_Signal_Name.Text = "Rpm"
        Program.Press(form.TB_Signal_Name, Keys.Enter)
        form.TB_Signal_Start_Bit.Text = "24"
        Program.Press(form.TB_Signal_Start_Bit, Keys.Enter)
        form.TB_Signal_Bit_Length.Text = "16"
        ' The inserted row showed a length of 0, and Escape leaves that value.
        Program.Press(form.TB_Signal_Bit_Length, Keys.Escape)
        Assert.AreEqual({"Rpm", "24", "0"}, Cells(form, 2).Take(3).ToArray(), "Esc keeps the cell as it was")
    End Sub

    <Test>
    Public Sub StartBitAndBitLength_AreCheckedPerNotation()
        ' Motorola forward: from LSB 8 a signal grows through bits 15..8 and 7..0: at most 16 bits.
        Dim form = OpenMessage("MN_FLSB", "256,Speed,8,16,0,F,(D),,{}")
        ' One OK for each of the three error dialogs expected below.
        Dialogs.Answer(Dialogs.Click("OK"), Dialogs.Click("OK"), Dialogs.Click("OK"))
        ' Column 3 is the bit length and column 2 the start bit.
        Program.ClickCell(form.List_CAN_Signal, 0, 3)
        form.TB_Signal_Bit_Length.Text = "16"
        ' The text is checked on each change: 16 passes, and 17 raises the first expected error.
        form.TB_Signal_Bit_Length.Text = "17"
        Program.ClickCell(form.List_CAN_Signal, 0, 2)
        ' 63 is the top bit of an 8-byte frame and passes; 64 is past it, and 6x is not a number.
        form.TB_Signal_Start_Bit.Text = "63"
        form.TB_Signal_Start_Bit.Text = "64"
        form.TB_Signal_Start_Bit.Text = "6x"
        ' Skip(2) drops the two dialogs of Open.
        Assert.AreEqual({"Bit length out of range", "Invalid Start Bit Position", "Invalid Numeric Value"}, Dialogs.Seen.Skip(2).ToArray())

        ' Intel and Motorola backward: from LSB 60 a signal grows through bits 60..63: at most 4 bits.
        For Each notation In {"IN_FLSB", "MN_BLSB"}
            ' The same record in each notation; the next loop pass reopens, so Seen starts fresh
            ' each time.
            form = OpenMessage(notation, "256,Speed,60,4,0,F,(D),,{}")
            Dialogs.Answer(Dialogs.Click("OK"))
            Program.ClickCell(form.List_CAN_Signal, 0, 3)
            ' 4 fits exactly, and 5 raises a single error.
            form.TB_Signal_Bit_Length.Text = "4"
            form.TB_Signal_Bit_Length.Text = "5"
            Assert.AreEqual({"Bit length out of range"}, Dialogs.Seen.Skip(2).ToArray(), notation)
        Next
    End Sub

    <Test>
    Public Sub HexDecCheck_ReadsDecimalAndBothHexNotations()
        Dim value As Long = 7
        ' HEX_DEC_CHECK is Shared and takes the value ByRef; empty text reports success and leaves
        ' the value as it was.
        Assert.IsTrue(CAN3_Writer.Form1.HEX_DEC_CHECK("", value))
        Assert.AreEqual(7, value, "empty text leaves the value")
        ' A decimal number, a 0x prefix and an h suffix all give 16.
        For Each entry In {"16", "0x10", "10h"}
            Assert.IsTrue(CAN3_Writer.Form1.HEX_DEC_CHECK(entry, value), entry)
            Assert.AreEqual(16, value, entry)
        Next
        Assert.IsFalse(CAN3_Writer.Form1.HEX_DEC_CHECK("0xZZ", value))
        Assert.IsFalse(CAN3_Writer.Form1.HEX_DEC_CHECK("ten", value))
    End Sub

    <Test>
    Public Sub SelectingASignal_ShowsItsTypePanelAndMarksItsBits()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' The panels, in the order of CB_Signal_Type's entries.
        Dim panels = {form.gbTypeV, form.gbTypeF, form.gbTypeB, form.gbTypeAC, form.gbTypeRC, form.gbTypeCS, form.gbTypeG, form.gbTypeS}
        ' Walking the indices from the last one down brings each panel in turn to child index 0,
        ' which is the front of the z-order.
        For i = 7 To 0 Step -1
            form.CB_Signal_Type.SelectedIndex = i
            Assert.AreEqual(0, form.gbControlPanel.Controls.GetChildIndex(panels(i)), form.CB_Signal_Type.Text)
        Next
        ' With no type selected, gbDummyBox is in front.
        form.CB_Signal_Type.SelectedIndex = -1
        Assert.AreEqual(0, form.gbControlPanel.Controls.GetChildIndex(form.gbDummyBox))

        form.List_CAN_Signal.Items(1).Selected = True
        Assert.AreEqual("(D)*0.1", form.F_Formula.Text)
        Assert.AreEqual("km/h", form.F_UNIT.Text)
        ' Speed, Motorola forward from LSB 8, 16 bits: the grid's first two rows (bits 7..0, 15..8).
        Dim marked = form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Count(Function(c) c.Style.BackColor <> Color.Empty)).ToArray()
        Assert.AreEqual({8, 8, 0, 0, 0, 0, 0, 0}, marked)
        form.List_CAN_Signal.Items(0).Selected = True
        ' Gear has 2 bits, so its value table lists the four values 0 to 3, with [3=Invalid]
        ' giving the fourth description.
        Assert.AreEqual({"0", "1", "2", "3"}, form.V_ListView.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text).ToArray())
        Assert.AreEqual({"Park", "Drive", "Reverse", "Invalid"}, form.V_ListView.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(2).Text).ToArray())
    End Sub

    <Test>
    Public Sub TypePanels_StoreTheirEditsAndCheckValues()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Gear (V, 2 bits): descriptions typed down its value table, Enter moving to the next row.
        form.V_ListView.Items(1).Selected = True
        ' Column 2 is the description, and clicking it opens V_Description on that row.
        Program.ClickCell(form.V_ListView, 1, 2)
        form.V_Description.Text = "Forward"
        ' Enter stores Forward and moves the editor down to row 2.
        Program.Press(form.V_Description, Keys.Enter)
        form.V_Description.Text = "Back"
        Program.Press(form.V_Description, Keys.Enter)
        Assert.That(form.V_Description.Visible, "the next row is edited")
        ' Descriptions are stored by value, at indices 1 and 2 of the array.
        Assert.AreEqual({"Forward", "Back"}, Program.Signal(form, 0, 0).CAN_SIGNAL_VALUE_DESCRIPTION.Skip(1).Take(2).ToArray())
        Assert.AreEqual({"Forward", "Back"}, {form.V_ListView.Items(1).SubItems(2).Text, form.V_ListView.Items(2).SubItems(2).Text})
        ' Two OKs for the two errors raised below.
        Dialogs.Answer(Dialogs.Click("OK"), Dialogs.Click("OK"))
        ' Gear's 2 bits allow values 0 to 3, so 4 is out of range and x is not a number; 0x2 is
        ' accepted and stored as 2.
        form.V_Abnormal_Conditional_Value.Text = "4"
        form.V_Abnormal_Conditional_Value.Text = "x"
        form.V_Abnormal_Conditional_Value.Text = "0x2"
        Assert.AreEqual({"Conditional value out of range", "Invalid Numeric Value"}, Dialogs.Seen.Skip(2).ToArray())
        Assert.AreEqual(2, Program.Signal(form, 0, 0).CAN_FORMULA_DEFAULT_VALUE)

        ' Doors (B): a bit description.
        form.List_CAN_Message.SelectedIndex = 1
        ' Doors has 4 bits, so the bit list has four rows.
        Assert.AreEqual(4, form.B_ListView.Items.Count)
        ' Row 3 is bit 3, which Demo leaves undescribed.
        Program.ClickCell(form.B_ListView, 3, 2)
        form.B_Description.Text = "Boot"
        Program.Press(form.B_Description, Keys.Enter)
        Dim doors = Program.Signal(form, 1, 0)
        ' A bit description is found through CAN_SIGNAL_BIT_POSITION rather than by row, since
        ' Demo gave entries only for bits 0 and 1.
        Assert.AreEqual("Boot", doors.CAN_SIGNAL_BIT_DESCRIPTION(Array.IndexOf(doors.CAN_SIGNAL_BIT_POSITION, 3))(0))
        Assert.AreEqual("Boot", form.B_ListView.Items(3).SubItems(2).Text)
    End Sub

    <Test>
    Public Sub ConditionalValues_OfA32BitSignal_AreStored()
        ' A single 32-bit F signal from LSB 0 in Intel notation.
        Dim form = OpenMessage("IN_FLSB", "256,Wide,0,32,0,F,(D),,{}")
        ' The conditional value field of each panel writes the same CAN_FORMULA_DEFAULT_VALUE.
        form.F_Conditional_Value.Text = "5"
        Assert.AreEqual(5, Program.Signal(form, 0, 0).CAN_FORMULA_DEFAULT_VALUE)
        ' Index 2 brings up the B panel and index 4 the RC panel, both for the same signal.
        form.CB_Signal_Type.SelectedIndex = 2
        form.B_Abnormal_Conditional_Value.Text = "6"
        Assert.AreEqual(6, Program.Signal(form, 0, 0).CAN_FORMULA_DEFAULT_VALUE)
        form.CB_Signal_Type.SelectedIndex = 4
        form.RC_Conditional_Value.Text = "7"
        Assert.AreEqual(7, Program.Signal(form, 0, 0).CAN_FORMULA_DEFAULT_VALUE)
    End Sub

    <Test>
    Public Sub ColumnSorter_ComparesNumbersByTheirValue()
        ' As text, 1,500 sorts before 200; the sorter reads column 1 by value, so 1500 comes after
        ' 200.
        Dim big As New ListViewItem({"0", "1,500"}), small As New ListViewItem({"1", "200"})
        Assert.Greater(New CAN3_Writer.clsListviewSorter(1, SortOrder.Ascending).Compare(big, small), 0)
        ' Descending order reverses the sign of the comparison.
        Assert.Less(New CAN3_Writer.clsListviewSorter(1, SortOrder.Descending).Compare(big, small), 0)
    End Sub

    <Test>
    Public Sub OtherTypePanels_StoreTheirFields()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Speed stays selected while other panels are brought up by changing the type index.
        form.List_CAN_Signal.Items(1).Selected = True
        form.F_Formula.Text = "(D)*2"
        form.F_UNIT.Text = "rpm"
        form.CB_Signal_Type.SelectedIndex = 4
        ' RC_Interval accepts hex: 0x10 is stored as 16.
        form.RC_Interval.Text = "0x10"
        form.CB_Signal_Type.SelectedIndex = 5
        ' The CS method is stored in CAN_SIGNAL_Formula, the same field as the F formula, so CRC8
        ' replaces (D)*2.
        form.txtCS_Method.Text = "CRC8"
        form.CB_Signal_Type.SelectedIndex = 6
        form.G_Description.Text = "engine speed"
        form.CB_Signal_Type.SelectedIndex = 3
        ' The AC comment is stored in Signal_Comment.
        form.AC_Comment.Text = "alive"
        Dim speed = Program.Signal(form, 0, 1)
        Assert.AreEqual({"CRC8", "rpm", "16", "engine speed", "alive"},
                        {speed.CAN_SIGNAL_Formula, speed.CAN_SIGNAL_UNIT, speed.ROLLING_COUNTER_INTERVAL.ToString, speed.CAN_GENERAL_DEFAULT_DESCRIPTION, speed.Signal_Comment})
    End Sub

    <Test>
    Public Sub CopyPasteRemoveAndSort()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Copy then Paste appends a copy of the selected Gear, named with a _1 suffix, as the
        ' third signal.
        form.btnSigCopy.PerformClick()
        form.btnSigPaste.PerformClick()
        Assert.AreEqual("Gear_1", Program.Signal(form, 0, 2).CAN_SIGNAL_NAME)
        Assert.That(form.TB_Signal_Name.Visible, "the copy is opened for editing")
        Program.Press(form.TB_Signal_Name, Keys.Escape)

        ' Up and Down walk the rows.
        form.BTN_UP.PerformClick()
        ' Up moved the selection from the pasted row 2 to row 1, and Down brings it back.
        Assert.AreEqual(1, form.List_CAN_Signal.SelectedIndices(0))
        form.BTN_DOWN.PerformClick()
        Assert.AreEqual(2, form.List_CAN_Signal.SelectedIndices(0))

        ' A click on the name column sorts the rows and the message's signals alike.
        GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.List_CAN_Signal, {New ColumnClickEventArgs(1)})
        ' The column click sorts by name, so the stored signals come back with Gear_1 between Gear
        ' and Speed.
        Assert.AreEqual({"Gear", "Gear_1", "Speed"}, SignalNames(form, 0))
        ' The view's row 2 agrees with the stored order.
        Assert.AreEqual("Speed", Cells(form, 2)(0))

        ' Yes confirms the removal.
        Dialogs.Answer(Dialogs.Click("Yes"))
        form.List_CAN_Signal.Items(1).Selected = True
        ' The selected row, Gear_1, is the one removed.
        form.BTN_REMOVE_Signal.PerformClick()
        Assert.AreEqual({"Gear", "Speed"}, SignalNames(form, 0))
    End Sub

End Class
