''' <summary>
''' Starts the program and drives its main window through menu clicks, checking the dialog titles
''' recorded in Dialogs.Seen. The fixture runs in a single-threaded apartment, as Windows Forms
''' requires, and each test begins by calling Program.Start.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    <Test>
    Public Sub Start_ShowsTheMainWindowBehindTheStartUpDialog()
        Dim form = Program.Start()
        ' Only the first 26 characters of each title are compared, so the start-up dialog's title
        ' may carry extra text after "Load Message Database File".
        Assert.AreEqual({"Load Message Database File"}, Dialogs.Seen.Select(Function(t) t.Substring(0, 26)).ToArray())
        Assert.That(form.Visible)
        Assert.AreEqual(New String() {"V - Value", "F - Formulae", "B - Bitwise", "AC - Alive Counter", "RC - Rolling Counter", "CS - Checksums", "G - General", "S - Spare"},
                        form.CB_Signal_Type.Items.Cast(Of String).ToArray())
    End Sub

    <Test>
    Public Sub HelpMenu_ShowsTheLicenceAndAbout()
        Dim form = Program.Start()
        ' The licence file is copied into the working directory, overwriting any earlier copy.
        IO.File.Copy(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "EULA Full 101101 General.rtf"), "EULA Full 101101 General.rtf", True)
        Dialogs.Answer(Dialogs.Click("OK_Button"))
        form.LicenseAgreementToolStripMenuItem.PerformClick()
        Dialogs.Answer(Dialogs.Click("OK"))
        form.AboutToolStripMenuItem.PerformClick()
        ' Skip(1) drops the start-up dialog's title, which is always seen first.
        Assert.AreEqual({"End User License Agreement", "About"}, Dialogs.Seen.Skip(1).ToArray())
    End Sub

    <Test>
    Public Sub Exit_ClosesTheProgram()
        Dim form = Program.Start()
        form.ExitToolStripMenuItem.PerformClick()
        Assert.That(form.IsDisposed)
    End Sub

End Class
