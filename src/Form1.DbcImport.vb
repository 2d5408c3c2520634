Imports Kvaser.Kvadblib
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.IO

Imports System.Text.Encoding


Imports System.Text


Partial Public Class Form1

    Inherits System.Windows.Forms.Form






    ''' <summary>
    ''' Returns the full path of the chosen DBC file, or "" when the dialog is cancelled, the path
    ''' is over 250 characters, Get_Signal_Value returns Nothing, the notation check fails or the
    ''' message count is too large. Along the way it sets dbc_values, dbc_file_name and
    ''' current_file_name, and NotationFormat is handed ByRef to CheckInFileToFormat.
    ''' </summary>
    Public Function GetDBCFile(ByRef NotationFormat As Integer, ByRef lblpbDscription As Label) As String
        ' This function is for the purpose to select a DBC file.
        Dim dlgOpenFile As OpenFileDialog
        Dim result As DialogResult
        Dim SigFileName As String
        Dim Srcfs As FileStream
        Dim aFileName As String

        Dim aTmp As String
        Dim result_txt As String

        Dim aLen As Integer
        Dim x As Integer
        Dim sw As StreamWriter

        ' Opens a Kvadblib database handle into dbc_handle, with the result in dbc_status;
        ' loadDbcToCAN3IniDatabase opens the handle again before it reads the file.
        dbc_status = Kvadblib.Open(dbc_handle)

        dlgOpenFile = New OpenFileDialog

        ' Don't display MaP_Script_Generator form when try to < Open DBC File To Convert >

        Initialisation_Form.DialogResult = DialogResult.Cancel
        ' Pumps pending window messages before the modal file dialog is shown.
        Application.DoEvents()

        ' Next CHECK to see if last directory exist?


        If IO.File.Exists(FileOpendbcFN) Then
            ' FileOpendbcFN holds a single line, the folder saved after the last successful pick,
            ' which becomes the dialog's start folder.
            Dim reader As New System.IO.StreamReader(FileOpendbcFN)
            fileOpenDBCDirectory = reader.ReadLine()
            reader.Close()
        Else
            ' With no saved folder yet, the dialog starts in the application's folder.
            fileOpenDBCDirectory = Application.StartupPath     '  GetCurrentDirectory 
        End If

        dlgOpenFile.Filter = "DBC files (*.dbc)|*.dbc|All files (*.*)|*.*"
        dlgOpenFile.Title = "Open a DBC file"
        dlgOpenFile.InitialDirectory = fileOpenDBCDirectory
        result = dlgOpenFile.ShowDialog()

        result_txt = ""

        If result <> Windows.Forms.DialogResult.OK Then
            result_txt = ""

        Else
            ' Chk if bigger than 250 length
            aLen = Len(dlgOpenFile.FileName)
            ' Paths longer than 250 characters are refused with a message and the function returns
            ' "".
            If aLen > 250 Then
                aTmp = "File: " & dlgOpenFile.FileName & vbCrLf & vbCrLf
                aTmp &= "is more than 250 characters long!" & vbCrLf & vbCrLf
                aTmp &= "Please shorten it before try again!"
                MsgBox(aTmp, MsgBoxStyle.Critical, "Warning")
                result_txt = ""

            Else


                ' Next write in the last directory if valid
                fileOpenDBCDirectory = dlgOpenFile.FileName.Substring(0, dlgOpenFile.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                ' The chosen folder is saved as the only line of FileOpendbcFN, and the next call
                ' reads it back as the dialog start folder.
                Srcfs = New FileStream(FileOpendbcFN, IO.FileMode.Create) ' Open file as write
                sw = New StreamWriter(Srcfs) ' create a streamwriter 
                sw.Write(fileOpenDBCDirectory)
                sw.Close() 'close file after writing is done


                If result = Windows.Forms.DialogResult.OK Then

                    ' Both notation counters start from zero for each newly chosen file.
                    Intel_Count = 0
                    Motorola_Count = 0

                    SigFileName = dlgOpenFile.FileName

                    ' get file title
                    x = Len(SigFileName)
                    ' Scans backwards for the last directory separator; x ends at its 1-based
                    ' position, or at 0 if there is none.
                    Do While x >= 1
                        If Mid(SigFileName, x, 1) = IO.Path.DirectorySeparatorChar Then Exit Do
                        x -= 1
                    Loop
                    ' The title is the text after the separator with its last four characters
                    ' dropped, e.g. C:\cfg\car.dbc gives car and current_file_name car.ini; a
                    ' separator at position 1 gives ??.
                    If x <> 1 Then
                        SigFileName = Mid(SigFileName, x + 1)
                        SigFileName = Strings.Left(SigFileName, Math.Max(0, Len(SigFileName) - 4))
                    Else
                        SigFileName = "??"
                    End If

                    current_file_name = SigFileName & ".ini"

                    ' Get_Signal_Value parses the file's value tables into dbc_values, which
                    ' loadDbcToCAN3IniDatabase later matches by canid; Nothing abandons the
                    ' import.
                    dbc_values = Get_Signal_Value(dlgOpenFile.FileName)
                    If dbc_values Is Nothing Then
                        ' cancel the task
                        result_txt = ""
                    Else

                        dbc_file_name = dlgOpenFile.FileName

                        lblpbDscription.Text = "... Checking notations"
                        Application.DoEvents()

                        ' CheckInFileToFormat receives NotationFormat ByRef; on False the label is
                        ' hidden and "" is returned before any output file is written.
                        If Not CheckInFileToFormat(dbc_file_name, NotationFormat) Then
                            result_txt = ""
                            lblpbDscription.Visible = False
                            Return result_txt
                        End If

                        ' Next convert the DBC file into UniCode files for Intl support
                        Dim mydata As Byte()
                        Dim cont As Boolean
                        Dim One_byte As Byte

                        ' Prepare to convert from dbc to UniCode dbc
                        x = dbc_file_name.LastIndexOf(".")
                        ' LastIndexOf is 0-based, so taking x characters from position 1 keeps
                        ' everything before the last dot: C:\cfg\car.dbc gives C:\cfg\car and the
                        ' output C:\cfg\car.unidbc.
                        aFileName = Mid(dbc_file_name, 1, x)
                        Dim dbc_unicode As String = aFileName & ".unidbc"

                        Dim dbcFileStream As FileStream
                        Dim unicode_sw As StreamWriter
                        dbcFileStream = New FileStream(dbc_file_name, IO.FileMode.Open, IO.FileAccess.Read)
                        ' The output is written as UTF-16 and overwritten if it already exists,
                        ' because append is False.
                        unicode_sw = New StreamWriter(dbc_unicode, False, System.Text.Encoding.Unicode) ' open new file to write
                        Dim gbEncoding As Encoding
                        ' Bytes with the top bit set are decoded in pairs with the code page held
                        ' in UnicodeCodePageGB2312.
                        gbEncoding = Encoding.GetEncoding(UnicodeCodePageGB2312)
                        ' mydata holds exactly two bytes, the pair passed to GetString.
                        ReDim mydata(1)
                        lblpbDscription.Visible = True
                        lblpbDscription.Text = "... Coverting DBC data in to UniCode"
                        Application.DoEvents()
                        cont = True
                        ' Each pass of this loop builds one line in aFileName and writes it; cont
                        ' turns False only when the inner loop reaches end of file.
                        While cont

                            aFileName = ""
                            Do
                                Try
                                    ' FileStream.ReadByte returns -1 at end of file, and CByte(-1)
                                    ' raises OverflowException, so the Overflow handler below is
                                    ' what ends the conversion. The second byte of a pair fails
                                    ' the same way when the file ends inside it.
                                    One_byte = CByte(dbcFileStream.ReadByte)
                                    ' LF ends the line and CR is skipped, so CRLF and LF line
                                    ' endings give the same output.
                                    If One_byte = 10 Then
                                        Exit Do
                                    ElseIf One_byte = 13 Then
                                        Continue Do
                                    ElseIf ((One_byte And 128) = 0) Then ' 1 byte data
                                        ' A byte below 128 is taken as one ASCII character; a byte
                                        ' with the top bit set starts a two-byte character whose
                                        ' second half is the next byte read.
                                        mydata(0) = One_byte
                                        mydata(1) = 0
                                        aFileName &= Chr(One_byte)
                                    Else ' 2 byte data
                                        mydata(0) = One_byte
                                        One_byte = dbcFileStream.ReadByte
                                        mydata(1) = One_byte
                                        aFileName = aFileName & gbEncoding.GetString(mydata)

                                    End If
                                Catch eofe As EndOfStreamException
                                    cont = False
                                    Exit Do
                                Catch ove As OverflowException
                                    cont = False
                                    Exit Do
                                Finally

                                End Try
                            Loop

                            ' Also runs after the end-of-file exit, so a last line without a
                            ' trailing LF is still written, and a file ending in LF gets one extra
                            ' empty line.
                            unicode_sw.WriteLine(aFileName)

                        End While

                        dbcFileStream.Close()
                        unicode_sw.Close()


                        lblpbDscription.Text = "... Scanning the number of Messages"
                        Application.DoEvents()

                        ' Reopened as VB file number 2 in binary mode to count message
                        ' definitions; each string from ReadAscStr that starts with "BO_ " counts
                        ' as one.
                        FileOpen(2, dbc_file_name, OpenMode.Binary, OpenAccess.Read)

                        Dim i As Int32
                        i = 0
                        ' Count the number of total messages
                        Do While (Not EOF(2))
                            aFileName = ReadAscStr(2)
                            If Mid(aFileName, 1, 4) = "BO_ " Then
                                i += 1
                            End If
                        Loop
                        FileClose(2)

                        ' A count that reaches the upper bound of Form1_abDBCCycleTimeID aborts
                        ' with "", although the .unidbc file has already been written.
                        If i >= UBound(Form1_abDBCCycleTimeID) Then
                            ' Give a warning to user
                            aFileName = "Number of Message ID has exceeded 200!" & vbCrLf & vbCrLf
                            aFileName &= "Please reduce the number of ID or Contact us for assistance." & vbCrLf & vbCrLf
                            aFileName &= "Operation aborted!"
                            MsgBox(aFileName, MsgBoxStyle.Critical,
                                               "Warning")
                            result_txt = ""
                        Else
                            ' Only this branch returns a non-empty result.
                            result_txt = dbc_file_name
                        End If
                    End If
                End If
            End If
        End If

        Return result_txt
    End Function

    ''' <summary>
    ''' Builds msg_list and CAN_Database from the DBC at srcFn and fills the form; iCAN3FormatType
    ''' goes to Get_Signal_List and chooses the data notation shown. Returns False only when the
    ''' user answers No to a value-table warning, and then CAN_Database and the form controls are
    ''' not updated.
    ''' </summary>
    Public Function loadDbcToCAN3IniDatabase(ByVal srcFn As String, ByVal iCAN3FormatType As Integer) As Boolean
        Dim first_signal As Boolean

        Dim msg_name As String
        Dim msg_dlc As Integer
        Dim msg_id As Integer
        Dim signal_value_max As Integer
        Dim cycle_time, signal_name As String
        Dim cycletimes_value As Integer
        Dim x, i, j As Integer
        Dim sig_value As Integer
        Dim flag As Boolean
        Dim msg_comment, signal_comment As String
        Dim msg_id_text As String
        msg_name = ""
        signal_comment = ""
        msg_comment = ""
        ' Gathers "ID: <id> <name>" lines for messages without a cycle time definition; it is
        ' rebuilt on every call.
        Form1_sNoCycleTimeID = ""
        ' TempDir must end with a separator, because the file name is appended to it directly.
        If Not IO.Directory.Exists(TempDir) Then
            MkDir(TempDir)
        End If
        i = srcFn.LastIndexOf(IO.Path.DirectorySeparatorChar)

        Dim destFn As String
        ' destFn is TempDir plus the part of srcFn after its last separator; an older copy there
        ' is deleted so FileCopy can write it.
        destFn = TempDir & Mid(srcFn, i + 1)
        If System.IO.File.Exists(destFn) Then
            System.IO.File.Delete(destFn)
        End If

        ' The database is read from a copy in TempDir. The copy is removed at the end on the
        ' successful path.
        FileCopy(srcFn, destFn)

        dbc_file_name = destFn

        dbc_status = Kvadblib.Open(dbc_handle)
        dbc_status = Kvadblib.ReadFile(dbc_handle, dbc_file_name)

        msg_count = 0
        ' ReDim with upper bound -1 gives an empty array, so each ReDim Preserve to
        ' msg_list.Length adds exactly one element, the first at index 0.
        ReDim msg_list(msg_count - 1)

        j = 0
        dbc_status = Kvadblib.GetFirstMsg(dbc_handle, msg_handle)
        ' The loop runs while Kvadblib returns Status.OK, and each message moves on with exactly
        ' one GetNextMsg call in either branch.
        While (dbc_status = Kvadblib.Status.OK)
            dbc_status = Kvadblib.GetMsgId(msg_handle, msg_id, msg_flag)
            ' Keeps only the 29 identifier bits. This holds the decimal ID to at most 9 digits, so
            ' Space(10 - Len) below never gets a negative count, and it keeps IDs comparable with
            ' dbc_values canid.
            msg_id = msg_id And 536870911 ' 536870911 = 0x1FFFFFFF (29-bits set)
            dbc_status = Kvadblib.GetMsgDlc(msg_handle, msg_dlc)
            dbc_status = Kvadblib.GetMsgName(msg_handle, msg_name)
            flag = True

            ' A message whose masked ID and DLC are both zero is not added. Only the Else branch
            ' below advances msg_handle for it, while kept messages advance once their signals
            ' are read.
            If msg_id = 0 And msg_dlc = 0 Then
                flag = False
            End If

            If flag = True Then

                ' Add a row and a new message
                ReDim Preserve msg_list(msg_list.Length)

                ' The new message is always the last element, msg_list.Length - 1; CAN_TYPE True
                ' marks it cyclic unless @SendType says otherwise.
                msg_list(msg_list.Length - 1).CAN_ID = msg_id
                msg_list(msg_list.Length - 1).CAN_DLC = msg_dlc
                msg_list(msg_list.Length - 1).CAN_NAME = msg_name
                msg_list(msg_list.Length - 1).CAN_TYPE = True

                ' *******************************************************************************
                ' With new dbc file loading flow, Check for Period/NrOfRepeat/SendType
                ' *******************************************************************************

                msg_list(msg_list.Length - 1).CAN_INTERVAL = 100

                ' Cycle time, CM_SG_ and VAL_ lookups are keyed by the decimal ID in msg_id.
                cycle_time = Initialisation_Form.DBC_sGetCycleTime(msg_id)
                ' Without a cycle time string, the interval stays at its default of 100 and
                ' CAN_REPEAT is not set here.
                If cycle_time = "" Then
                    msg_id_text = msg_list(msg_list.Length - 1).CAN_ID
                    ' For ID 1234, "ID: 1234" is followed by 6 spaces that pad the ID to ten
                    ' characters before the name.
                    If msg_id_text <> "0" Then
                        signal_comment = "ID: " & msg_id_text & Space(10 - Len(msg_id_text)) & msg_list(msg_list.Length - 1).CAN_NAME & vbCrLf
                        Form1_sNoCycleTimeID += signal_comment
                    End If

                Else
                    ' Every tag below is read the same way: text from just after the tag to the
                    ' end, trimmed, cut before the first ";", then Val. For "@CT: 50;@SendType:
                    ' 1;" the @CT: part gives "50;@SendType: 1;", cut to 50 for CAN_INTERVAL.
                    x = Len(cycle_time)
                    cycletimes_value = 100
                    ' Any cycle time string sets the repeat count to 1 before @NrOfRepeat is
                    ' searched for.
                    msg_list(msg_list.Length - 1).CAN_REPEAT = 1

                    ' To translate CycleTime definition
                    i = InStr(cycle_time, "@CT:")
                    If i <> 0 Then
                        i = i + Len("@CT:")
                        signal_name = Trim(Mid(cycle_time, i, x - i + 1))
                        j = InStr(signal_name, ";")
                        signal_name = Trim(Mid(signal_name, 1, j - 1))
                        cycletimes_value = Val(signal_name)
                        msg_list(msg_list.Length - 1).CAN_INTERVAL = cycletimes_value

                    End If

                    ' To translate Send_Type Cycle (0) or Event (1)
                    i = InStr(cycle_time, "@SendType:")
                    If i <> 0 Then
                        i = i + Len("@SendType:")
                        signal_name = Trim(Mid(cycle_time, i, x - i + 1))
                        j = InStr(signal_name, ";")
                        signal_name = Trim(Mid(signal_name, 1, j - 1))
                        cycletimes_value = Val(signal_name)
                        ' SendType 0 keeps CAN_TYPE True; any other value, such as 1, sets it
                        ' False.
                        msg_list(msg_list.Length - 1).CAN_TYPE = (cycletimes_value = 0)
                    End If

                    ' To translate NrOfRepeat
                    i = InStr(cycle_time, "@NrOfRepeat:")
                    If i <> 0 Then
                        i = i + Len("@NrOfRepeat:")
                        signal_name = Trim(Mid(cycle_time, i, x - i + 1))
                        j = InStr(signal_name, ";")
                        signal_name = Trim(Mid(signal_name, 1, j - 1))
                        cycletimes_value = Val(signal_name)
                        ' Non-numeric text after @NrOfRepeat: makes Val return 0, giving a repeat
                        ' count of 0.
                        msg_list(msg_list.Length - 1).CAN_REPEAT = cycletimes_value
                    End If


                End If


                ' IDs below &H7FF (2047) get CAN_EXTENSION 2, and IDs from &H7FF upward get 4.
                If msg_list(msg_list.Length - 1).CAN_ID < &H7FF Then
                    msg_list(msg_list.Length - 1).CAN_EXTENSION = 2
                Else
                    msg_list(msg_list.Length - 1).CAN_EXTENSION = 4
                End If

                ' Get all the signals in this message
                msg_list(msg_list.Length - 1).CAN_SIGNALS = Get_Signal_List(msg_handle, iCAN3FormatType)

                ' Now handle the CM_SG_ signal comment start here
                For i = 0 To msg_list(msg_list.Length - 1).CAN_SIGNALS.Count - 1
                    Dim Var_Signal As CAN_SIGNAL
                    Var_Signal = msg_list(msg_list.Length - 1).CAN_SIGNALS(i)

                    signal_name = Trim(Var_Signal.CAN_SIGNAL_NAME) ' Get the signal name to progress the CM_SG_ lookup
                    ' Trim(Str(msg_id)) drops the leading space Str puts before a positive number,
                    ' so the key is the bare decimal ID, such as "1234".
                    signal_comment = Initialisation_Form.DBC_iGetCM_SG_(Trim(Str(msg_id)), signal_name) ' Get the signal name to progress the CM_SG_ lookup

                    If signal_comment <> "" Then ' detected an signal nam with Comment
                        ' Only a non-empty comment is stored, and the edited copy is written back
                        ' at index i so the list holds it.
                        Var_Signal.Signal_Comment = signal_comment
                        msg_list(msg_list.Length - 1).CAN_SIGNALS.Item(i) = Var_Signal

                    End If
                Next

                ' The handle moves on here, after every read of this message; the dbc_values pass
                ' below uses only msg_list and dbc_values.
                dbc_status = Kvadblib.GetNextMsg(dbc_handle, msg_handle)

                ' Every dbc_values entry with this CAN ID is matched to the signal of the same
                ' name; Exit For leaves only the inner j loop, so later entries for the same ID
                ' are still handled.
                For i = 0 To dbc_values.Length - 1

                    If msg_list(msg_list.Length - 1).CAN_ID.Equals(dbc_values(i).canid) Then
                        msg_name = dbc_values(i).name

                        For j = 0 To msg_list(msg_list.Length - 1).CAN_SIGNALS.Count - 1
                            Dim Tmp_sig As CAN_SIGNAL
                            Tmp_sig = msg_list(msg_list.Length - 1).CAN_SIGNALS(j)
                            signal_name = Tmp_sig.CAN_SIGNAL_NAME
                            If signal_name = msg_name Then
                                first_signal = False
                                ' A signal counts as formula type F when it already is F, when it
                                ' is G with a formula other than "(D)", or when it is G with "(D)"
                                ' but has a unit and more than 8 bits.
                                If Tmp_sig.CAN_SIGNAL_TYPE = "F" Then
                                    first_signal = True
                                End If

                                If Tmp_sig.CAN_SIGNAL_TYPE = "G" Then
                                    If Tmp_sig.CAN_SIGNAL_Formula <> "(D)" Then
                                        Tmp_sig.CAN_SIGNAL_TYPE = "F"
                                        first_signal = True
                                    ElseIf Tmp_sig.CAN_SIGNAL_UNIT <> "" And Tmp_sig.CAN_SIGNAL_BITS > 8 Then
                                        Tmp_sig.CAN_SIGNAL_TYPE = "F"
                                        first_signal = True

                                    End If
                                End If
                                If first_signal Then
                                    ' F signals take the first table entry as their default value
                                    ' and description; with more than one entry, the whole table
                                    ' is listed in Signal_Comment, replacing any CM_SG_ comment
                                    ' set above.
                                    Tmp_sig.CAN_FORMULA_DEFAULT_VALUE = dbc_values(i).value(0)
                                    Tmp_sig.CAN_FORMULA_DEFAULT_DESCRIPTION = dbc_values(i).value_description(0)
                                    If dbc_values(i).value.Length > 1 And dbc_values(i).value_description.Length > 1 Then
                                        signal_comment = "***************************" & vbCrLf
                                        signal_comment &= "Additional Condition info:" & vbCrLf

                                        For x = 0 To dbc_values(i).value.Length - 1
                                            signal_comment &= Str(dbc_values(i).value(x)) & ": "
                                            signal_comment &= dbc_values(i).value_description(x) & vbCrLf
                                        Next
                                        signal_comment &= "***************************" & vbCrLf & vbCrLf
                                        Tmp_sig.Signal_Comment = signal_comment
                                    End If

                                    msg_list(msg_list.Length - 1).CAN_SIGNALS.Item(j) = Tmp_sig
                                    Exit For
                                End If
                                ' All other matched signals go down the value-type path; flag
                                ' records a problem that needs the user's Yes or No.
                                flag = False


                                ' Above 8 bits the table is left alone and the type is not
                                ' changed; only the warning is raised.
                                If Tmp_sig.CAN_SIGNAL_BITS > 8 Then
                                    signal_comment = "Signal name: " & Tmp_sig.CAN_SIGNAL_NAME & vbCrLf & vbCrLf

                                    signal_comment &= " For Value Type signal- The bit length has exceeded the maximum of 8 bit long" & vbCrLf & vbCrLf
                                    signal_comment &= "This signal value will be ignored & Treated as General type! " & vbCrLf & vbCrLf
                                    flag = True
                                    msg_comment = "***Err in original dbc file: Value type Bit length of " & Str(Tmp_sig.CAN_SIGNAL_BITS) & " has exceeded the maximum allowable 8 bit long. "
                                Else
                                    ' The largest value the bits can hold, e.g. 3 bits gives 2^3 -
                                    ' 1 = 7.
                                    signal_value_max = Math.Pow(2, Tmp_sig.CAN_SIGNAL_BITS) - 1
                                    ' Stops at the first value above that maximum, and sig_value
                                    ' keeps it for the message text.
                                    For x = 0 To UBound(dbc_values(i).value)
                                        sig_value = dbc_values(i).value(x)
                                        If sig_value > signal_value_max Then
                                            flag = True
                                            Exit For
                                        End If
                                    Next x
                                    If flag Then ' the value has exceeded the maximum value
                                        signal_comment = "Signal name: " & Tmp_sig.CAN_SIGNAL_NAME & vbCrLf & vbCrLf
                                        signal_comment &= " The value has exceeded the maximum value of " & Str(signal_value_max) & vbCrLf & vbCrLf
                                        signal_comment &= "This signal will be ignored & Data definition type will be changed to <G> for General usage! " & vbCrLf & vbCrLf
                                        msg_comment = "***Err in original dbc file: The value (" & Str(sig_value) & ") in <Value Type> definition has exceeded the " & Str(Tmp_sig.CAN_SIGNAL_BITS) & " bit data length for maximum allowable value of" & Str(signal_value_max)
                                        ' Tables are rebuilt only when they have more entries than
                                        ' max + 1, and each kept entry moves to the slot equal to
                                        ' its value. For 2 bits (max 3) with values 0,1,2,3,5,
                                        ' four slots hold 0 to 3 and 5 is dropped; slots with no
                                        ' matching value stay 0 and Nothing. Values 0 and 9 are
                                        ' out of range for 2 bits but are not rebuilt, because
                                        ' their upper bound 1 is not above 3.
                                        If UBound(dbc_values(i).value) > signal_value_max Then   ' remove the value that larger than the maximum value
                                            Dim new_value(0 To signal_value_max) As Int64

                                            Dim new_des(0 To signal_value_max) As String
                                            ' To reset all the values in this dbc_name  to < 2^ bits
                                            For x = 0 To UBound(dbc_values(i).value)
                                                sig_value = dbc_values(i).value(x)
                                                If sig_value <= signal_value_max Then
                                                    new_value(sig_value) = dbc_values(i).value(x)
                                                    new_des(sig_value) = dbc_values(i).value_description(x)
                                                End If
                                            Next x

                                            dbc_values(i).value = new_value
                                            dbc_values(i).value_description = new_des

                                        End If
                                    End If


                                    ' To translate the value range to < 2^ number of data bit
                                    Tmp_sig.CAN_SIGNAL_TYPE = "V"

                                    Dim Tmp_dgc_value As Array
                                    Dim Tmp_dgc_des As Array
                                    Tmp_dgc_value = dbc_values(i).value
                                    Tmp_dgc_des = dbc_values(i).value_description

                                    ' The signal is type V at this point whatever flag says.
                                    ' Tmp_dgc_value and Tmp_dgc_des start as the dbc_values
                                    ' arrays; when DBC_iGetVAL_ returns True, whatever they hold
                                    ' after the call becomes the signal's value table, otherwise
                                    ' the dbc_values table is used.
                                    If Initialisation_Form.DBC_iGetVAL_(Trim(Str(msg_id)), signal_name, Tmp_dgc_value, Tmp_dgc_des) Then
                                        Tmp_sig.CAN_SIGNAL_VALUE = Tmp_dgc_value
                                        Tmp_sig.CAN_SIGNAL_VALUE_DESCRIPTION = Tmp_dgc_des
                                    Else
                                        Tmp_sig.CAN_SIGNAL_VALUE = dbc_values(i).value
                                        Tmp_sig.CAN_SIGNAL_VALUE_DESCRIPTION = dbc_values(i).value_description
                                    End If

                                    msg_list(msg_list.Length - 1).CAN_SIGNALS.Item(j) = Tmp_sig
                                End If

                                If flag Then
                                    signal_comment &= "Click <Yes> to continue," & vbCrLf
                                    signal_comment &= "    or <No> to abort the operation, fix the problem & try again !"


                                    ' No returns False at once: the temporary copy stays in
                                    ' TempDir, msg_list is left partly rebuilt, and CAN_Database
                                    ' and the form are not updated.
                                    x = MsgBox(signal_comment, MsgBoxStyle.YesNo, "Warning")
                                    If x = vbNo Then
                                        loadDbcToCAN3IniDatabase = False
                                        Exit Function
                                    End If

                                    ' Yes keeps the import going and puts the error text in front
                                    ' of the signal's existing comment.
                                    Tmp_sig.Signal_Comment = msg_comment & vbCrLf & Tmp_sig.Signal_Comment

                                    msg_list(msg_list.Length - 1).CAN_SIGNALS.Item(j) = Tmp_sig
                                End If

                                Tmp_sig.CAN_SIGNAL_VALUE_DESCRIPTION = dbc_values(i).value_description

                                signal_comment = ""
                                Exit For
                            End If
                        Next j
                    End If
                Next i

            Else
                ' Get the next message
                dbc_status = Kvadblib.GetNextMsg(dbc_handle, msg_handle)
            End If
        End While

        GroupBox1.Enabled = True

        ' The finished msg_list is copied into a new ArrayList that becomes CAN_Database.
        CAN_Database = New ArrayList(msg_list)

        TB_Project_Title.Text = srcFn.Substring(srcFn.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        ' For load args
        Select Case iCAN3FormatType
            ' Each known notation sets the notation code, its index and its label, then redraws
            ' the grid; any other iCAN3FormatType leaves these as they were.
            Case CAN_Format_type.signal_Motorola_forward
                data_notation = "MN_FLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_FLSB
                lb_data_notation.Text = "Motorola Forward lsb"
                Fill_DataGridView(data_notation_idx)
            Case CAN_Format_type.signal_Motorola_backward
                data_notation = "MN_BLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.MN_BLSB
                lb_data_notation.Text = "Motorola Backward lsb"
                Fill_DataGridView(data_notation_idx)
            Case CAN_Format_type.signal_Intel
                data_notation = "IN_FLSB"
                data_notation_idx = New_Data_Module.DATA_NOTATION.IN_FLSB
                lb_data_notation.Text = "Intel Standard (Forward lsb)"
                Fill_DataGridView(data_notation_idx)
        End Select
        List_CAN_Message.Items.Clear()
        List_CAN_Signal.Items.Clear()
        List_CAN_Signal.Refresh()
        Application.DoEvents()
        ' Names are added in CAN_Database order after the list is cleared, so an index in
        ' List_CAN_Message matches the same index in CAN_Database.
        For i = 0 To CAN_Database.Count - 1
            List_CAN_Message.Items.Add(CAN_Database(i).CAN_NAME) ' Added all the name of messages in the Msg_Name section
        Next i
        Application.DoEvents()
        gbDummyBox.SendToBack()
        Application.DoEvents()

        ' On success the temporary copy is deleted before True is returned.
        If System.IO.File.Exists(destFn) Then
            System.IO.File.Delete(destFn)
        End If
        loadDbcToCAN3IniDatabase = True
    End Function

    Private Sub AddSignalToList()

    End Sub

End Class
