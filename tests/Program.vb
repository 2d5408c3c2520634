''' <summary>The program's main window, started anew for each test as the program starts it.</summary>
Public Module Program
    Public Function Start() As CAN3_Writer.Form1
        CAN3_Writer.My.MyProject.Forms.Form1 = Nothing
        Dim form = CAN3_Writer.My.MyProject.Forms.Form1
        ' Form1_Load shows the start-up dialog: Cancel leaves the main window open.
        Dialogs.Answer(Dialogs.Click("Cancel_Button"))
        form.Show()
        Assert.AreEqual(1, Dialogs.Seen.Count, "the start-up dialog")
        Return form
    End Function
End Module
