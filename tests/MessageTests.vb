''' <summary>
''' Tests adding, updating, removing, sorting and browsing CAN messages in the main window.
''' Configure builds a dialog answer that fills only the CAN_ID_Configure fields it is given and
''' presses OK, and NewFile starts an empty new file through the start-up dialog. Before each button
''' click, Dialogs.Answer queues one action per dialog the click will raise, in the order they
''' appear. Dialogs.Seen then lists the dialog titles, so refusals can be checked. Results are read
''' back from the message list, the CAN_Database entries and the two info labels.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MessageTests

    ''' <summary>Fills CAN_ID_Configure's fields that are given, then OK.</summary>
    Private Shared Function Configure(Optional name As String = Nothing, Optional id As String = Nothing, Optional extended As Boolean = False,
                                      Optional dlc As Integer = -1, Optional interval As Integer = -1) As Action(Of Form)
        ' The returned action runs when the dialog appears, with the arguments captured in the
        ' closure; Nothing or -1 leaves a field as the dialog shows it, so an update can change
        ' only the name or ID, but CB_Extended is always set, so leaving extended out clears it.
        Return Sub(f)
                   Dim dialog = CType(f, CAN3_Writer.CAN_ID_Configure)
                   If name IsNot Nothing Then dialog.TB_CAN_NAME.Text = name
                   If id IsNot Nothing Then dialog.TB_CAN_ID.Text = id
                   dialog.CB_Extended.Checked = extended
                   If dlc >= 0 Then dialog.NUD_DLC.Value = dlc
                   If interval >= 0 Then dialog.NUD_Interval.Value = interval
                   ' OK is pressed last, after every given field is filled.
                   dialog.OK_Button.PerformClick()
               End Sub
    End Function

    Private Shared Function NewFile() As CAN3_Writer.Form1
        ' Button1 of the start-up dialog makes a new file, and the notation dialog is accepted
        ' with whatever it preselects.
        Return Program.Start(Dialogs.Click("Button1"), Dialogs.PickFile(Program.NewPath("new.ini")), Dialogs.Click("OK_Button"))
    End Function

    <Test>
    Public Sub Add_NewMessages_RefusesAnExistingIdAndIdsPastTheLimit()
        Dim form = NewFile()
        Dialogs.Answer(Configure("Engine", "0x100"))
        ' The added message becomes the selected one, so after the second add the selection is
        ' index 1.
        form.BTN_ADD_CAN_MSG.PerformClick()
        Dialogs.Answer(Configure("Ext", "0x18FF0001", extended:=True))
        form.BTN_ADD_CAN_MSG.PerformClick()
        Assert.AreEqual({"Engine", "Ext"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
        Assert.AreEqual(1, form.List_CAN_Message.SelectedIndex)
        ' The hex text 0x100 is stored as the number 256; the standard and the extended message
        ' store different CAN_EXTENSION values.
        Assert.AreEqual({256, 2}, {form.CAN_Database(0).CAN_ID, form.CAN_Database(0).CAN_EXTENSION})
        Assert.AreEqual({&H18FF0001, 4}, {form.CAN_Database(1).CAN_ID, form.CAN_Database(1).CAN_EXTENSION})

        ' The same ID again: refused; No gives up the new message.
        Dialogs.Answer(Configure("Copy", "256"), Dialogs.Click("No"))
        ' The ID is given in decimal, 256, and still matches Engine's 0x100.
        form.BTN_ADD_CAN_MSG.PerformClick()
        ' 0x800 needs 12 bits: refused until it is extended, then 0x20000000 needs 30 bits.
        Dialogs.Answer(Configure("Big", "0x800"), Dialogs.Click("OK"), Configure(extended:=True, id:="0x20000000"), Dialogs.Click("OK"), Dialogs.Click("Cancel"))
        form.BTN_ADD_CAN_MSG.PerformClick()
        ' Skip(3) drops the three dialogs of NewFile, and the filter drops the configure dialogs,
        ' titled CAN Message, leaving the refusal titles in the order they came.
        Assert.AreEqual({"Existing CAN Message ID found", "Identifier value out of range", "Identifier value out of range"},
                        Dialogs.Seen.Skip(3).Where(Function(t) t <> "CAN Message").ToArray())
        ' None of the refused adds left a message behind.
        Assert.AreEqual(2, form.CAN_Database.Count)
        ' Descending name order puts Ext first, although it was added second.
        form.MsgNameDecendingToolStripMenuItem.PerformClick()
        Assert.AreEqual({"Ext", "Engine"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
    End Sub

    <Test>
    Public Sub Update_EditsTheHeaderAndRefusesAnExistingId()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' DLC and interval change, while the ID field keeps the 0x100 of the selected Engine.
        Dialogs.Answer(Configure("Motor", dlc:=6, interval:=20))
        form.BTN_UPDATE_CAN_MSG.PerformClick()
        Assert.AreEqual("Motor", form.List_CAN_Message.Items(0))
        ' With ID_IS_HEX on, the header shows the ID in hex with its standard 11-bit form, and it
        ' shows the DLC in hex as well.
        Assert.AreEqual("Name: Motor" & vbNewLine & "ID: 0x100  Standard (11 Bits)" & vbNewLine & "DLC: 0x6 bytes", form.CAN_Message_Info.Text)
        ' Interval and type are on a separate label; Engine stays Periodic.
        Assert.AreEqual("Interval: 20 ms" & vbNewLine & "Type: Periodic", form.Transmission_Info.Text)
        Assert.AreEqual(2, form.CAN_Database(0).CAN_SIGNALS.Count, "the signals stay")

        ' Moving Engine onto Body's ID 0x200 is refused; No gives up the edit, so the ID stays
        ' 256.
        Dialogs.Answer(Configure(id:="0x200"), Dialogs.Click("No"))
        form.BTN_UPDATE_CAN_MSG.PerformClick()
        Assert.AreEqual("Existing CAN Message ID found", Dialogs.Seen.Last())
        Assert.AreEqual(256, form.CAN_Database(0).CAN_ID)
    End Sub

    <Test>
    Public Sub Open_DuplicateIds_AreRenumberedOrDropped()
        ' The added header reuses ID 256, and the signal line after it also names 256.
        Dim records = Program.Demo.Concat({"@Periodic,256,EngineCopy,8,S,10,1", "256,Rpm,16,16,0,G,engine speed,{}"}).ToArray()
        ' Yes answers the duplicate prompt, and the Configure that follows gives the duplicate the
        ' new ID 0x300.
        Dim form = Program.Open(Program.WriteEncoded("dup.ini", records), Dialogs.Click("Yes"), Configure(id:="0x300"))
        ' Seen(2) is the first dialog after the two that Open answers.
        Assert.AreEqual("Duplicate ID found", Dialogs.Seen(2))
        Assert.AreEqual({"Engine", "Body", "EngineCopy"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
        ' The renumbered message is kept as the third entry, after Demo's two.
        Assert.AreEqual(&H300, form.CAN_Database(2).CAN_ID)
        ' No drops the duplicate, leaving only Demo's messages.
        form = Program.Open(Program.WriteEncoded("dup.ini", records), Dialogs.Click("No"))
        Assert.AreEqual({"Engine", "Body"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
    End Sub

    <Test>
    Public Sub RemoveSortAndBrowse()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        form.MsgNameAscendingToolStripMenuItem.PerformClick()
        Assert.AreEqual({"Body", "Engine"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
        form.MsgNameDecendingToolStripMenuItem.PerformClick()
        Assert.AreEqual({"Engine", "Body"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())

        ' browsed is filled inside the answer while the dialog is still open, and it is read after
        ' the click returns.
        Dim browsed As String() = Nothing
        Dialogs.Answer(Sub(f)
                           Dim browse = CType(f, CAN3_Writer.Browse_CAN_Message)
                           ' Row 1 of the browsed message is Speed, and its sub-item 2 is the
                           ' start bit, 8.
                           browsed = {browse.CAN_ID.Text, browse.List_CAN_Signal.Items(1).SubItems(1).Text, browse.List_CAN_Signal.Items(1).SubItems(2).Text}
                           ' Unchecking ID_IS_HEX turns 0x100 into 256, and checking DATA_IS_HEX
                           ' turns the start bit 8 into 0x8.
                           browse.ID_IS_HEX.Checked = False
                           browse.DATA_IS_HEX.Checked = True
                           browsed = browsed.Concat({browse.CAN_ID.Text, browse.List_CAN_Signal.Items(1).SubItems(2).Text}).ToArray()
                           browse.OK_Button.PerformClick()
                       End Sub)
        ' Browse opens on the selected message, Engine, which is first after the descending sort.
        form.BTN_Browse.PerformClick()
        Assert.AreEqual({"ID: 0x100 (11bits)", "Speed", "8", "ID: 256 (11bits)", "0x8"}, browsed)

        ' Two Yes answers confirm the two removals in turn.
        Dialogs.Answer(Dialogs.Click("Yes"), Dialogs.Click("Yes"))
        ' The first removal takes the selected Engine.
        form.BTN_REMOVE_CAN_MSG.PerformClick()
        Assert.AreEqual({"Body"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
        form.BTN_REMOVE_CAN_MSG.PerformClick()
        Assert.AreEqual(0, form.List_CAN_Message.Items.Count)
        ' Removing the last message also clears the header text.
        Assert.AreEqual("", form.CAN_Message_Info.Text)
    End Sub

    <Test>
    Public Sub Sort_MoreThan64Messages()
        ' Sixty-five headers with IDs 1 to 65 and names M101 to M165; the names all have the same
        ' width, so text order and numeric order agree.
        Dim headers = Enumerable.Range(1, 65).Select(Function(i) "@Periodic," & i & ",M" & (i + 100) & ",8,S,100,1")
        Dim form = Program.Open(Program.WriteEncoded("many.ini", {"WT CAN Message Data Initialisation File,01000000,T,MN_FLSB"}.Concat(headers).ToArray()))
        form.MsgNameDecendingToolStripMenuItem.PerformClick()
        Assert.AreEqual({"M165", "M164"}, form.List_CAN_Message.Items.Cast(Of String).Take(2).ToArray())
        form.MsgNameAscendingToolStripMenuItem.PerformClick()
        Assert.AreEqual({"M101", "M102"}, form.List_CAN_Message.Items.Cast(Of String).Take(2).ToArray())
        ' Sorting neither drops nor duplicates a message.
        Assert.AreEqual(65, form.CAN_Database.Count)
    End Sub

    <Test>
    Public Sub HexToggles_RedrawTheHeaderAndTheSignals()
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' Toggling ID_IS_HEX redraws the header at once, without reselecting the message.
        form.ID_IS_HEX.Checked = False
        StringAssert.Contains("ID: 256 ", form.CAN_Message_Info.Text)
        form.ID_IS_HEX.Checked = True
        StringAssert.Contains("ID: 0x100 ", form.CAN_Message_Info.Text)
        ' Selecting Speed fills the F panel, so F_Conditional_Value holds its default, 65535.
        form.List_CAN_Signal.Items(1).Selected = True
        form.DATA_IS_HEX.Checked = True
        ' Sub-items 2 to 4 are Speed's start bit 8, length 16 and start-up value 0, all shown in
        ' hex.
        Assert.AreEqual({"0x8", "0x10", "0x0"}, {1, 2, 3}.Select(Function(c) form.List_CAN_Signal.Items(1).SubItems(c + 1).Text).ToArray())
        Assert.AreEqual("0xFFFF", form.F_Conditional_Value.Text)
        ' Clearing DATA_IS_HEX returns both the row and the panel to decimal.
        form.DATA_IS_HEX.Checked = False
        Assert.AreEqual("8", form.List_CAN_Signal.Items(1).SubItems(2).Text)
        Assert.AreEqual("65535", form.F_Conditional_Value.Text)
    End Sub

End Class
