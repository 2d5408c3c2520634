<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    <Test>
    Public Sub Start_ShowsTheMainWindowBehindTheStartUpDialog()
        Dim form = Program.Start()
        Assert.AreEqual("CAN3 Writer", form.Text)
        Assert.That(form.Visible)
        Assert.AreEqual(New String() {"V - Value", "F - Formulae", "B - Bitwise", "AC - Alive Counter", "RC - Rolling Counter", "CS - Checksums", "G - General", "S - Spare"},
                        form.CB_Signal_Type.Items.Cast(Of String).ToArray())
    End Sub

End Class
