' Handles the form's menu commands and shows details of the selected CAN message. Exit closes the
' form, License Agreement opens a modal dialog, and About shows the application title and version.
' New can first save through the Save handler, then asks for a new file path and a data notation.
' It then clears the lists, text boxes and CAN_Database, and sets the selection indices to -1.
' Display_CAN_Message_Info fills the two info text boxes from one CAN_Database entry, in hex or
' decimal depending on ID_IS_HEX.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub LicenseAgreementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseAgreementToolStripMenuItem.Click
        Dim license_dialog As New License_Agreement_Dialog
        license_dialog.ShowDialog()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show(My.Application.Info.Title & vbNewLine & "Version " & My.Application.Info.Version.ToString, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Dim msgBoxReturnVal As System.Windows.Forms.DialogResult
        Dim MySaveFileDialog As New System.Windows.Forms.SaveFileDialog


        ' Offer a save only when a database already exists from an earlier New or load; on first
        ' use there is nothing to keep.
        If CAN_Database IsNot Nothing Then

            msgBoxReturnVal = MessageBox.Show("Save current data file before create a new one?", _
                                              "OBRETIX CAN Message Parameter Data File Tool", _
                                              MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Information)

            If (msgBoxReturnVal = System.Windows.Forms.DialogResult.Yes) Then
                ' Reuses the Save menu handler and runs before current_file_name is overwritten
                ' below, so the old data goes to the old file.
                Call SaveToolStripMenuItem_Click(sender, e)
            End If

        End If

        MySaveFileDialog.DefaultExt = "*.ini"
        MySaveFileDialog.Filter = "INI File (*.ini)|*.ini|All Files (*.*)|*.*"
        MySaveFileDialog.InitialDirectory = Me.fileOpenDirectory
        MySaveFileDialog.Title = "Create New CAN Message Parameter Data File"

        ' Cancelling the dialog leaves the current file, data and screen state untouched.
        If MySaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK _
            And MySaveFileDialog.FileName.Length > 0 Then
            current_file_name = MySaveFileDialog.FileName

            Dim myDataNotation As New CAN3_DataNotation
            ' An empty string means no notation has been chosen yet; otherwise the dialog is given
            ' the current notation.
            If Not data_notation.Equals("") Then
                myDataNotation.data_notation = data_notation
            End If

            myDataNotation.ShowDialog()
            data_notation = myDataNotation.data_notation
            ' The code from the dialog selects both the enum index and the label text. Only these
            ' three codes are matched, and any other value leaves the index, label and grid as
            ' they were.
            If data_notation.Equals("MN_FLSB") Then
                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_FLSB
                lb_data_notation.Text = "Motorola Forward lsb"

                Fill_DataGridView(data_notation_idx)
            ElseIf data_notation.Equals("MN_BLSB") Then

                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_BLSB
                lb_data_notation.Text = "Motorola Backward lsb"

                Fill_DataGridView(data_notation_idx)
            ElseIf data_notation.Equals("IN_FLSB") Then
                data_notation_idx = New_Data_Module.DATA_NOTATION.IN_FLSB
                lb_data_notation.Text = "Intel (Standard) Forward lsb"

                Fill_DataGridView(data_notation_idx)
            End If

            GroupBox1.Enabled = True

            Me.List_CAN_Message.Items.Clear()
            List_CAN_Signal.Items.Clear()

            TB_Project_Title.Text = ""
            CAN_Message_Info.Text = ""
            Transmission_Info.Text = ""

            ' Clearing keeps the same ArrayList instance. If there was none, one is created, so
            ' after a successful New the database is never Nothing.
            If CAN_Database IsNot Nothing Then
                CAN_Database.Clear()
            Else
                CAN_Database = New ArrayList
            End If

            ' -1 means nothing is selected; Display_CAN_Message_Info blanks both boxes for any
            ' negative index.
            current_can_index = -1
            current_signal_index = -1
            current_signal_list_index = -1

            gbDummyBox.BringToFront()


        End If


    End Sub

    ''' <summary>
    ''' Members are read late-bound from the ArrayList items. A non-negative index must be below
    ''' CAN_Database.Count, or Item throws.
    ''' </summary>
    Private Sub Display_CAN_Message_Info(ByVal index As Integer)

        If index < 0 Then
            CAN_Message_Info.Text = ""
            Transmission_Info.Text = ""
        Else
            CAN_Message_Info.Text = ""
            CAN_Message_Info.Text += "Name: " + CAN_Database.Item(index).CAN_NAME

            If ID_IS_HEX.Checked = True Then
                ' Hex returns uppercase digits without a prefix. For example, CAN_ID 291 shows as
                ' "ID: 0x123", and in the decimal branch as "ID: 291".
                CAN_Message_Info.Text += vbNewLine + "ID: 0x" + Hex(CAN_Database.Item(index).CAN_ID)
            Else
                CAN_Message_Info.Text += vbNewLine + "ID: " + CAN_Database.Item(index).CAN_ID.ToString
            End If

            ' Only an extension value of exactly &H4 is shown as extended; every other value is
            ' shown as standard.
            If CAN_Database.Item(index).CAN_EXTENSION = &H4 Then
                CAN_Message_Info.Text += "  Extended (29 Bits)"
            Else
                CAN_Message_Info.Text += "  Standard (11 Bits)"
            End If

            CAN_Message_Info.Text += vbNewLine


            If ID_IS_HEX.Checked = True Then
                ' DLC follows the hex setting, so 8 shows as "0x8 bytes" here and as "8 bytes"
                ' below. The interval is always shown in decimal milliseconds.
                CAN_Message_Info.Text += "DLC: " + "0x" + Hex(CAN_Database.Item(index).CAN_DLC) + " bytes"

                Transmission_Info.Text = ""
                Transmission_Info.Text += "Interval: " + CAN_Database.Item(index).CAN_INTERVAL.ToString + " ms"
                ' CAN_TYPE is tested as a Boolean. True shows Periodic, and false shows an event
                ' message with its repeat count.
                If CAN_Database.Item(index).CAN_TYPE Then
                    Transmission_Info.Text += vbNewLine + "Type: Periodic"
                Else
                    Transmission_Info.Text += vbNewLine + "Type: Event - Repeat: 0x" + Hex(CAN_Database.Item(index).CAN_REPEAT)
                End If
            Else

                ' This branch builds the same lines as the hex branch, with every number in
                ' decimal.
                CAN_Message_Info.Text += "DLC: " + CAN_Database.Item(index).CAN_DLC.ToString + " bytes"

                Transmission_Info.Text = ""
                Transmission_Info.Text += "Interval: " + CAN_Database.Item(index).CAN_INTERVAL.ToString + " ms"
                If CAN_Database.Item(index).CAN_TYPE Then
                    Transmission_Info.Text += vbNewLine + "Type: Periodic"
                Else
                    Transmission_Info.Text += vbNewLine + "Type: Event - Repeat:" + CAN_Database.Item(index).CAN_REPEAT.ToString
                End If

            End If



        End If

    End Sub

End Class
