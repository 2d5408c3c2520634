' Loads and saves the form's CAN message parameter (INI) file, and restores the last-used folders
' at start-up. Form1_Load prepares the form, reads the remembered folders and then shows the
' start-up dialog, which leads to New or Open. Open inspects the first bytes of the file to choose
' a reader, builds data_module, validates it and fills the message list and data-notation view
' from it. Save and Save As both turn the text from New_Generate_File into bytes and send them
' through OutCharToFile. These routines share legacy file number 1 for their output, and number 2
' for the debug copy.
Imports System.Math
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form "

#Region " Windows Form Designer generated code "
#End Region
#End Region

#Region " Form Event "

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initialise currently selected CAN Message, signal index to negative to indicate that no valid selection has been made
        current_can_index = -1
        ' With -1 as the current message index, Check_Multiple_CAN_ID skips no entry, so every
        ' message in the database is compared until a real selection is made.
        current_signal_index = -1
        current_signal_list_index = -1


        ID_IS_HEX.Checked = True 'Will always try to to do hexdecimal format

        'initialise signal GUI hide other gorupbox except the dummy bottom right
        gbTypeV.Left = gbDummyBox.Left : gbTypeV.Top = gbDummyBox.Top
        ' All the signal-type group boxes are stacked at gbDummyBox's position, so only the one in
        ' front is visible; gbDummyBox is brought to the front once initialisation ends.
        gbTypeF.Left = gbDummyBox.Left : gbTypeF.Top = gbDummyBox.Top
        gbTypeB.Left = gbDummyBox.Left : gbTypeB.Top = gbDummyBox.Top
        gbTypeAC.Left = gbDummyBox.Left : gbTypeAC.Top = gbDummyBox.Top
        gbTypeRC.Left = gbDummyBox.Left : gbTypeRC.Top = gbDummyBox.Top
        gbTypeCS.Left = gbDummyBox.Left : gbTypeCS.Top = gbDummyBox.Top
        gbTypeG.Left = gbDummyBox.Left : gbTypeG.Top = gbDummyBox.Top
        gbTypeS.Left = gbDummyBox.Left : gbTypeS.Top = gbDummyBox.Top

        ' This call comes before workDir is built from CA3WorkFolder, and all three
        ' remembered-folder files live under workDir.
        CAN3_GetWTWorkFolder()
        workDir = CA3WorkFolder + "\CAN3"
        TempDir = IO.Path.Combine(workDir, "Temp") & IO.Path.DirectorySeparatorChar

        FileOpenFN = workDir + "\lastopendirectory_CAN3W_Message_Data.txt"
        FileSaveFN = workDir + "\lastsavedirectory_CAN3W_Message_Data.txt"
        FileOpendbcFN = workDir + "\lastopendirectory_CAN3_dbcFile.txt"

        ' The work folder is created here so that the remembered-folder files can be written
        ' later; Open checks for it again before writing.
        If Not Directory.Exists(workDir) Then
            Directory.CreateDirectory(workDir)
        End If

        ' Each remembered-folder file is read for its first line only; a missing file falls back
        ' to the application's start-up folder. The same pattern is used for the save and DBC
        ' folders.
        If File.Exists(FileOpenFN) Then
            Dim reader As New StreamReader(FileOpenFN)
            fileOpenDirectory = reader.ReadLine
            reader.Close()
        Else
            fileOpenDirectory = Application.StartupPath
        End If

        If File.Exists(FileSaveFN) Then
            Dim reader As New StreamReader(FileSaveFN)
            fileSaveDirectory = reader.ReadLine
            reader.Close()
        Else
            fileSaveDirectory = Application.StartupPath
        End If

        If File.Exists(FileOpendbcFN) Then
            Dim reader As New StreamReader(FileOpendbcFN)
            fileOpenDBCDirectory = reader.ReadLine
            reader.Close()
        Else
            fileOpenDBCDirectory = Application.StartupPath
        End If

        ' The mere presence of this marker file turns on EncriptionDebug, which makes both save
        ' routines also write the unencoded bytes to a debug file under TempDir.
        If File.Exists("C:\ProgramData\OBRETIX\CAN3\EnCriptionDebug.txt") Then
            EncriptionDebug = True
        End If

        ' Shows the main form before the modal start-up dialog so it stays behind it. Mono counts
        ' the form as visible already while it loads, so it is hidden first to be shown at once.
        Me.Visible = False
        Me.Visible = True
        ' GroupBox1 stays disabled until Open accepts a file, so an unloaded form cannot be edited
        ' through it.
        GroupBox1.Enabled = False
        Call ActivateFormInitialisation(sender, e)
    End Sub

    ''' <summary>
    ''' Cancel in the start-up dialog loads nothing and leaves GroupBox1 disabled. Otherwise the
    ''' dialog's isNew flag chooses between the New and Open handlers, which receive the original
    ''' sender and event arguments.
    ''' </summary>
    Private Sub ActivateFormInitialisation(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Initialise System Constant -- such as MCU Name, Primitive Data Type etc
        'also select whether to open a new file or an existing file
        Dim dlgInitialisation As New Initialisation_Form
        Dim result As DialogResult
        dlgInitialisation.StartPosition = FormStartPosition.CenterScreen
        result = dlgInitialisation.ShowDialog()
        If result <> Windows.Forms.DialogResult.Cancel Then
            If dlgInitialisation.isNew Then
                NewToolStripMenuItem_Click(sender, e)
            Else
                OpenToolStripMenuItem_Click(sender, e)
            End If
        End If
        gbDummyBox.BringToFront()
    End Sub
#End Region

#Region " Menux option Events "
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim openfiledialog As New OpenFileDialog
        openfiledialog.DefaultExt = "*.ini"
        openfiledialog.Filter = "INI File (*.ini)|*.ini|All Files (*.*)|*.*"
        openfiledialog.InitialDirectory = fileOpenDirectory
        If openfiledialog.ShowDialog() = Windows.Forms.DialogResult.OK And openfiledialog.FileName.Length > 0 Then

            ' The remembered folder is the chosen path up to its last separator. FileMode.Create
            ' truncates the folder file, so only this folder is kept for the next session.
            fileOpenDirectory = openfiledialog.FileName.Substring(0, openfiledialog.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            If Not Directory.Exists(workDir) Then
                Directory.CreateDirectory(workDir)
            End If
            Dim fsFileOpenDirectory As FileStream = New FileStream(FileOpenFN, FileMode.Create)
            Dim swFileOpenDirectory As StreamWriter = New StreamWriter(fsFileOpenDirectory)
            swFileOpenDirectory.Write(fileOpenDirectory)
            swFileOpenDirectory.Close()

            current_file_name = openfiledialog.FileName

            ' File number 1 is shared with Form1_sReadUnicodeChar and with the save routines, so
            ' it must be closed before any of them opens it again.
            FileOpen(1, current_file_name, OpenMode.Binary, OpenAccess.Read)

            Dim strIdentifier As String, byData1 As Byte, byData2 As Byte
            strIdentifier = ""

            ' The first byte XOR 123 and the second byte XOR 255 are taken as two characters. If
            ' they spell WT in any case, the file is treated as non-unicode. Otherwise the file is
            ' reopened from its start and two characters are read with Form1_sReadUnicodeChar
            ' instead.
            FileGet(1, byData1)
            byData1 = byData1 Xor 123
            FileGet(1, byData2)
            byData2 = byData2 Xor 255
            strIdentifier = Chr(byData1) & Chr(byData2)

            If strIdentifier.ToUpper.Equals("WT") Then
                'no unicode char detected
                boIniFileUnicodeFormat = False
            Else
                'unicode char detected
                FileClose(1) 'temporary close the file
                boIniFileUnicodeFormat = True
                'read 2 unicode char
                strIdentifier = ""
                FileOpen(1, current_file_name, OpenMode.Binary, OpenAccess.Read)
                strIdentifier = strIdentifier + Form1_sReadUnicodeChar()
                strIdentifier = strIdentifier + Form1_sReadUnicodeChar()
            End If

            FileClose(1)
            boFileRdOddChar = False

            data_module = Nothing
            ' The identifier is tested again after either reading path. WT sends the file to
            ' New_Data_Module with False; anything else goes to Open_Previous_File with
            ' data_module still Nothing.
            If strIdentifier.ToUpper.Equals("WT") Then 'Program Identifer Detected
                data_module = New New_Data_Module(openfiledialog.FileName, False)
                If Not data_module.FileValidation Then
                    MessageBox.Show("Invalid Parameter (INI) file,", "Parameter (INI) File Validataion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    data_module = Nothing
                    Exit Sub
                End If

                ' Old-version files skip the syntax check below, because this is an ElseIf chain.
                If Not data_module.VersionValidation Then
                    If MessageBox.Show("Old Version (INI) file Detected," + vbCrLf + "Press ""Yes"" to convert it into latest version", "Parameter (INI) File Version Validataion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        Call Open_Previous_File(openfiledialog.FileName)
                    Else
                        data_module = Nothing
                        Exit Sub
                    End If


                ElseIf data_module.Database_Ready = False Then
                    Call Syntax_Error_Prompt()
                End If
            Else
                Call Open_Previous_File((openfiledialog.FileName))
            End If
            ' A file refused on either path leaves data_module Nothing.
            If data_module Is Nothing Then Exit Sub

            'Populate the CAN Message List during initialisation
            GroupBox1.Enabled = True

            ' CAN_Database is taken from the loaded module and shared with MsgListRefresh, both
            ' save routines and Check_Multiple_CAN_ID.
            CAN_Database = data_module.CAN_Database
            TB_Project_Title.Text = data_module.Project_Title

            ' Only these three notations are handled. Any other value leaves data_notation, its
            ' index, the label and the grid as they were before.
            If data_module.DataNotation = New_Data_Module.DATA_NOTATION.MN_FLSB Then
                data_notation = "MN_FLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_FLSB
                lb_data_notation.Text = "Motorola Forward lsb"
                Call Fill_DataGridView(data_notation_idx)
            ElseIf data_module.DataNotation = New_Data_Module.DATA_NOTATION.MN_BLSB Then
                data_notation = "MN_BLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_BLSB
                lb_data_notation.Text = "Motorola Backward lsb"
                Call Fill_DataGridView(data_notation_idx)
            ElseIf data_module.DataNotation = New_Data_Module.DATA_NOTATION.IN_FLSB Then
                data_notation = "IN_FLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.IN_FLSB
                lb_data_notation.Text = "Intel (Standard) Forward lsb"
                Call Fill_DataGridView(data_notation_idx)
            End If

            Call MsgListRefresh()
        End If

    End Sub 'OpenToolStripMenuItem_Click

    ''' <summary>
    ''' Selects the first message, if there is one.
    ''' </summary>
    Private Sub MsgListRefresh()

        Dim i As Integer

        ' An empty database leaves the list empty with no selection.
        List_CAN_Message.Items.Clear()
        For i = 0 To CAN_Database.Count - 1
            List_CAN_Message.Items.Add(CAN_Database.Item(i).CAN_NAME)
        Next
        If CAN_Database.Count > 0 Then List_CAN_Message.SelectedIndex = 0
    End Sub 'MsgListRefresh

    ''' <summary>
    ''' Shows the syntax errors data_module found and asks whether to go on. No leaves
    ''' data_module Nothing.
    ''' </summary>
    Private Sub Syntax_Error_Prompt()
        Dim strMsg As String
        Dim i As Integer
        Dim result As Integer
        Dim objArrayMsgList As ArrayList
        ' If the module reports no errors, no prompt appears and data_module is kept, even though
        ' Database_Ready was False.
        objArrayMsgList = data_module.Get_Syntax_Error()
        strMsg = "Following Syntax Error Detected:" + vbCrLf
        If objArrayMsgList.Count > 0 Then
            For i = 0 To objArrayMsgList.Count - 1
                strMsg = strMsg & objArrayMsgList(i).ToString & vbCrLf
            Next
            strMsg = strMsg & vbCrLf & vbCrLf & "!! Continue with the error as it is? "
            result = MessageBox.Show(strMsg, "Syntax Error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If result = DialogResult.No Then
                data_module = Nothing
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads a file of the old plain-text layout (Previous_InitializeComponent) into data_module,
    ''' with the same validation and syntax-error prompt as the encoded layout; a refused file
    ''' leaves data_module Nothing. A later Save asks about the old version. A file that the
    ''' encoded reader has read already (another version) is not in that layout: its data is
    ''' kept and so converted.
    ''' </summary>
    Private Sub Open_Previous_File(ByVal file_name As String)
        Dim previous_module As New New_Data_Module(file_name, True)
        ' Reached from the Else path of Open, data_module is Nothing, so this never exits there.
        ' Reached from the version prompt, it holds the earlier read, which is kept when this read
        ' fails validation.
        If Not previous_module.FileValidation AndAlso data_module IsNot Nothing Then Exit Sub
        data_module = previous_module
        boIniFileUnicodeFormat = False
        If Not data_module.FileValidation Then
            MessageBox.Show("Invalid Parameter (INI) file,", "Parameter (INI) File Validataion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            data_module = Nothing
        ElseIf data_module.Database_Ready = False Then
            Call Syntax_Error_Prompt()
        End If
    End Sub


    ''' <summary>
    ''' With no current file name, saving is handed to Save As. Otherwise the file is written to a
    ''' temporary file beside the target and then copied over it, so the target changes only when
    ''' that write produced bytes.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        'Only save if the file has been opened before..unless it is a new file!
        Dim strMsg As String
        Dim result As Integer, I As Integer, strFileName As String, strDebugFile As String
        Dim TEMPfileName As String = "CAN3Writer.tmp"
        Dim TEMPfileFullName As String

        If current_file_name Is Nothing Then
            Call SaveAsToolStripMenuItem_Click(sender, e)
        ElseIf current_file_name.Equals("") Then
            Call SaveAsToolStripMenuItem_Click(sender, e)
        Else

            If CAN_Database Is Nothing Then
                strMsg = "Database is empty !"
                MsgBox(strMsg, MsgBoxStyle.Information, "Warning")
                Exit Sub
            End If

            'Now extract the path from the file name to create a temporary file to save the contents
            I = Len(current_file_name)
            While (I >= 1)
                If Mid$(current_file_name, I, 1) = IO.Path.DirectorySeparatorChar Then Exit While
                I = I - 1
            End While

            TEMPfileFullName = ""
            TEMPfileFullName = Mid$(current_file_name, 1, I) 'Store the temporary data in the same path as the file has been opened
            strFileName = Microsoft.VisualBasic.Right(current_file_name, Len(current_file_name) - I)

            If TEMPfileFullName = "" Then
                'this may be not happen because full path will contain a drive letter!
                Call SaveAsToolStripMenuItem_Click(sender, e)
            Else
                ' Yes overwrites the file in the encoded layout, No goes to Save As, and Cancel
                ' writes nothing. Only Save As and Open set boIniFileUnicodeFormat to True.
                If Not boIniFileUnicodeFormat Then
                    strMsg = "File : " + strFileName + "  is an old version, Click <Yes> to continue or <No> to save in other file name" & vbCrLf & vbCrLf
                    strMsg = strMsg & "文档: " + strFileName + "  是旧格式，请按<Yes>继续或按<No>用新文档保存。" & vbCrLf & vbCrLf
                    result = MsgBox(strMsg, MsgBoxStyle.YesNoCancel, "Warning")
                    If result = MsgBoxResult.Cancel Then Exit Sub
                    If result = MsgBoxResult.No Then
                        Call SaveAsToolStripMenuItem_Click(sender, e)
                        Exit Sub
                    End If
                End If
                TEMPfileFullName = TEMPfileFullName + TEMPfileName
                ' The old temporary file is deleted first, because a binary open does not
                ' truncate, and bytes left past the new length would stay in it.
                If File.Exists(TEMPfileFullName) Then
                    File.Delete(TEMPfileFullName)
                End If
                FileOpen(1, TEMPfileFullName, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite, 1)

                If Not IO.Directory.Exists(TempDir) Then
                    MkDir(TempDir)
                End If

                strDebugFile = TempDir + "\CAN3Writer Ini-File Unicode.Debug"

                If EncriptionDebug Then
                    If File.Exists(strDebugFile) Then
                        File.Delete(strDebugFile)
                    End If
                    FileOpen(2, strDebugFile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite, 1)
                End If
                ' Each character of the generated text goes through TextToUnicode. Only the first
                ' two bytes of bytArray are written, XORed with 123 and 255 respectively, so every
                ' character takes exactly two bytes in the file.
                Dim strData As String = Me.New_Generate_File()
                Dim bytArray(0 To 2) As Byte
                Dim intPos As Integer
                Dim strChar As String
                For intPos = 0 To strData.Length - 1
                    strChar = Mid(strData, intPos + 1, 1)
                    TextToUnicode(bytArray, strChar)
                    OutCharToFile(bytArray(0), 123)
                    OutCharToFile(bytArray(1), 255)
                Next

                FileClose(1)

                If EncriptionDebug Then
                    FileClose(2)
                End If
                ' An empty temporary file leaves the target untouched. Otherwise the current file
                ' is copied to its name plus bk, for example b.inibk, replacing an older backup,
                ' before the temporary file is copied in. The temporary file itself remains in the
                ' folder.
                If FileLen(TEMPfileFullName) <> 0 Then
                    If File.Exists(current_file_name) Then
                        If File.Exists(current_file_name & "bk") Then

                            File.Delete(current_file_name & "bk")
                        End If
                        File.Copy(current_file_name, current_file_name & "bk")
                        File.Delete(current_file_name)
                    End If
                    File.Copy(TEMPfileFullName, current_file_name)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The debug file receives each byte before the XOR, so it holds the plain bytes matching the
    ''' encoded output. bOutChar is ByVal, so the caller's array is not changed.
    ''' </summary>
    Private Sub OutCharToFile(ByVal bOutChar As Byte, ByVal bEncryptCode As Byte)

        If EncriptionDebug Then
            FilePut(2, bOutChar)
        End If
        bOutChar = bOutChar Xor bEncryptCode
        FilePut(1, bOutChar)

    End Sub

    ''' <summary>
    ''' The suggested name is the last path component of the current file, and the dialog's initial
    ''' folder is not set here. The empty-database check runs before the dialog, so nothing is asked
    ''' when there is nothing to save.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim strMsg As String
        Dim savefiledialog As New SaveFileDialog()

        savefiledialog.DefaultExt = "*.ini"
        savefiledialog.Title = "Create/Save As"
        savefiledialog.Filter = "INI File (*.ini)|*.ini|All Files (*.*)|*.*"

        savefiledialog.FileName = ""
        If current_file_name <> Nothing Then
            savefiledialog.FileName = current_file_name.Split(IO.Path.DirectorySeparatorChar)(current_file_name.Split(IO.Path.DirectorySeparatorChar).Length - 1)
        End If

        If CAN_Database Is Nothing Then
            strMsg = "Database is empty !"
            MsgBox(strMsg, MsgBoxStyle.Information, "Warning")
            Exit Sub
        End If

        If savefiledialog.ShowDialog() = Windows.Forms.DialogResult.OK And savefiledialog.FileName.Length > 0 Then
            current_file_name = savefiledialog.FileName
            ' An existing target is deleted because a binary open would not truncate it. Unlike
            ' Save, this writes directly to the target, with no temporary file or backup.
            If File.Exists(current_file_name) Then
                File.Delete(current_file_name)
            End If
            FileOpen(1, current_file_name, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite, 1)

            Dim strData As String = Me.New_Generate_File()

            Dim bytArray(0 To 2) As Byte
            Dim strDebugFile As String
            If Not IO.Directory.Exists(TempDir) Then
                MkDir(TempDir)
            End If

            strDebugFile = TempDir + "\CAN3Writer Ini-File Unicode.Debug"

            If EncriptionDebug Then
                If File.Exists(strDebugFile) Then
                    File.Delete(strDebugFile)
                End If
                FileOpen(2, strDebugFile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite, 1)
            End If
            Dim intPos As Integer
            Dim strChar As String
            For intPos = 0 To strData.Length - 1
                strChar = Mid(strData, intPos + 1, 1)
                TextToUnicode(bytArray, strChar)
                OutCharToFile(bytArray(0), 123)
                OutCharToFile(bytArray(1), 255)
            Next
            FileClose(1)

            If EncriptionDebug Then
                FileClose(2)
            End If
            ' Marking the format as encoded means a later Save writes over this file without the
            ' old-version prompt.
            boIniFileUnicodeFormat = True
        End If

    End Sub

#End Region

#Region " Procedures and Functions "

    ''' <summary>
    ''' Returns True when any message other than the one at current_can_index has the same CAN_ID.
    ''' For example, with IDs 100 and 200 and index 0 selected, checking 100 gives False and
    ''' checking 200 gives True. With index -1, a message already in the list matches itself.
    ''' </summary>
    Public Function Check_Multiple_CAN_ID(ByVal canmsg As New_Data_Module.CAN_MESSAGE) As Boolean
        Dim i As Integer

        For i = 0 To CAN_Database.Count - 1
            If i = current_can_index Then
                Continue For
            End If
            If CAN_Database(i).CAN_ID = canmsg.CAN_ID Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

End Class
