''' <summary>
''' Shows an end user license agreement read from an RTF file, and reports OK or Cancel to the
''' caller through DialogResult before closing.
''' </summary>
Public Class License_Agreement_Dialog
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set before Close so that the code that opened the dialog can tell which
        ' button ended it.
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub License_Agreement_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "End User License Agreement"
        ' The relative file name resolves against the process's current directory, and LoadFile
        ' throws if the file is missing or is not valid RTF.
        RichTextBox1.LoadFile("EULA Full 101101 General.rtf")
        RichTextBox1.Font = New Font("Microsoft Sans Serif", 6.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
