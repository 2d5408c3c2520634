' Reads CAN message and signal definitions through Kvadblib and from DBC text, and serves the
' form's message and signal lists. Get_Signal_List walks one message's signals, classifies each as
' enumeration, plain or scaled with a formula, and returns them ordered by start bit, using the
' shared BitFowardToBackward table for the Motorola backward layout. Get_Signal_Value parses VAL_
' lines into value tables with the help of CleanValueStr, SplitVal_ValDecrip and
' GetCharOccurrence, and CheckInFileToFormat checks that a DBC file uses one byte-order marker
' throughout. Message sorting builds an index permutation and rebuilds CAN_Database from it before
' refreshing, and the paste handlers copy a signal into the selected message. Several routines
' share form state such as dbc_status, file numbers 1 and 2 and the odd-byte flag.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Pasted Signal 
    'Intel/Motorola signal counters for bit tips

    'kvaser can database

    Public Function Get_Signal_List(ByVal mh As Kvaser.Kvadblib.Kvadblib.MessageHnd, ByVal iCAN3FormatType As Integer) As ArrayList
        ' Builds the signal list for message handle mh. Every signal is first read into
        ' Signal_List in the order Kvadblib returns them, then a second pass copies them into
        ' Tmp_Signal_List ordered by start bit. Each returned item is one of the objects added to
        ' Signal_List. Intel_Count and Motorola_Count are form fields that are only incremented
        ' here, so they accumulate across calls unless reset elsewhere.
        Dim Signal_List As New ArrayList
        Dim Tmp_Signal_List As New ArrayList
        Dim tmp_signal As New New_Data_Module.CAN_SIGNAL
        Dim sh As New Kvaser.Kvadblib.Kvadblib.SignalHnd
        Dim scount As Integer
        Dim start_bit, si_counter, dlc, totalBitSize As Integer
        Dim msg_dlc As Integer
        Dim SignEncode As Kvaser.Kvadblib.Kvadblib.SignalEncoding
        Dim factor As Double
        Dim offset As Double
        scount = 0
        start_bit = 0
        si_counter = 0
        dlc = 0
        msg_dlc = 0
        ' Motorola backward numbers bit k of byte b as 8 * (dlc - 1 - b) + k, from the end of this
        ' message's frame as Fill_DataGridView_DLC lays it out: with a dlc of 8, byte 0 holds 63..56.
        dbc_status = Kvaser.Kvadblib.Kvadblib.GetMsgDlc(mh, dlc)
        ReDim BitFowardToBackward(63)
        For i As Integer = 0 To 63
            ' With dlc 8, bit 10 (byte 1, bit 2) maps to 6 * 8 + 2 = 50, and applying the table
            ' twice gives back the original bit over 0..63. With a DLC below 8, bytes at or past
            ' the DLC give negative entries; for example, dlc 4 and i = 40 give -16.
            BitFowardToBackward(i) = (dlc - 1 - i \ 8) * 8 + i Mod 8
        Next

        dbc_status = Kvaser.Kvadblib.Kvadblib.GetFirstSignal(mh, sh)

        ' Only the status from GetFirstSignal or GetNextSignal ends the loop; the statuses of the
        ' other getters are overwritten in dbc_status without being checked.
        While dbc_status = Kvaser.Kvadblib.Kvadblib.Status.OK
            Dim New_SIGNAL As New New_Data_Module.CAN_SIGNAL
            New_SIGNAL.Initialize()
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalName(sh, New_SIGNAL.CAN_SIGNAL_NAME)
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalComment(sh, New_SIGNAL.Signal_Comment)
            ' GetSignalValueSize writes the start bit and the bit width straight into the new
            ' signal.
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalValueSize(sh, New_SIGNAL.CAN_SIGNAL_LSB, New_SIGNAL.CAN_SIGNAL_BITS)
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalEncoding(sh, SignEncode)
            ' The DLC is read again for each signal, and the last value read sets the bit range
            ' below. A message with no signals leaves msg_dlc at 0.
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetMsgDlc(mh, msg_dlc) ' CAN3 format(DLC varietas length)
            If SignEncode = Kvaser.Kvadblib.Kvadblib.SignalEncoding.Intel Then 'Intel type
                Intel_Count = Intel_Count + 1
            ElseIf SignEncode = Kvaser.Kvadblib.Kvadblib.SignalEncoding.Motorola Then 'Motorola type
                ' For Motorola backward, Motorola start bits are converted through
                ' BitFowardToBackward here. The ordering pass below then matches the converted
                ' values.
                If iCAN3FormatType = CAN_Format_type.signal_Motorola_backward Then
                    ' The raw Motorola start bit is replaced in place; with dlc 8, a start bit of
                    ' 7 becomes 63.
                    New_SIGNAL.CAN_SIGNAL_LSB = BitFowardToBackward(New_SIGNAL.CAN_SIGNAL_LSB)
                End If
                Motorola_Count = Motorola_Count + 1
            End If

            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalValueScaling(sh, factor, offset)
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetSignalUnit(sh, New_SIGNAL.CAN_SIGNAL_UNIT)
            ' The type is chosen in a fixed order. A width at or below DefaultValueBitLen makes
            ' the signal "V" whatever its scaling. Otherwise a factor of 1 with offset 0 gives "G"
            ' with the identity formula "(D)", and anything else gives "F".
            If New_SIGNAL.CAN_SIGNAL_BITS <= DefaultValueBitLen Then
                New_SIGNAL.CAN_SIGNAL_TYPE = "V"  'Enumeration type
            ElseIf factor = 1 And offset = 0 Then
                New_SIGNAL.CAN_SIGNAL_TYPE = "G"
                New_SIGNAL.CAN_SIGNAL_Formula = "(D)"
            Else
                New_SIGNAL.CAN_SIGNAL_TYPE = "F"
                Dim formula As String
                Dim Physadd As String
                ' Going through Decimal writes the factor in positional digits, so 0.00001 gives
                ' "(D)*0.00001" rather than an exponent form.
                formula = "(D)*" & New Decimal(factor).ToString
                Physadd = Trim(offset.ToString)
                ' Factor 0.5 with offset -40 gives "(D)*0.5-40", because the minus sign is already
                ' in the text. Factor 2 with offset 10 gives "(D)*2+10", and an offset of 0 adds
                ' nothing.
                If Val(Physadd) <> 0 Then
                    If InStr(Physadd, "-", CompareMethod.Text) = 0 Then
                        formula = formula & "+"
                    End If
                    formula = formula & Physadd
                End If
                New_SIGNAL.CAN_SIGNAL_Formula = formula
            End If
            Signal_List.Add(New_SIGNAL)
            si_counter = si_counter + 1
            dbc_status = Kvaser.Kvadblib.Kvadblib.GetNextSignal(mh, sh)
        End While
        Tmp_Signal_List.Clear()
        ' Highest bit index of the payload. DLC 8 gives 63. With msg_dlc = 0 it is -1, both loops
        ' are skipped and an empty list is returned.
        totalBitSize = ((msg_dlc) * 8) - 1
        If iCAN3FormatType = CAN_Format_type.signal_Intel Or iCAN3FormatType = CAN_Format_type.signal_Motorola_forward Then
            ' Intel and Motorola forward keep start bits as read, so bits are scanned from 0
            ' upward and signals sharing a start bit keep their read order. A signal whose start
            ' bit lies outside 0..totalBitSize is left out of the result.
            For start_bit = 0 To totalBitSize Step 1
                For scount = 0 To si_counter - 1 Step 1
                    tmp_signal = Signal_List(scount)
                    ' DoEvents lets the form handle pending window messages during this
                    ' bits-by-signals scan, so other event handlers can run between iterations.
                    System.Windows.Forms.Application.DoEvents()
                    If tmp_signal.CAN_SIGNAL_LSB = start_bit Then
                        Tmp_Signal_List.Add(tmp_signal)
                    End If
                Next
            Next
        Else
            ' A Motorola signal stored as BitFowardToBackward(b) is matched when start_bit equals
            ' b, so with a DLC of 8 these signals come out in order of their start bit as read
            ' from the database.
            For start_bit = 0 To totalBitSize
                For scount = 0 To si_counter - 1
                    tmp_signal = Signal_List(scount)
                    System.Windows.Forms.Application.DoEvents()
                    ' Format types other than Intel and Motorola forward walk the bits in the order
                    ' given by BitFowardToBackward.
                    If tmp_signal.CAN_SIGNAL_LSB = BitFowardToBackward(start_bit) Then
                        Tmp_Signal_List.Add(tmp_signal)
                    End If
                Next
            Next
        End If
        Return Tmp_Signal_List
    End Function

    ''' <summary>
    ''' Reads a DBC text file line by line and returns one entry per VAL_ line, holding the CAN ID,
    ''' the signal name and parallel arrays of raw values and their descriptions. A line whose ID
    ''' token parses to 0 is skipped with a message box. A malformed value list shows an error and
    ''' makes the function return Nothing, so callers must check for it. A file without VAL_ lines
    ''' gives an empty array.
    ''' </summary>
    Public Function Get_Signal_Value(ByVal filename As String) As dbc_signal_value()
        Dim val_descrip(-1) As dbc_signal_value
        Dim str As String = ""
        Dim sReader As StreamReader = New StreamReader(filename)
        Dim delimStr As String()
        Dim val_line As String
        Dim tmpVal As Long
        Dim DList As String = ""
        Dim errMsg As String
        Do Until sReader.EndOfStream
            Dim temp As String = sReader.ReadLine()
            If temp.StartsWith("VAL_ ") Then
                val_line = temp
                str = temp.Replace("VAL_ ", "")
                delimStr = str.Split(New Char() {" "})
                ' Val reads only the leading numeric part of the ID token, so a non-numeric token
                ' also counts as 0 and is skipped.
                tmpVal = Val(delimStr(0))
                If (tmpVal = 0) Then 'Remove CAN_ID assign to Node ID, it can't not be a signal!
                    errMsg = "Signal: '" & delimStr(0) & "'" & vbCrLf & vbCrLf
                    errMsg = errMsg & "is found not been assigned to any node; it is not used & will be ignored!"
                    MsgBox(errMsg, MsgBoxStyle.Information, "Warning")
                Else
                    ReDim Preserve val_descrip(val_descrip.Length)
                    ' The 29-bit mask keeps bits 0 to 28 of the ID and drops any bits set above
                    ' them.
                    val_descrip(val_descrip.Length - 1).canid = System.Convert.ToInt64(delimStr(0)) And &H1FFFFFFF
                    val_descrip(val_descrip.Length - 1).name = delimStr(1)
                    ReDim val_descrip(val_descrip.Length - 1).value(-1)
                    ReDim val_descrip(val_descrip.Length - 1).value_description(-1)
                    ' Cuts the line up to and including the signal name and the one space after
                    ' it; for example, VAL_ 291 Gear 0 "P" 1 "R" ; leaves 0 "P" 1 "R" ;.
                    temp = temp.Remove(0, temp.IndexOf(delimStr(1)) + delimStr(1).Length + 1)
                    DList = CleanValueStr(temp)
                    If (InStr(DList, ",", CompareMethod.Binary) <> 0) Then
                        DList = DList.Replace(",", Chr(184))   ' Replace comma with chr(184), as comma might be used as list_description separater
                    End If
                    ' CleanValueStr returns the literal "Error" when the pairs do not end in a
                    ' lone semicolon. The comma swap above never produces that text, so checking
                    ' after it still works.
                    If DList = "Error" Then
                        errMsg = "Error found in the following line:" & vbCrLf & vbCrLf & val_line & vbCrLf & vbCrLf
                        errMsg = errMsg & "Operation aborted !"
                        MsgBox(errMsg, MsgBoxStyle.Critical, "Warning")
                        sReader.Close()
                        Get_Signal_Value = Nothing
                        Exit Function
                    End If
                    temp = DList
                    ' The cleaned text has the form v "d" v "d" ;, so splitting on space-quote and
                    ' quote-space yields value, description, value, description, then ";", which
                    ' is 2n+1 pieces for n pairs. Descriptions with inner spaces stay whole,
                    ' because only a space next to a quote splits.
                    Dim Stemp() As String = temp.Split(New String() {" """, """ "}, StringSplitOptions.None)
                    Dim i As Integer
                    ' The bound (Length - 1) / 2 - 1 is the last pair index. For 0 "P" 1 "R" ; the
                    ' pieces are 0, P, 1, R and ;, so i runs from 0 to 1 and stores values 0 and 1
                    ' with descriptions P and R. Convert.ToInt64 throws if a value piece is not an
                    ' integer.
                    For i = 0 To (Stemp.Length - 1) / 2 - 1 Step 1
                        ReDim Preserve val_descrip(val_descrip.Length - 1).value(val_descrip(val_descrip.Length - 1).value.Length)
                        ReDim Preserve val_descrip(val_descrip.Length - 1).value_description(val_descrip(val_descrip.Length - 1).value_description.Length)
                        val_descrip(val_descrip.Length - 1).value(val_descrip(val_descrip.Length - 1).value.Length - 1) = System.Convert.ToInt64(Stemp(i * 2))
                        val_descrip(val_descrip.Length - 1).value_description(val_descrip(val_descrip.Length - 1).value_description.Length - 1) = (Stemp(i * 2 + 1).Replace(",", ""))
                    Next
                End If
            End If
        Loop
        sReader.Close()
        Return val_descrip
    End Function

    ''' <summary>
    ''' Normalizes a value list into v "d" v "d" ... ; with single spaces, taking one quoted pair
    ''' per pass through SplitVal_ValDecrip. It succeeds only when the text left after a pair is
    ''' exactly ";". If the quotes run out first, or a single quote remains, the result is "Error".
    ''' For example, 0 "Off"  1  "On"; gives 0 "Off" 1 "On" ;, while the same text without the
    ''' semicolon gives "Error".
    ''' </summary>
    Private Function CleanValueStr(ByVal srcValStr As String) As String
        Dim str As String = ""
        Dim TmpStr As String
        Dim splitVal As String
        Dim splitValDescrip As String
        Dim Bflag As Boolean
        TmpStr = Trim(srcValStr)
        ' The loop guard keeps at least two quotes present, so each SplitVal_ValDecrip call here
        ' finds a pair and shortens TmpStr, which ends the loop.
        While GetCharOccurrence(TmpStr, Chr(34)) > 1
            splitVal = ""
            splitValDescrip = ""
            Bflag = SplitVal_ValDecrip(TmpStr, splitVal, splitValDescrip)
            If Bflag = True Then
                str = str + splitVal + Space(1) + splitValDescrip + Space(1)
                If TmpStr = ";" Then
                    str = str & TmpStr
                    CleanValueStr = str
                    Exit Function
                End If
            End If
        End While
        CleanValueStr = "Error"
    End Function

    ''' <summary>
    ''' Counts how often chkT occurs in T by comparing one character at a time, with Mid counting
    ''' from 1. A chkT longer than one character never matches, and an empty T gives 0.
    ''' </summary>
    Private Function GetCharOccurrence(ByVal T As String, ByVal chkT As String) As Integer
        Dim Counter, totalLen As Integer
        Dim i As Integer
        Counter = 0
        totalLen = Len(T)
        For i = 1 To totalLen
            If Mid(T, i, 1) = chkT Then
                Counter = Counter + 1
            End If
        Next
        GetCharOccurrence = Counter
    End Function

    ''' <summary>
    ''' Splits off the first quoted description in srcT. SplitVal gets the trimmed text before the
    ''' first double quote, SplitValDescrip gets the quoted text with both quotes kept, and srcT is
    ''' replaced by the trimmed rest. For 12 "A B" 13 "C"; this gives 12, "A B" and 13 "C";. With
    ''' fewer than two quotes it returns False and leaves all three arguments unchanged.
    ''' </summary>
    Private Function SplitVal_ValDecrip(ByRef srcT As String, ByRef SplitVal As String, ByRef SplitValDescrip As String) As Boolean
        Dim strlen, i As Integer
        Dim Firstfind, found As Boolean
        Dim FirstPos As Integer
        Dim tmpStr As String
        found = False
        Firstfind = False
        strlen = Len(srcT)
        For i = 1 To strlen
            If Mid(srcT, i, 1) = Chr(34) Then
                If Firstfind = False Then
                    Firstfind = True
                    FirstPos = i
                Else
                    SplitVal = Trim(Strings.Left(srcT, FirstPos - 1))
                    SplitValDescrip = Trim(Mid(srcT, FirstPos, i - FirstPos + 1))
                    tmpStr = Mid(srcT, i + 1, Len(srcT) - i)
                    srcT = Trim(tmpStr)
                    found = True
                    Exit For
                End If
            End If
        Next
        SplitVal_ValDecrip = found
    End Function

    Private Function CheckInFileToFormat(ByVal FN As String, ByRef NotationFormat As Integer) As Boolean
        'Check database file notion format
        Dim AscStr As String
        Dim WarningMsg, NotationSymbol, NotationIdentifier As String
        NotationSymbol = "@1"
        NotationIdentifier = "@0"
        If File.Exists(FN) = False Then
            AscStr = "File: " & FN & "  Not Found!"
            MsgBox(AscStr, MsgBoxStyle.Critical, "Warning")
            Return False
        Else
            NotationFormat = CInt(NotationFormat = CAN3Format.NotationIntel)
            ' FileClose with no arguments closes every file opened with FileOpen, including number
            ' 1 read by Form1_sReadUnicodeChar, so this must not run while such a read is in
            ' progress.
            FileClose()
            FileOpen(2, FN, OpenMode.Binary, OpenAccess.Read)
            WarningMsg = "The dbc file contains both Intel & Motorola format. Please fixed it to be either one format and try again !"
            NotationIdentifier = ""
            While Not EOF(2)
                AscStr = ReadAscStr(2)
                If InStr(1, AscStr, "@0", CompareMethod.Text) <> 0 Then
                    NotationFormat = CAN3Format.NotationMotorola
                    NotationIdentifier = "@1"
                    Exit While
                ElseIf InStr(1, AscStr, "@1", CompareMethod.Text) <> 0 Then
                    NotationFormat = CAN3Format.NotationIntel
                    NotationIdentifier = "@0"
                    Exit While
                End If
            End While
            ' An empty identifier here means the whole file was read without finding either
            ' marker.
            If NotationIdentifier = "" Then
                MsgBox("dbc natation identifier not found !" & vbCrLf & vbCrLf & "Abort operation!", MsgBoxStyle.Critical, "Warning")
                FileClose(2)
                Return False
            End If
            ' The scan resumes where the first loop stopped, so lines before the first marker are
            ' not checked again.
            While Not EOF(2)
                AscStr = ReadAscStr(2)
                If InStr(1, AscStr, NotationIdentifier, CompareMethod.Text) <> 0 Then
                    MsgBox(AscStr & vbCrLf & vbCrLf & WarningMsg, MsgBoxStyle.Critical, "Warning")
                    FileClose(2)
                    Return False
                End If
            End While
            FileClose(2)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Creates the work folder when Dir reports it missing and stores its path in CA3WorkFolder for
    ''' later use.
    ''' </summary>
    Private Sub CAN3_GetWTWorkFolder()
        Dim fldrName As String
        fldrName = "C:\ProgramData\OBRETIX"
        If Dir(fldrName, FileAttribute.Directory) = "" Then
            MkDir(fldrName)
        End If
        CA3WorkFolder = fldrName
    End Sub

    ''' <summary>
    ''' Shown and Paint both only clear boNewDatabaseloaded and pump pending messages, so the flag
    ''' is cleared by whichever event comes first.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If boNewDatabaseloaded Then
            boNewDatabaseloaded = False
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If boNewDatabaseloaded Then
            boNewDatabaseloaded = False
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Encodes the text with code page 20000 and reads the resulting bytes back as UTF-16
    ''' little-endian, so each pair of encoded bytes becomes one character. Inside this method the
    ''' parameter name hides the InStr function.
    ''' </summary>
    Private Function AscToHanziStr(ByVal InStr As String) As String
        Dim AscChr() As Byte
        Dim UniString As System.Text.UnicodeEncoding
        UniString = New System.Text.UnicodeEncoding
        ' Convert the string into a byte array.
        AscChr = System.Text.Encoding.GetEncoding(20000).GetBytes(InStr)
        Return UniString.GetString(AscChr)
    End Function

    ''' <summary>
    ''' Replaces abUnicodeData with the UTF-16 little-endian bytes of T, two bytes per code unit and
    ''' no byte order mark; for example, "AB" becomes 65, 0, 66, 0.
    ''' </summary>
    Public Sub TextToUnicode(ByRef abUnicodeData() As Byte, ByVal T As String)
        Dim UniChar As UnicodeEncoding
        UniChar = New UnicodeEncoding
        abUnicodeData = UniChar.GetBytes(T)
    End Sub

    ''' <summary>
    ''' Reads one character from file number 1, which must already be open for binary reading. In
    ''' Unicode mode it reads two bytes, XORs each with its own fixed mask and decodes them as one
    ''' UTF-16 little-endian character. Otherwise it reads one byte and alternates between the two
    ''' masks on successive calls using boFileRdOddChar. A decoded zero returns the string "NewLine"
    ''' instead of a character.
    ''' </summary>
    Public Function Form1_sReadUnicodeChar() As String
        Dim CipherByte01, CipherByte02 As Byte
        Dim tmpUnicodeByte() As Byte
        Dim CharStr As String
        Dim UniChar As UnicodeEncoding
        CharStr = ""
        UniChar = New UnicodeEncoding
        ReDim tmpUnicodeByte(1)
        CipherByte01 = 0
        CipherByte02 = 0
        If boIniFileUnicodeFormat = True Then
            FileGet(1, CipherByte01)
            FileGet(1, CipherByte02)
            tmpUnicodeByte(0) = CipherByte01 Xor &H7B
            tmpUnicodeByte(1) = CipherByte02 Xor &HFF
            If tmpUnicodeByte(0) = 0 And tmpUnicodeByte(1) = 0 Then
                CharStr = "NewLine"
            Else
                CharStr = UniChar.GetString(tmpUnicodeByte)
            End If
        Else
            ' Record number -1 reads at the current file position. The mask depends on
            ' boFileRdOddChar, so the flag must match the parity of the byte position when reading
            ' starts, or every byte is unmasked with the wrong value.
            FileGet(1, CipherByte01, -1)
            If boFileRdOddChar Then
                tmpUnicodeByte(0) = CipherByte01 Xor &HFF
                boFileRdOddChar = False
            Else
                tmpUnicodeByte(0) = CipherByte01 Xor &H7B
                boFileRdOddChar = True
            End If
            ' The high byte is zero, so the single unmasked byte is decoded as a character code
            ' from 0 to 255.
            tmpUnicodeByte(1) = 0
            If tmpUnicodeByte(0) = 0 Then
                CharStr = "NewLine"
            Else
                CharStr = UniChar.GetString(tmpUnicodeByte)
            End If
        End If
        Form1_sReadUnicodeChar = CharStr
    End Function

    Private Sub MsgNameAscendingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MsgNameAscendingToolStripMenuItem.Click
        MsgListSortAscending()
    End Sub

    Private Sub MsgNameDecendingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MsgNameDecendingToolStripMenuItem.Click
        MsgListSortDecending()
    End Sub
    ''' <summary>
    ''' Rebuilds CAN_Database in the order given by abMsgIdx, whose first Count entries are indices
    ''' into the current list; the trailing -1 end marker is never read. For example, names C, A and
    ''' B sorted to indices 1, 2 and 0 give the list A, B, C. CAN_Database is replaced by a new
    ''' ArrayList, so code holding the old list keeps the old order.
    ''' </summary>
    Private Sub UpdateSortedMsgList(ByRef abMsgIdx As Array)
        Dim NewSortedCan_List As ArrayList
        NewSortedCan_List = New ArrayList
        Dim Last_list_index As Integer
        Dim TempA As Integer
        Dim TempB As Integer

        '**********************************************************
        '* Init variables
        Last_list_index = Me.CAN_Database.Count - 1
        For TempA = 0 To Last_list_index

            '********************************************************
            '* Save index and string
            TempB = abMsgIdx(TempA)
            NewSortedCan_List.Add(CAN_Database(TempB))
        Next
        CAN_Database = NewSortedCan_List

    End Sub ' UpdateSortedMsgList

    ''' <summary>
    ''' Sorts message names with an exchange sort: for each position, every later name that compares
    ''' smaller is swapped in, and its original index in CANMsgIdx moves with it. For example, C, A,
    ''' B becomes A, C, B after comparing positions 0 and 1, then A, B, C, with indices 1, 2 and 0.
    ''' The comparison uses the Visual Basic string operators.
    ''' </summary>
    Private Sub MsgListSortAscending()
        ' Room for every message plus the empty end marker written after them.
        Dim CANMsgName(CAN_Database.Count) As String
        Dim CANMsgIdx(CAN_Database.Count) As Integer
        Dim Last_list_index As Integer
        Dim TempA As Integer
        Dim TempB As Integer
        Dim TempSortStr As String
        Dim TempSortIdx As Integer

        '**********************************************************
        '* Init variables
        Last_list_index = UBound(CANMsgName)
        CANMsgName(0) = ""

        '********************************************************
        '* Save index and string
        For TempA = 0 To Me.CAN_Database.Count - 1
            TempSortStr = CAN_Database(TempA).CAN_NAME
            CANMsgName(TempA) = TempSortStr

            '***************************************************
            '* Init index-array
            TempSortIdx = TempA
            CANMsgIdx(TempA) = TempSortIdx
        Next

        '***************************************
        '* make sure last string is empty
        CANMsgName(TempA) = ""
        CANMsgIdx(TempA) = -1
        Last_list_index = TempA - 1

        '*************************************
        '* Do string sort
        For TempA = 0 To Last_list_index

            '*********************************
            '* Bail out when string is empty
            If CANMsgName(TempA) = "" Then
                Exit For
            End If

            '****************************************************
            '* Look for smaller string behind present string
            For TempB = TempA + 1 To Last_list_index

                '************************************************
                '* Swap strings when one is smaller
                If CANMsgName(TempA) > CANMsgName(TempB) Then

                    '********************************************
                    '* Save present string and index
                    TempSortStr = CANMsgName(TempA)
                    TempSortIdx = CANMsgIdx(TempA)

                    '********************************************
                    '* Overwrite present string
                    CANMsgName(TempA) = CANMsgName(TempB)
                    CANMsgIdx(TempA) = CANMsgIdx(TempB)

                    '********************************************
                    '* Save present string
                    CANMsgName(TempB) = TempSortStr
                    CANMsgIdx(TempB) = TempSortIdx

                End If ' If (CANMsgName(TempA) > CANMsgName(TempB))

            Next ' For TempB = TempA + 1 To Last_list_index

        Next ' For TempA = 0 To Last_list_index

        '********************************************************
        '* Make sorted CAN message list
        UpdateSortedMsgList(CANMsgIdx)
        '********************************************************
        '* Refresh list
        MsgListRefresh()
    End Sub

    ''' <summary>
    ''' Follows the same procedure as MsgListSortAscending with the comparison reversed, so larger
    ''' names move forward. The index array is then applied by UpdateSortedMsgList and the list is
    ''' refreshed.
    ''' </summary>
    Private Sub MsgListSortDecending()
        Dim CANMsgName(CAN_Database.Count) As String
        Dim CANMsgIdx(CAN_Database.Count) As Integer
        Dim Last_list_index As Integer
        Dim TempA As Integer
        Dim TempB As Integer
        Dim TempSortStr As String
        Dim TempSortIdx As Integer

        '**********************************************************
        '* Init variables
        Last_list_index = UBound(CANMsgName)
        CANMsgName(0) = ""

        '********************************************************
        '* Save index and string
        For TempA = 0 To CAN_Database.Count - 1
            TempSortStr = CAN_Database(TempA).CAN_NAME
            CANMsgName(TempA) = TempSortStr

            '***************************************************
            '* Init index-array
            TempSortIdx = TempA
            CANMsgIdx(TempA) = TempSortIdx
        Next

        '***************************************
        '* make sure last string is empty
        CANMsgName(TempA) = ""
        CANMsgIdx(TempA) = -1
        Last_list_index = TempA - 1

        '*************************************
        '* Do string sort
        For TempA = 0 To Last_list_index

            '*********************************
            '* Bail out when string is empty
            If CANMsgName(TempA) = "" Then
                Exit For
            End If

            '****************************************************
            '* Look for larger string behind present string
            For TempB = TempA + 1 To Last_list_index

                '************************************************
                '* Swap strings when one is larger
                If CANMsgName(TempA) < CANMsgName(TempB) Then

                    '********************************************
                    '* Save present string and index
                    TempSortStr = CANMsgName(TempA)
                    TempSortIdx = CANMsgIdx(TempA)

                    '********************************************
                    '* Overwrite present string
                    CANMsgName(TempA) = CANMsgName(TempB)
                    CANMsgIdx(TempA) = CANMsgIdx(TempB)

                    '********************************************
                    '* Save present string
                    CANMsgName(TempB) = TempSortStr
                    CANMsgIdx(TempB) = TempSortIdx

                End If ' If (CANMsgName(TempA) < CANMsgName(TempB))

            Next ' For TempB = TempA + 1 To Last_list_index

        Next ' For TempA = 0 To Last_list_index

        '********************************************************
        '* Make sorted CAN message list
        UpdateSortedMsgList(CANMsgIdx)
        '********************************************************
        '* Refresh list
        MsgListRefresh()
    End Sub
