''' <summary>
''' Tests opening and saving parameter files through the main window. Each test starts the program
''' with Program.Open or Program.Start, which queue an answer for each dialog the start-up raises.
''' The test then checks the lists, text fields and CAN_Database that the form fills. Before a menu
''' click, Dialogs.Answer queues answers for the dialogs that click will raise, and Dialogs.Seen
''' collects dialog titles so a test can check which prompt came last or that none came. Round-trip
''' tests save through the menu and reopen the result, and STA is set because WinForms windows and
''' dialogs need a single-threaded apartment.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FileTests

    ''' <summary>
    ''' Reads a list box's items as strings for array comparison; Cast throws if any item is not a
    ''' String.
    ''' </summary>
    Private Shared Function Names(list As ListBox) As String()
        Return list.Items.Cast(Of String).ToArray()
    End Function

    <Test>
    Public Sub Open_EncodedFile_FillsTheWindow()
        ' Demo has two messages: Engine (ID 256, two signals) and Body (ID 512, DLC 2), under a
        ' header with title Demo and notation MN_FLSB.
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        Assert.AreEqual({"Engine", "Body"}, Names(form.List_CAN_Message))
        Assert.AreEqual("Demo", form.TB_Project_Title.Text)
        ' The MN_FLSB code in the header shows as this longer text.
        Assert.AreEqual("Motorola Forward lsb", form.lb_data_notation.Text)
        ' Opening selects the first message, so the signal list shows Engine's signals.
        Assert.AreEqual(0, form.List_CAN_Message.SelectedIndex)
        ' Sub-item 1 of a signal row is its name and sub-item 5 its type, shown as the code letter
        ' plus a word: V becomes V - Value.
        Assert.AreEqual("Gear", form.List_CAN_Signal.Items(0).SubItems(1).Text)
        Assert.AreEqual("V - Value", form.List_CAN_Signal.Items(0).SubItems(5).Text)
        ' One grid row per data byte: Body has a DLC of 2.
        form.List_CAN_Message.SelectedIndex = 1
        Assert.AreEqual(2, form.DataGridView1.Rows.Count)
        ' A repeat field that does not parse leaves the interval and the default repeat.
        Dim records = Program.Demo.ToArray()
        ' Record 4 is Body's header; its last field, the repeat, is 3 in Demo and is replaced here
        ' by x, while the interval 50 before it stays readable.
        records(4) = "@Event,512,Body,2,S,50,x"
        form = Program.Open(Program.WriteEncoded("repeat.ini", records))
        ' CAN_Database(1) is Body, the second header in the file.
        Assert.AreEqual({50, 1}, {form.CAN_Database(1).CAN_INTERVAL, form.CAN_Database(1).CAN_REPEAT})
    End Sub

    <Test>
    Public Sub SaveAs_ThenOpen_GivesTheSameData()
        ' NewPath deletes any leftover file, so the later Open reads only what Save As writes.
        Dim saved = Program.NewPath("saved.ini")
        Dim form = Program.Open(Program.WriteEncoded("demo.ini", Program.Demo))
        ' The answer is queued before the click so that the file dialog raised by Save As receives
        ' the new path.
        Dialogs.Answer(Dialogs.PickFile(saved))
        form.SaveAsToolStripMenuItem.PerformClick()

        form = Program.Open(saved)
        ' Start cleared Seen, so two entries are the two dialogs Open answers; a third would be a
        ' prompt such as a version or syntax warning.
        Assert.AreEqual(2, Dialogs.Seen.Count, "no prompt on opening a saved file")
        Assert.AreEqual({"Engine", "Body"}, Names(form.List_CAN_Message))
        Dim gear = Program.Signal(form, 0, 0)
        ' The bracketed [3=Invalid] of the demo record comes back as the fourth value description,
        ' after the three plain value pairs.
        Assert.AreEqual({"Park", "Drive", "Reverse", "Invalid"}, gear.CAN_SIGNAL_VALUE_DESCRIPTION)
        Assert.AreEqual("gear lever", gear.Signal_Comment)
        Dim speed = Program.Signal(form, 0, 1)
        ' Speed's 65535=Invalid becomes the default description and default value of this F
        ' signal.
        Assert.AreEqual({"(D)*0.1", "km/h", "Invalid", "65535"}, {speed.CAN_SIGNAL_Formula, speed.CAN_SIGNAL_UNIT, speed.CAN_FORMULA_DEFAULT_DESCRIPTION, speed.CAN_FORMULA_DEFAULT_VALUE.ToString})
        Dim doors = Program.Signal(form, 1, 0)
        ' Each bit description is an array whose first element is the text; b0 and b1 give two
        ' entries.
        Assert.AreEqual({"Driver door", "Passenger door"}, doors.CAN_SIGNAL_BIT_DESCRIPTION.Select(Function(d) d(0)).ToArray())
        ' Body's interval 50 and repeat 3 survive the round trip.
        Assert.AreEqual({50, 3}, {form.CAN_Database(1).CAN_INTERVAL, form.CAN_Database(1).CAN_REPEAT})
    End Sub

    <Test>
    Public Sub Save_OpenedFile_WritesInPlaceAndKeepsABackup()
        Dim file = Program.WriteEncoded("demo.ini", Program.Demo)
        Dim form = Program.Open(file)
        form.TB_Project_Title.Text = "Renamed"
        ' Save writes over the opened path and leaves a copy beside it whose name ends in bk.
        form.SaveToolStripMenuItem.PerformClick()
        Assert.That(IO.File.Exists(file & "bk"))
        form = Program.Open(file)
        ' Reopening shows the new title was written into the same file.
        Assert.AreEqual("Renamed", form.TB_Project_Title.Text)
    End Sub

    <Test>
    Public Sub Open_OldLayout_LoadsAndSaveAsksAboutTheOldVersion()
        ' Each type's default in brackets, with a decimal value.
        Dim file = Program.WriteFile("old.ini", Program.DemoOld.Concat({
            "0x100,Engine,Spare,24,4,0,S,[5=Five]",
            "0x100,Engine,Counter,28,4,0,RC,(D),I=10,[14=Stuck]",
            "0x100,Engine,Temp,32,8,0,F,(D)-40,degC,[250=Invalid]",
            "0x200,Body,Locks,4,4,0,B,b0:Front,[12=Locked]",
            "0x200,Body,Lamp,8,4,0,G,lamp,[9=Off]"}).ToArray())
        ' DemoOld is plain text, with @ header lines and the message name on each signal line; the
        ' lines added to it give one signal of each remaining type.
        Dim form = Program.Open(file)
        Assert.AreEqual(2, Dialogs.Seen.Count, "no syntax error")
        Assert.AreEqual({"Engine", "Body"}, Names(form.List_CAN_Message))
        ' The bracketed defaults land in CAN_FORMULA_DEFAULT_VALUE for S, RC, F, B and G alike;
        ' the indices pick the added signals after Gear and Speed in Engine and after Doors in
        ' Body.
        Assert.AreEqual({5, 14, 250, 12, 9}, {Program.Signal(form, 0, 2), Program.Signal(form, 0, 3), Program.Signal(form, 0, 4), Program.Signal(form, 1, 1), Program.Signal(form, 1, 2)}.Select(Function(s) s.CAN_FORMULA_DEFAULT_VALUE).ToArray())
        Assert.AreEqual("Demo old", form.TB_Project_Title.Text)
        Assert.AreEqual({"Park", "Drive", "Reverse"}, Program.Signal(form, 0, 0).CAN_SIGNAL_VALUE_DESCRIPTION.Take(3).ToArray())
        ' Saving a file read in the old layout raises a prompt titled Warning, answered here with
        ' Cancel.
        Dialogs.Answer(Dialogs.Click("Cancel"))
        form.SaveToolStripMenuItem.PerformClick()
        Assert.AreEqual("Warning", Dialogs.Seen.Last())
    End Sub

    <Test>
    Public Sub Open_RefusedFiles()
        ' A text file of neither layout.
        Program.Open(Program.WriteFile("other.ini", "hello", "world"), Dialogs.Click("OK"))
        ' The title is matched exactly as the program writes it.
        Assert.AreEqual("Parameter (INI) File Validataion", Dialogs.Seen.Last())
        ' A line that names no message: the syntax error prompt; No leaves the window empty.
        Dim form = Program.Open(Program.WriteEncoded("bad.ini", Program.Demo.Concat({"999,X,0,1,0,V,{}"}).ToArray()), Dialogs.Click("No"))
        Assert.AreEqual("Syntax Error", Dialogs.Seen.Last())
        ' With No, nothing from the file is kept.
        Assert.AreEqual(0, form.List_CAN_Message.Items.Count)
        ' Another version of the encoded layout: Yes converts it.
        Dim records = Program.Demo.ToArray()
        ' Only the version field differs from Demo's header.
        records(0) = "WT CAN Message Data Initialisation File,00090000,Demo,MN_FLSB"
        ' Yes answers the version prompt, after which both messages load as usual.
        form = Program.Open(Program.WriteEncoded("v09.ini", records), Dialogs.Click("Yes"))
        Assert.AreEqual("Parameter (INI) File Version Validataion", Dialogs.Seen.Last())
        Assert.AreEqual({"Engine", "Body"}, Names(form.List_CAN_Message))
    End Sub

    <Test>
    Public Sub New_ThenSaveAs_WritesAFileThatOpens()
        Dim file = Program.NewPath("new.ini")
        ' The first step presses Button1 of the start-up dialog for a new file, the second picks
        ' its path, and the third checks Intel in the notation dialog before pressing OK.
        Dim form = Program.Start(Dialogs.Click("Button1"), Dialogs.PickFile(file),
                                 Sub(notation)
                                     CType(notation, CAN3_Writer.CAN3_DataNotation).rb_intel.Checked = True
                                     Dialogs.Click("OK_Button")(notation)
                                 End Sub)
        Assert.AreEqual("Intel (Standard) Forward lsb", form.lb_data_notation.Text)
        ' With no message yet, the grid still shows 8 rows.
        Assert.AreEqual(8, form.DataGridView1.Rows.Count)
        Assert.AreEqual(0, form.List_CAN_Message.Items.Count)
        Dialogs.Answer(Dialogs.PickFile(file))
        form.SaveAsToolStripMenuItem.PerformClick()
        form = Program.Open(file)
        Assert.AreEqual(2, Dialogs.Seen.Count, "no prompt on opening it")
        ' The notation chosen at creation is written to the file and read back.
        Assert.AreEqual("Intel (Standard) Forward lsb", form.lb_data_notation.Text)
    End Sub

    <Test>
    Public Sub SaveAs_WithNothingOpen_SaysTheDatabaseIsEmpty()
        ' With no steps, Start presses Cancel_Button on the start-up dialog, so the database stays
        ' empty.
        Dim form = Program.Start()
        Dialogs.Answer(Dialogs.Click("OK"))
        ' Save As on an empty database raises a Warning, which the queued OK closes.
        form.SaveAsToolStripMenuItem.PerformClick()
        Assert.AreEqual("Warning", Dialogs.Seen.Last())
    End Sub

End Class
