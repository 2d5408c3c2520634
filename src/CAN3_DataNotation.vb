''' <summary>
''' Modal dialog for choosing one of three notation codes by radio button. The caller may set
''' data_notation before showing it, and Load checks the matching button. OK writes the checked
''' button's code back and returns OK, while Cancel leaves the field unchanged.
''' </summary>
Public Class CAN3_DataNotation

    Public data_notation As String = ""

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If rb_intel.Checked Then
            Me.data_notation = "IN_FLSB"
        ElseIf rb_MBackward.Checked Then
            Me.data_notation = "MN_BLSB"
        ElseIf rb_MForward.Checked Then
            Me.data_notation = "MN_FLSB"
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CAN3_DataNotation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Checked first so that an empty or unrecognised data_notation still opens with a
        ' selection.
        rb_MForward.Checked = True

        If Me.data_notation.Equals("MN_FLSB") Then
            rb_MForward.Checked = True
        ElseIf Me.data_notation.Equals("MN_BLSB") Then
            rb_MBackward.Checked = True
        ElseIf Me.data_notation.Equals("IN_FLSB") Then
            rb_intel.Checked = True
        End If

    End Sub
End Class