#Region "Paste List Signal"
    ''' <summary>
    ''' Stores the currently selected signal as the source for a later paste.
    ''' </summary>
    Private Sub btnSigCopy_Click(sender As Object, e As EventArgs) Handles btnSigCopy.Click
        SignalCopy = current_signal
    End Sub

    ''' <summary>
    ''' Appends the copied signal to the selected message and adds a matching row to
    ''' List_CAN_Signal. It then selects and scrolls to that row and starts in-place editing of the
    ''' name column so the user can rename it. Nothing happens when no message is selected, and
    ''' isInsert_Signal is set to True for the rest of the form.
    ''' </summary>
    Private Sub btnSigPaste_Click(sender As Object, e As EventArgs) Handles btnSigPaste.Click

        If List_CAN_Message.SelectedIndex < 0 Then Exit Sub

        Dim TempCurrent_SignalInfo As New New_Data_Module.CAN_SIGNAL
        Dim ListItemStr() As String
        Dim newListViewItem As ListViewItem
        Dim Sig_index As Integer
        Dim New_list_index As Integer
        Dim temp_signal_no As Integer
        Dim Insert_Sig_Name As String

        isInsert_Signal = True
        TempCurrent_SignalInfo = SignalCopy

        ' Copying "Speed" with current_signal_index 2 gives "Speed_3". Str puts a leading space
        ' before positive numbers, which Trim removes.
        temp_signal_no = current_signal_index + 1
        Insert_Sig_Name = TempCurrent_SignalInfo.CAN_SIGNAL_NAME & "_" & Trim(Str(temp_signal_no))
        TempCurrent_SignalInfo.CAN_SIGNAL_NAME = Insert_Sig_Name

        ' The index returned by Add is used both as the row number shown in column 0 and to read
        ' the stored signal back.
        New_list_index = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS.Add(TempCurrent_SignalInfo)

        ' Columns 0 to 5 hold the index, name, start bit, width, startup value and type.
        ReDim ListItemStr(6)
        ListItemStr(0) = New_list_index.ToString
        ListItemStr(1) = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS(New_list_index).CAN_SIGNAL_NAME
        ListItemStr(2) = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS(New_list_index).CAN_SIGNAL_LSB.ToString
        ListItemStr(3) = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS(New_list_index).CAN_SIGNAL_BITS.ToString
        ListItemStr(4) = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS(New_list_index).CAN_SIGNAL_STARTUP_VALUE.ToString
        ListItemStr(5) = Me.CAN_Database(Me.List_CAN_Message.SelectedIndex).CAN_SIGNALS(New_list_index).CAN_SIGNAL_TYPE
        gbDummyBox.BringToFront()


        newListViewItem = New ListViewItem(ListItemStr)

        List_CAN_Signal.Items.Add(newListViewItem)
        Sig_index = List_CAN_Signal.Items.IndexOf(newListViewItem)
        List_CAN_Signal.Items(Sig_index).Selected = True
        List_CAN_Signal.EnsureVisible(Sig_index)
        List_CAN_Signal.Refresh()

        ' Column 1 is the name column, edited through TB_Signal_Name.
        List_CAN_Signal.StartEditingList(TB_Signal_Name, newListViewItem, 1)

    End Sub
#End Region

    Private Sub V_ListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles V_ListView.SelectedIndexChanged
    End Sub
End Class 'Form1
