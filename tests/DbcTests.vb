<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DbcTests

    ''' <summary>
    ''' The demo DBC of ../shared/samples, with MyGear beside Gear, Engine sent cyclically (send
    ''' type 0) and the more lines given; encoding "1" is Intel (@1), "0" Motorola (@0).
    ''' </summary>
    Private Shared Function WriteDbc(encoding As String, Optional doors_encoding As String = Nothing, Optional more As String() = Nothing) As String
        Return Program.WriteFile("demo.dbc", {"VERSION """"", "", "BU_: ECU1 ECU2", "",
            "BO_ 256 Engine: 8 ECU1",
            " SG_ Gear : 0|2@" & encoding & "+ (1,0) [0|3] """" ECU2",
            " SG_ Speed : 8|16@" & encoding & "+ (0.1,0) [0|6553.5] ""km/h"" ECU2",
            " SG_ MyGear : 32|2@" & encoding & "+ (1,0) [0|3] """" ECU2", "",
            "BO_ 512 Body: 2 ECU2",
            " SG_ Doors : 0|4@" & If(doors_encoding, encoding) & "+ (1,0) [0|15] """" ECU1", "",
            "CM_ SG_ 256 Speed ""Vehicle speed"";",
            "BA_DEF_ BO_ ""GenMsgCycleTime"" INT 0 65535;",
            "BA_ ""GenMsgCycleTime"" BO_ 256 20;",
            "BA_ ""GenMsgSendType"" BO_ 256 0;",
            "VAL_ 256 MyGear 0 ""Low"" 1 ""High"" ;",
            "VAL_ 256 Gear 0 ""Park"" 1 ""Drive"" 2 ""Reverse"";"}.Concat(If(more, {})).ToArray())
    End Function

    ''' <summary>Import dbc in the start-up dialog, then Convert with the given options checked.</summary>
    Private Shared Function Import(dbc As String, ParamArray options() As String) As CAN3_Writer.Form1
        Return Program.Start(Dialogs.Click("BtnInportDBC"), Dialogs.PickFile(dbc),
                             Sub(init)
                                 For Each name In options
                                     CType(Dialogs.All(init).First(Function(c) c.Name = name), RadioButton).Checked = True
                                 Next
                                 Dialogs.Click("btnConvertToCAN3Format")(init)
                             End Sub,
                             Dialogs.Click("OK"))
    End Function

    <Test>
    Public Sub Import_IntelDbc_ConvertsMessagesAndSignals()
        ' Signals of up to 2 bits become values (V). Gear takes its own value table, not MyGear's,
        ' with no space before its ";"; more than 2000 BA_ lines are read.
        Dim form = Import(WriteDbc("1", more:=Enumerable.Repeat("BA_ ""GenMsgILSupport"" BO_ 256 1;", 2001).ToArray()), "optConvertToIntelForLSB", "optValBitLen2")
        Assert.AreEqual("Warning", Dialogs.Seen.Last(), "the note on Body's missing cycle time")
        Assert.AreEqual("Intel Standard (Forward lsb)", form.lb_data_notation.Text)
        Assert.AreEqual({"Engine", "Body"}, form.List_CAN_Message.Items.Cast(Of String).ToArray())
        Dim engine = form.CAN_Database(0), body = form.CAN_Database(1)
        Assert.AreEqual({256, 8, 20}, {engine.CAN_ID, engine.CAN_DLC, engine.CAN_INTERVAL})
        Assert.IsTrue(engine.CAN_TYPE, "send type 0 is periodic")
        Assert.AreEqual({512, 2, 100}, {body.CAN_ID, body.CAN_DLC, body.CAN_INTERVAL})
        Dim gear = Program.Signal(form, 0, 0), speed = Program.Signal(form, 0, 1)
        Assert.AreEqual({"Gear", "V", "0", "2"}, {gear.CAN_SIGNAL_NAME, gear.CAN_SIGNAL_TYPE, gear.CAN_SIGNAL_LSB.ToString, gear.CAN_SIGNAL_BITS.ToString})
        Assert.AreEqual({"Park", "Drive", "Reverse"}, gear.CAN_SIGNAL_VALUE_DESCRIPTION.Cast(Of String).Select(Function(d) d.Trim(""""c)).ToArray())
        Assert.AreEqual({"Speed", "F", "(D)*0.1", "km/h", "Vehicle speed", "8"},
                        {speed.CAN_SIGNAL_NAME, speed.CAN_SIGNAL_TYPE, speed.CAN_SIGNAL_Formula, speed.CAN_SIGNAL_UNIT, speed.Signal_Comment, speed.CAN_SIGNAL_LSB.ToString})
        Assert.AreEqual({"G", "(D)"}, {Program.Signal(form, 1, 0).CAN_SIGNAL_TYPE, Program.Signal(form, 1, 0).CAN_SIGNAL_Formula}, "Doors has 4 bits")
    End Sub

    <Test>
    Public Sub Import_MotorolaDbc_TakesTheLsbInForwardOrBackwardNumbering()
        Dim dbc = WriteDbc("0")
        Dim form = Import(dbc, "optConvertToMotorolaForLSB")
        Assert.AreEqual("V", Program.Signal(form, 1, 0).CAN_SIGNAL_TYPE, "Doors has 4 bits, the default")
        Assert.AreEqual("Motorola Forward lsb", form.lb_data_notation.Text)
        ' Gear's MSB is bit 0, so its LSB is bit 7 of the next byte; Speed's MSB is bit 8.
        Assert.AreEqual({15, 25}, {Program.Signal(form, 0, 0).CAN_SIGNAL_LSB, Program.Signal(form, 0, 1).CAN_SIGNAL_LSB})
        form = Import(dbc, "optConvertToMotorolaBkwardLSB")
        Assert.AreEqual("Motorola Backward lsb", form.lb_data_notation.Text)
        Assert.AreEqual({55, 33}, {Program.Signal(form, 0, 0).CAN_SIGNAL_LSB, Program.Signal(form, 0, 1).CAN_SIGNAL_LSB})
        ' Body has 2 bytes, so its bits count from the end of its own frame: Doors' LSB, bit 5 of
        ' byte 1, is bit 5.
        Assert.AreEqual(5, Program.Signal(form, 1, 0).CAN_SIGNAL_LSB)
        ' Doors is a value with no value table: it browses with no value pairs.
        form.List_CAN_Message.SelectedIndex = 1
        Dim browsed As String = Nothing
        Dialogs.Answer(Sub(f)
                           browsed = CType(f, CAN3_Writer.Browse_CAN_Message).List_CAN_Signal.Items(0).SubItems(6).Text
                           Dialogs.Click("OK_Button")(f)
                       End Sub)
        form.BTN_Browse.PerformClick()
        Assert.AreEqual("", browsed)
    End Sub

    <Test>
    Public Sub SignalValues_LeaveOutTablesOfNoMessage()
        Dim form = Program.Start()
        Dialogs.Answer(Dialogs.Click("OK"))
        Dim values = form.Get_Signal_Value(WriteDbc("1", more:={"VAL_ EnvMode 0 ""Off"" 1 ""On"" ;"}))
        Assert.AreEqual({"MyGear", "Gear"}, values.Select(Function(v) v.name).ToArray())
    End Sub

    <Test>
    Public Sub Import_MixedDbc_IsRefused()
        Dim form = Program.Start(Dialogs.Click("BtnInportDBC"), Dialogs.PickFile(WriteDbc("1", "0")), Dialogs.Click("OK"), Dialogs.Click("Cancel_Button"))
        Assert.AreEqual("Warning", Dialogs.Seen(2))
        Assert.AreEqual(0, form.List_CAN_Message.Items.Count)
    End Sub

End Class
