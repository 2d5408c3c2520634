' Loads a CAN message database from a definition file into CAN_Database, an ArrayList of
' CAN_MESSAGE structures that each hold their CAN_SIGNAL structures in start-bit order, and packs
' and unpacks signal values in an 8-byte frame. The constructor runs the whole load, either
' through New_InitializeComponent, which reads an encoded file one character at a time and passes
' each line to Process_Line, or through Previous_InitializeComponent, which reads the older
' plain-text format. Both readers add a message when they meet its header line and attach later
' signal lines to it through Get_CAN_Message, so a header must come before its signals. Failing
' lines go into syntaxError, and Database_Ready is set only when none failed. Set_Raw_Data_value,
' Get_Raw_Data_Value and Get_Calculated_Value then work on frames using the DataNotation the file
' selected.
Imports System.Text
Imports System.IO

Public Class New_Data_Module
    Private FileName As String
    Public Project_Title As String
    ''' <summary>
    ''' Each element is a boxed CAN_MESSAGE, added in file order by the header parsers; the rest of
    ''' the class reaches its members through late binding on Object.
    ''' </summary>
    Public CAN_Database As ArrayList
    ''' <summary>
    ''' Bit layout used by Set_Raw_Data_value and Get_Raw_Data_Value. Only the encoded reader's file
    ''' header can change it to another notation; the older reader can only set MN_FLSB again.
    ''' </summary>
    Public DataNotation As Integer = DATA_NOTATION.MN_FLSB

    ''' <summary>
    ''' The enum values are stored in an Integer field, so the frame methods compare by value. A
    ''' number matching none of the three leaves Set_Raw_Data_value writing nothing and makes
    ''' Get_Raw_Data_Value return 0.
    ''' </summary>
    Public Enum DATA_NOTATION
        IN_FLSB = 0
        MN_FLSB = 2
        MN_BLSB = 4
    End Enum
    ''' <summary>
    ''' Set when a file-type marker is found. Only the older reader requires it for Database_Ready.
    ''' </summary>
    Public FileValidation As Boolean
    ''' <summary>
    ''' Set only by the encoded reader's header line. A mismatch does not fail the line and does not
    ''' affect Database_Ready.
    ''' </summary>
    Public VersionValidation As Boolean
    Public Database_Ready As Boolean
    ''' <summary>
    ''' Built by Process_Line by appending digits. It starts as Nothing, which VB string + treats as
    ''' empty.
    ''' </summary>
    Public Version As String

    ''' <summary>
    ''' Both readers share this list. The encoded reader stores failing line text and clears the
    ''' list first; the older reader stores Integer line numbers and does not clear it.
    ''' </summary>
    Private syntaxError As New ArrayList
    ''' <summary>
    ''' Shift amount for each start bit in MN_FLSB reads. The frame is packed with data(0) as the
    ''' most significant byte, so start bit n (byte n\8, bit n mod 8) sits at position (7 - n\8)*8 +
    ''' n mod 8. For n = 12 that is 48 + 4 = 52, the entry at index 12.
    ''' </summary>
    Private motorola_forward_lsb() As Integer = {56, 57, 58, 59, 60, 61, 62, 63, _
        48, 49, 50, 51, 52, 53, 54, 55, _
        40, 41, 42, 43, 44, 45, 46, 47, _
        32, 33, 34, 35, 36, 37, 38, 39, _
        24, 25, 26, 27, 28, 29, 30, 31, _
        16, 17, 18, 19, 20, 21, 22, 23, _
        8, 9, 10, 11, 12, 13, 14, 15, _
        0, 1, 2, 3, 4, 5, 6, 7}
    ''' <summary>
    ''' Identity table for MN_BLSB and IN_FLSB reads, where data(0) is the least significant byte,
    ''' so start bit n is already bit n of the packed value. Valid indices are 0 to 63.
    ''' </summary>
    Private motorola_backward_lsb() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, _
        10, 11, 12, 13, 14, 15, 16, 17, 18, 19, _
        20, 21, 22, 23, 24, 25, 26, 27, 28, 29, _
        30, 31, 32, 33, 34, 35, 36, 37, 38, 39, _
        40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, _
        51, 52, 53, 54, 55, 56, 57, 58, 59, 60, _
        61, 62, 63}

    'Constructor 
    Public Sub New(ByVal file_name As String, ByVal isPrevious As Boolean)
        ' The whole file is parsed inside the constructor, so Database_Ready, Get_Syntax_Error and
        ' CAN_Database can be read as soon as New returns. isPrevious selects the older plain-text
        ' reader.
        MyBase.New()
        FileName = file_name
        Database_Ready = False
        FileValidation = False
        ' Reset before parsing, so a file whose header gives no known notation keeps MN_FLSB.
        DataNotation = DATA_NOTATION.MN_FLSB
        Project_Title = ""
        If (isPrevious) Then
            Previous_InitializeComponent()
        Else
            New_InitializeComponent()
        End If
    End Sub

    ''' <summary>
    ''' Reads the encoded file character by character into line_buffer and hands each finished line
    ''' to Process_Line, recording the text of each line that fails. A new CAN_Database is created
    ''' first, so calling this again discards earlier messages. Duplicate IDs are resolved once the
    ''' whole file has been read.
    ''' </summary>
    Public Sub New_InitializeComponent()
        CAN_Database = New ArrayList

        'Open A Binary File
        FileOpen(1, FileName, OpenMode.Binary, OpenAccess.Read)

        Dim line_buffer As String
        Dim strChar As String

        line_buffer = ""

        strChar = ""

        ' Cleared so that a rerun reports only this file's errors.
        syntaxError.Clear()
        'Start Reading a Binary
        Do While Not EOF(1)
            'end of a line
            strChar = Form1.Form1_sReadUnicodeChar()
            ' The value "NewLine" from the reader ends a line. strChar is emptied below so the
            ' marker text itself never enters the buffer.
            If strChar = "NewLine" Then
                ' Lines of six characters or fewer are dropped without any check, e.g. a stray
                ' "abc". A five-field signal line such as "1,A,0,8,0" is nine characters and
                ' passes.
                If Len(line_buffer) > 6 Then
                    If Not (Process_Line(line_buffer)) Then
                        syntaxError.Add(line_buffer)
                    End If
                    line_buffer = ""
                Else
                    line_buffer = ""
                End If
                strChar = ""
            End If

            line_buffer = line_buffer & strChar
        Loop
        ' Text after the last NewLine marker is still in line_buffer when EOF ends the loop.
        If Len(line_buffer) > 6 AndAlso Not (Process_Line(line_buffer)) Then
            syntaxError.Add(line_buffer)
        End If

        'Closes.
        FileClose(1)

        ' Runs after the file is closed, because finding duplicates needs every message in the
        ' list. It may ask the user to change or drop messages.
        Check_Multiple_CAN_ID()
        ' Unlike the older reader, readiness here does not depend on FileValidation. A file
        ' without the header line is still ready if every line parsed.
        If syntaxError.Count <= 0 Then
            Me.Database_Ready = True
        Else
            Me.Database_Ready = False
        End If
    End Sub

    ''' <summary>
    ''' Decodes the given bytes as UTF-16 little-endian text, two bytes per character.
    ''' </summary>
    Public Function GetUnicodeChar(ByRef abUnicodeData() As Byte) As String
        Dim UniEncoding As New UnicodeEncoding
        GetUnicodeChar = UniEncoding.GetString(abUnicodeData)
    End Function

    ''' <summary>
    ''' Classifies one line of the encoded format. A line containing the file-type marker is the
    ''' file header, a line starting with @ is a message header, a blank line is accepted as is, and
    ''' anything else is a signal line. Returns False when the caller should record the line as a
    ''' syntax error.
    ''' </summary>
    Public Function Process_Line(ByVal line As String) As Boolean
        Dim buffer() As String
        Dim retLine As Boolean = True

        ' The marker may appear anywhere to enter this branch, but the check below requires it in
        ' the first comma field. The expected layout is marker, version, title, notation.
        If line.ToUpper.IndexOf("WT CAN MESSAGE DATA INITIALISATION FILE") >= 0 Then
            Try
                'FileValidation section starts
                If (line.Split(",")(0).TrimStart().TrimEnd().ToUpper.IndexOf("WT CAN MESSAGE DATA INITIALISATION FILE") >= 0) Then
                    Me.FileValidation = True
                    retLine = True
                Else
                    Me.FileValidation = False
                    retLine = False
                    Return retLine
                End If

                Dim compositeVersion As String = My.Application.Info.Version.ToString()
                Dim version_part As String
                Dim SplitedVersion() As String = compositeVersion.Split(".")
                For index As Integer = 0 To SplitedVersion.Length - 1
                    version_part = "0" + SplitedVersion(index)
                    version_part = version_part.Substring(version_part.Length - 2, 2)
                    Me.Version = Me.Version + version_part
                Next

                ' Any field text containing the digit string passes. A mismatch only clears
                ' VersionValidation; the line still succeeds.
                If (line.Split(",")(1).TrimStart().TrimEnd().ToUpper.IndexOf(Me.Version) >= 0) Then
                    Me.VersionValidation = True
                    retLine = True
                Else
                    Me.VersionValidation = False
                End If

                ' Reading fields 2 and 3 throws when the header has fewer than four comma fields.
                ' The Catch then fails the line after FileValidation and the version result have
                ' already been set.
                Me.Project_Title = line.Split(",")(2).TrimStart().TrimEnd()
                ' The notation text must match exactly after trimming. Any other text, including
                ' lower case, selects MN_FLSB.
                Select Case line.Split(",")(3).TrimStart().TrimEnd()
                    Case "MN_FLSB"
                        Me.DataNotation = DATA_NOTATION.MN_FLSB
                    Case "MN_BLSB"
                        Me.DataNotation = DATA_NOTATION.MN_BLSB
                    Case "IN_FLSB"
                        Me.DataNotation = DATA_NOTATION.IN_FLSB
                    Case Else
                        Me.DataNotation = DATA_NOTATION.MN_FLSB 'default
                End Select


                'validation section ends
            Catch ex As Exception
                retLine = False
                Return retLine
            End Try
        ElseIf line.StartsWith("@") Then
            ' Every @ in the line is removed, not only the leading one. The remaining fields are
            ' then read by position in Process_CAN_ID_Header.
            buffer = (line.Replace("@", "").Split(","))
            If Process_CAN_ID_Header(buffer) Then
                retLine = True
            Else
                retLine = False
                Return retLine
            End If
        ElseIf line.Trim.Equals("") Then

        Else
            ' A signal line succeeds only if a header line for its ID appeared earlier in the
            ' file.
            If Process_CAN_Signal(line) Then
                retLine = True
            Else
                retLine = False
                Return retLine
            End If
        End If
        Return retLine
    End Function

    ''' <summary>
    ''' Parses one signal line of the encoded format and inserts a CAN_SIGNAL into the matching
    ''' message's CAN_SIGNALS list. The fields are ID, name, start bit, bit count and startup value,
    ''' then an optional type code with type-specific fields from index 6, all decimal. Text between
    ''' the first { and the first } is the comment. Any parse error or missing field reaches the
    ''' Catch and returns False before anything is inserted.
    ''' </summary>
    Public Function Process_CAN_Signal(ByVal line As String) As Boolean
        Dim retLine As Boolean
        Try
            Dim buffer() As String = line.Split(",")
            Dim commentStartLoc As Integer = InStr(line, "{")
            Dim commentEndLoc As Integer = InStr(line, "}")

            Dim str_line As String
            Dim comments As String

            ' Both braces must be present. The fields then come only from text before the {, e.g.
            ' "5,Speed,0,8,0,S{km}" gives fields 5, Speed, 0, 8, 0, S and comment km. InStr
            ' positions are 1-based, hence the -1 offsets in Mid.
            If commentStartLoc <> 0 And commentEndLoc <> 0 Then
                str_line = Mid(line, 1, commentStartLoc - 1) + ""
                comments = Mid(line, commentStartLoc + 1, commentEndLoc - commentStartLoc - 1)

                buffer = str_line.Split(",")
            Else
                buffer = line.Split(",")
                comments = ""
            End If

            ' Get_CAN_Message returns the latest message with this ID, or a default structure when
            ' there is none. IndexOf compares structures by field equality, so a miss gives -1,
            ' and the CAN_Database(idx) access below throws and fails the line.
            Dim can_msg_id As Integer = Convert.ToInt32(buffer(0))
            Dim msg As CAN_MESSAGE = Get_CAN_Message(can_msg_id)
            Dim idx As Integer = CAN_Database.IndexOf(msg)

            Dim signal As New CAN_SIGNAL

            ' Initialize sets the string fields to "" and the formula default to -1. Without it,
            ' the .Equals calls on those strings further down would run on Nothing and throw.
            signal.Initialize()
            signal.CAN_SIGNAL_NAME = buffer(1)
            signal.CAN_SIGNAL_LSB = Convert.ToInt32(buffer(2))
            signal.CAN_SIGNAL_BITS = Convert.ToInt32(buffer(3))
            signal.CAN_SIGNAL_STARTUP_VALUE = Convert.ToInt64(buffer(4))

            ' The type code and its extras exist only when there are more than five fields. With
            ' exactly five, the signal keeps an empty type and no comment, but it is still
            ' inserted.
            If ((buffer.Length - 1) > 4) Then
                Dim type As String = buffer(5).ToUpper.TrimStart().TrimEnd()
                Select Case type
                    Case "S"
                        signal.CAN_SIGNAL_TYPE = "S"
                        retLine = True
                    Case "RC"
                        ' RC layout: field 6 is the formula, 7 the unit, 8 the counter interval,
                        ' and an optional 9 holds value=description for the formula default. The
                        ' unit is appended to the "" set by Initialize.
                        signal.CAN_SIGNAL_TYPE = "RC"
                        signal.Counter_Update = False
                        signal.CAN_SIGNAL_Formula = buffer(6).TrimStart().TrimEnd()
                        signal.CAN_SIGNAL_UNIT = signal.CAN_SIGNAL_UNIT + buffer(7).TrimStart().TrimEnd()
                        signal.ROLLING_COUNTER_INTERVAL = Convert.ToInt64(buffer(8).TrimStart().TrimEnd())

                        ' A missing tenth field, or one without =, leaves the default at -1 from
                        ' Initialize. For example, "0=Idle" sets value 0 and description Idle.
                        If ((buffer.Length - 1 >= 9) AndAlso (buffer(9).IndexOf("=") >= 0)) Then
                            Dim defaultValueStr As String = buffer(9).Split("=")(0).TrimStart().TrimEnd()
                            Dim defaultDesc As String = buffer(9).Split("=")(1).TrimStart().TrimEnd()
                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = defaultDesc
                            signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(defaultValueStr)
                        End If

                        retLine = True
                    Case "AC"
                        ' Only the type and counter flag are set; fields after the type code are
                        ' ignored.
                        signal.CAN_SIGNAL_TYPE = "AC"
                        signal.Counter_Update = False
                        retLine = True
                    Case "F"
                        ' Same layout as RC without the interval: 6 formula, 7 unit, and an
                        ' optional 8 with value=description.
                        signal.CAN_SIGNAL_TYPE = "F"
                        signal.CAN_SIGNAL_Formula = buffer(6).TrimStart().TrimEnd()
                        signal.CAN_SIGNAL_UNIT = buffer(7).TrimStart().TrimEnd()

                        If ((buffer.Length - 1 >= 8) AndAlso (buffer(8).IndexOf("=") >= 0)) Then
                            Dim defaultValueStr As String = buffer(8).Split("=")(0).TrimStart().TrimEnd()
                            Dim defaultDesc As String = buffer(8).Split("=")(1).TrimStart().TrimEnd()
                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = defaultDesc
                            signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(defaultValueStr)
                        End If

                        retLine = True
                    Case "V"
                        ' A value table has one slot per raw value, so the width is capped at 8
                        ' bits (256 slots). A larger count is cut to 8 with a notice, and the cut
                        ' width is also what gets stored for this signal.
                        If (signal.CAN_SIGNAL_BITS > 8) Then
                            signal.CAN_SIGNAL_BITS = 8
                            MessageBox.Show("Message Data Bit Length can not exceed 8 bits on Type-Value", ("Description: " + signal.CAN_SIGNAL_NAME + "SBP:" + signal.CAN_SIGNAL_LSB.ToString), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        signal.CAN_SIGNAL_TYPE = "V"

                        ' The upper bound is 2^bits - 1, e.g. 3 bits gives slots 0 to 7. Math.Pow
                        ' returns a Double, which VB converts for the bound.
                        Dim v_value(0 To Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1) As Long
                        signal.CAN_SIGNAL_VALUE = v_value
                        Dim v_values(0 To Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1) As String
                        signal.CAN_SIGNAL_VALUE_DESCRIPTION = v_values

                        Dim i As Integer
                        For i = 0 To signal.CAN_SIGNAL_VALUE.Length - 1
                            signal.CAN_SIGNAL_VALUE(i) = i
                            signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) = "undefined value"
                        Next

                        ' Entries from field 6: [value=text] sets the formula default,
                        ' [DEFAULT=text] in any case sets the text for every unlisted value,
                        ' value=text names one raw value, and entries holding a brace or only
                        ' spaces are skipped.
                        For i = 6 To buffer.Length - 1
                            If (Not buffer(i).Trim.Equals("")) Then
                                If (buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0) Then
                                    If (buffer(i).IndexOf("=") >= 0) Then
                                        ' Substring(1, ...) skips the [ and the later Substring
                                        ' drops the final character. For example, "[3=Off]" gives
                                        ' value 3 and description Off.
                                        Dim defaultValueStr As String = (buffer(i).Substring(1, buffer(i).IndexOf("=") - 1))
                                        If (defaultValueStr.ToUpper.IndexOf("DEFAULT") >= 0) Then
                                            'had default value but undefined
                                            signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                            signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Length - 1)
                                        Else
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                            signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(defaultValueStr)
                                        End If
                                    Else
                                        ' A bracketed entry without = fails the whole line.
                                        Return False
                                    End If
                                ElseIf Not (buffer(i).IndexOf("{") >= 0 Or buffer(i).IndexOf("}") >= 0) Then 'value signal should be in above {}  parameters
                                    ' The value must be plain decimal. For an in-range entry
                                    ' without =, reading index 1 of the split below throws and
                                    ' fails the line.
                                    Dim valueStr As String = (buffer(i).Split("="))(0)
                                    Dim value As Integer = Convert.ToInt32(valueStr)
                                    ' An out-of-range value is reported and skipped instead of
                                    ' failing the line, e.g. 9=Bad with 3 bits exceeds the maximum
                                    ' of 7.
                                    If value > UBound(signal.CAN_SIGNAL_VALUE) Then
                                        Dim warning As String = "Value signal name: " + signal.CAN_SIGNAL_NAME + vbCrLf
                                        warning = warning + "Value bit length is " + Str(signal.CAN_SIGNAL_BITS)
                                        warning = warning + ", which has maximum range of " + Str(Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1) + vbCrLf + vbCrLf
                                        warning = warning + "The value of this condition <" + buffer(i) + "> is out of range & will be ignored !"
                                        MsgBox(warning, vbCritical, "Warning")
                                    Else
                                        signal.CAN_SIGNAL_VALUE(value) = value
                                        signal.CAN_SIGNAL_VALUE_DESCRIPTION(value) = ((buffer(i)).Split("="))(1)
                                    End If
                                End If
                            End If
                        Next

                        ' After all entries are read, each slot still marked undefined takes the
                        ' formula default's text if its index equals the default value, otherwise
                        ' the DEFAULT text if one was given. With 2 bits and entries 0=Off, 1=On
                        ' and [Default=Invalid], slots 2 and 3 become Invalid. The formula default
                        ' stays -1 and matches no slot unless one is set.
                        For i = 0 To signal.CAN_SIGNAL_VALUE.Length - 1

                            If (signal.CAN_SIGNAL_VALUE_DESCRIPTION(i).Equals("undefined value")) Then
                                If (signal.CAN_SIGNAL_VALUE(i) = signal.CAN_FORMULA_DEFAULT_VALUE) Then
                                    signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) = signal.CAN_FORMULA_DEFAULT_DESCRIPTION
                                ElseIf (Not (signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals(""))) Then
                                    signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION
                                End If

                            End If
                        Next
                        retLine = True
                    Case "B"
                        ' Bit-field type: [value=text] sets the formula default, and other entries
                        ' look like b3:text. The first character of the entry is dropped, whatever
                        ' it is, and the rest before : is the bit number, so "b3:Fault" gives bit
                        ' 3, Fault.
                        signal.CAN_SIGNAL_TYPE = "B"

                        For i As Integer = 6 To buffer.Length - 1
                            If (Not buffer(i).Trim.Equals("")) Then
                                If (buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0) Then
                                    'default
                                    signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                    signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                    Dim value As String = buffer(i).Substring(1, buffer(i).IndexOf("=") - 1)
                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value)
                                ElseIf Not (buffer(i).IndexOf("{") >= 0 Or buffer(i).IndexOf("}") >= 0) Then
                                    Dim bitposition As Integer = Convert.ToInt32((buffer(i).Split(":"))(0).Remove(0, 1))
                                    Dim bitdescription As String = buffer(i).Remove(0, buffer(i).IndexOf(":") + 1)
                                    'bit number
                                    If (signal.CAN_SIGNAL_BIT_POSITION Is Nothing) Then
                                        ' The position array and the jagged description array grow
                                        ' together, so index k in both refers to the same bit.
                                        ' Each inner array has two slots, and only slot 0 is
                                        ' filled.
                                        Dim newPosition(0) As Integer
                                        signal.CAN_SIGNAL_BIT_POSITION = newPosition

                                        Dim newDescription(0)() As String
                                        signal.CAN_SIGNAL_BIT_DESCRIPTION = newDescription

                                        Dim newset(1) As String
                                        signal.CAN_SIGNAL_BIT_DESCRIPTION(0) = newset

                                        signal.CAN_SIGNAL_BIT_POSITION(0) = bitposition
                                        signal.CAN_SIGNAL_BIT_DESCRIPTION(0)(0) = bitdescription
                                    Else
                                        ' ReDim Preserve with the current Length as the new upper
                                        ' bound adds one slot, e.g. slots 0..1 become 0..2. The
                                        ' third ReDim gives that new last slot its two-element
                                        ' inner array.
                                        ReDim Preserve signal.CAN_SIGNAL_BIT_POSITION(signal.CAN_SIGNAL_BIT_POSITION.Length)
                                        ReDim Preserve signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length)
                                        ReDim Preserve signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(1)

                                        signal.CAN_SIGNAL_BIT_POSITION(signal.CAN_SIGNAL_BIT_POSITION.Length - 1) = bitposition
                                        signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(0) = bitdescription
                                    End If
                                End If
                            End If
                        Next
                        retLine = True
                    Case "CS"
                        ' Only field 6, the formula, is read.
                        signal.CAN_SIGNAL_TYPE = "CS"
                        signal.CAN_SIGNAL_Formula = buffer(6).TrimStart().TrimEnd()
                        retLine = True
                    Case "G"
                        ' Every non-empty entry from field 6 without a brace is joined with no
                        ' separator, e.g. On and Off give OnOff. Initialize leaves this
                        ' description Nothing, which VB string + treats as empty.
                        signal.CAN_SIGNAL_TYPE = "G"

                        For i As Integer = 6 To buffer.Length - 1
                            If Not buffer(i).Trim.Equals("") AndAlso Not (buffer(i).IndexOf("{") >= 0 Or buffer(i).IndexOf("}") >= 0) Then
                                signal.CAN_GENERAL_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_DEFAULT_DESCRIPTION + buffer(i)
                            End If
                        Next
                        retLine = True
                    Case Else
                        ' Any other type code fails the line without inserting the signal.
                        Return False
                End Select

                'after assigning signal_type, if it has comments then assign
                If (line.IndexOf("{") >= 0 And line.IndexOf("}") >= 0) Then
                    signal.Signal_Comment = comments
                End If
            End If

            ' Signals are kept in ascending LSB order. The new signal goes before the first one
            ' with a larger LSB, or is appended when the last one's LSB is not larger. An equal LSB
            ' earlier in the list is passed over, so the new signal lands after it.
            If CAN_Database(idx).CAN_SIGNALS.Count = 0 Then
                ' CAN_SIGNALS returns an ArrayList reference shared by every copy of the message
                ' structure, so adding through the element read from CAN_Database changes the
                ' stored message.
                CAN_Database(idx).CAN_SIGNALS.Add(signal)
            Else
                For j As Integer = 0 To CAN_Database(idx).CAN_SIGNALS.Count - 1
                    ' Worked example: with existing start bits 0, 8 and 16 and a new signal at 8,
                    ' j=0 and j=1 are not larger, and j=2 has 16 > 8, so the new signal is
                    ' inserted at index 2. A new signal at 20 reaches j=2, the last index, with 16
                    ' <= 20 and is appended.
                    If (CAN_Database(idx).CAN_SIGNALS(j).CAN_SIGNAL_LSB <= signal.CAN_SIGNAL_LSB) And (j = (CAN_Database(idx).CAN_SIGNALS.Count - 1)) Then
                        CAN_Database(idx).CAN_SIGNALS.Add(signal)
                        Exit For
                    Else
                        If CAN_Database(idx).CAN_SIGNALS(j).CAN_SIGNAL_LSB > signal.CAN_SIGNAL_LSB Then
                            CAN_Database(idx).CAN_SIGNALS.Insert(j, signal)
                            Exit For
                        End If
                    End If
                Next
            End If
            Return retLine
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Reads the older text format line by line. syntaxError collects 1-based line numbers here,
    ''' whereas the encoded reader collects line text. Database_Ready needs both FileValidation and
    ''' no syntax errors. This reader also fills each message's signal table, which
    ''' New_InitializeComponent does not.
    ''' </summary>
    Public Sub Previous_InitializeComponent()
        ' Reads through a StreamReader instead of a numbered file, and keeps whatever syntaxError
        ' already holds.
        CAN_Database = New ArrayList
        ' linecount is the 1-based number of str_line. It rises after every line, including
        ' comment and blank lines, so recorded numbers match the file.
        Dim linecount As Integer = 1
        Dim str_line As String
        Dim reader As IO.StreamReader = IO.File.OpenText(FileName)

        Dim Header() As String
        Dim index As Integer

        Dim commandtext As String
        Dim buffer() As String
        Dim msgID As Integer
        Dim idx As Integer
        Dim signal_idx As Integer
        Dim signal As CAN_SIGNAL

        Dim value_str As String
        Dim value As Integer
        Dim bitPosition As Integer
        Dim bitDescription As String

        Dim temp_list_item() As String
        Dim temp_item As ListViewItem

        str_line = reader.ReadLine()
        Do While str_line IsNot Nothing
            Try

                ' A //TITLE: line sets the title to the untrimmed text after the first colon. Any
                ' other // line is a whole-line comment.
                If (str_line.ToUpper.IndexOf("//TITLE:") >= 0) Then
                    Project_Title = ((str_line.Remove(0, str_line.IndexOf(":") + 1)))
                ElseIf str_line.StartsWith("//") Then
                    ' Lets the window process pending messages while comment lines are skipped.
                    Application.DoEvents()
                ElseIf str_line.StartsWith("@") Then
                    ' An @ line is classed by the first keyword its text contains, tested in the
                    ' order FILETYPE, TITLE, DATANOTATION, then Msg in three casings. A Msg header
                    ' whose upper-cased text contains TITLE is therefore read as a title, and an @
                    ' line with none of these keywords is ignored.
                    If (str_line.ToUpper.IndexOf("FILETYPE") >= 0) Then
                        ' The marker must follow the first colon, and the upper-cased text is
                        ' searched, so its case in the file does not matter. A line with no colon
                        ' throws and is recorded as an error.
                        If ((str_line.ToUpper.Split(":")(1).IndexOf("WT CAN MESSAGE DATA INITIALISATION FILE")) < 0) Then

                        Else
                            FileValidation = True
                        End If

                    ElseIf (str_line.ToUpper.IndexOf("TITLE") >= 0) Then
                        ' Takes only the text between the first and second colon.
                        Project_Title = str_line.Split(":")(1).TrimStart().TrimEnd()
                    ElseIf (str_line.ToUpper.IndexOf("DATANOTATION") >= 0) Then
                        ' Only MN_FLSB is acted on, and the constructor already set it, so
                        ' older-format files always use Motorola forward order.
                        If Not (str_line.Split(":")(1).TrimStart().TrimEnd().Equals("MN_FLSB")) Then

                        Else
                            DataNotation = DATA_NOTATION.MN_FLSB
                        End If
                    ElseIf str_line.IndexOf("Msg") >= 0 Or str_line.IndexOf("MSG") >= 0 Or str_line.IndexOf("msg") >= 0 Then
                        ' Header fields are comma-separated key:value pairs, e.g.
                        ' "@MsgType:Periodic, Msg ID:0x100, MsgName:Engine, DLC:8". A failing
                        ' header is recorded by its line number, and the signal lines for its ID
                        ' then fail as well.
                        Header = (str_line.Replace("@", "").Split(","))

                        If Not (Previous_atCommand(Header)) Then
                            syntaxError.Add(linecount)
                        End If
                    End If

                ElseIf Not str_line.Trim.Equals("") Then
                    ' Everything from the first // or @ onward is removed, so a signal line may
                    ' carry a trailing comment. For example, "0x100,x,Speed,0,8,0,F // note" keeps
                    ' only the part before //.
                    str_line = str_line.Replace("//", "@")
                    str_line = str_line.Split("@")(0)

                    ' Columns: 0 message ID, 1 not read, 2 name, 3 start bit, 4 bit count, 5
                    ' startup value, 6 type command, and 7 onward type-specific entries.
                    buffer = str_line.Split(",")

                    ' IDs and startup values accept a 0x prefix or an h suffix for hex, e.g. 0x1A
                    ' and 1Ah both give 26; anything else is decimal. The h test matches any
                    ' lowercase h in the field.
                    If buffer(0).Trim.IndexOf("0x") >= 0 Then
                        buffer(0) = buffer(0).Replace("0x", "")
                        msgID = Convert.ToInt32(buffer(0), 16)
                    ElseIf buffer(0).Trim.IndexOf("h") >= 0 Then
                        buffer(0) = buffer(0).Replace("h", "")
                        msgID = Convert.ToInt32(buffer(0), 16)
                    Else
                        msgID = Convert.ToInt32(buffer(0))
                    End If
                    ' The message must already exist from an earlier header line. Otherwise idx is
                    ' -1, the CAN_Database(idx) access below throws, and this line is recorded.
                    Dim msg As CAN_MESSAGE = Get_CAN_Message(msgID)
                    idx = CAN_Database.IndexOf(msg)

                    signal = New CAN_SIGNAL

                    signal.Initialize()
                    signal.CAN_SIGNAL_NAME = buffer(2)
                    signal.CAN_SIGNAL_LSB = Convert.ToInt32(buffer(3))
                    signal.CAN_SIGNAL_BITS = Convert.ToInt32(buffer(4))

                    If buffer(5).Trim.IndexOf("0x") >= 0 Then
                        buffer(5) = buffer(5).Replace("0x", "")
                        signal.CAN_SIGNAL_STARTUP_VALUE = Convert.ToInt64(buffer(5), 16)
                    ElseIf buffer(5).Trim.IndexOf("h") >= 0 Then
                        buffer(5) = buffer(5).Replace("h", "")
                        signal.CAN_SIGNAL_STARTUP_VALUE = Convert.ToInt64(buffer(5), 16)
                    Else
                        signal.CAN_SIGNAL_STARTUP_VALUE = Convert.ToInt64(buffer(5))
                    End If

                    ' With seven or more fields, the type comes from field 6 by substring tests in
                    ' the order S, RC, AC, F, V, B, G, so the first code contained wins. For
                    ' example, a CS command contains S and is read as S. With fewer fields the
                    ' type stays empty.
                    If (buffer.Length - 1) > 5 Then
                        commandtext = buffer(6)
                        If commandtext.ToUpper.IndexOf("S") >= 0 Then
                            signal.CAN_SIGNAL_TYPE = "S"

                            ' S entries: {text} is the comment, [value=text] sets the formula
                            ' default (or the text for other values when value contains DEFAULT),
                            ' and any other entry is appended with a line break to the general
                            ' description.
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    ElseIf buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                        If buffer(i).IndexOf("=") >= 0 Then
                                            value_str = (buffer(i).Substring(1, buffer(i).IndexOf("=") - 1))
                                            If value_str.ToUpper.IndexOf("DEFAULT") >= 0 Then
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Length - 1)
                                            Else
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                                ' Default values accept a 0x prefix or an H suffix
                                                ' for hex, so "[0x10=Init]" and "[10h=Init]" both
                                                ' give 16. A parse failure records the line but
                                                ' keeps the signal, whose description is already
                                                ' set.
                                                Try
                                                    If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                            (value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                                    ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                                    Else
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str)
                                                    End If
                                                Catch ex As Exception
                                                    syntaxError.Add(linecount)
                                                End Try
                                            End If
                                        Else
                                            syntaxError.Add(linecount)
                                        End If
                                    Else
                                        signal.CAN_GENERAL_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_DEFAULT_DESCRIPTION + buffer(i) + vbCrLf
                                    End If
                                End If
                            Next
                        ElseIf commandtext.ToUpper.IndexOf("RC") >= 0 Then
                            signal.CAN_SIGNAL_TYPE = "RC"
                            signal.Counter_Update = False
                            ' RC entries: I=n sets the counter interval (hex allowed) and adds
                            ' "Change Interval" text to the general description. An entry
                            ' containing (D) supplies the formula, taken before its first colon.
                            ' Any other unbracketed entry is appended to the unit.
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    ElseIf buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                        If buffer(i).IndexOf("=") >= 0 Then
                                            value_str = (buffer(i).Substring(1, buffer(i).IndexOf("=") - 1))
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                            Try
                                                If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                        (value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                                ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                                Else
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str)
                                                End If
                                            Catch ex As Exception
                                                syntaxError.Add(linecount)
                                            End Try
                                        Else
                                            syntaxError.Add(linecount)
                                        End If
                                    ElseIf (buffer(i).ToUpper.IndexOf("I=") >= 0) Then
                                        Dim interval As String = ""
                                        interval = buffer(i).Split("=")(1)
                                        If (interval.ToUpper.IndexOf("0X") >= 0) Then
                                            signal.ROLLING_COUNTER_INTERVAL = Convert.ToInt64 _
                                                        (interval.Remove(0, interval.ToUpper.IndexOf("X") + 1), 16)
                                        ElseIf (interval.ToUpper.IndexOf("H") >= 0) Then
                                            signal.ROLLING_COUNTER_INTERVAL = Convert.ToInt64(interval.Remove(interval.ToUpper.IndexOf("H")), 16)
                                        Else
                                            signal.ROLLING_COUNTER_INTERVAL = Convert.ToInt64(interval)
                                        End If
                                        signal.CAN_GENERAL_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_DEFAULT_DESCRIPTION + "Change Interval: " + interval
                                    ElseIf buffer(i).IndexOf("(D)") >= 0 Then
                                        signal.CAN_SIGNAL_Formula = buffer(i).Split(":")(0)
                                    Else
                                        signal.CAN_SIGNAL_UNIT = signal.CAN_SIGNAL_UNIT + buffer(i)
                                    End If
                                End If
                            Next
                        ElseIf commandtext.ToUpper.IndexOf("AC") >= 0 Then
                            signal.CAN_SIGNAL_TYPE = "AC"
                            signal.Counter_Update = False
                            ' Only a braced comment is read for AC signals.
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") AndAlso (buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0) Then
                                    signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                End If
                            Next
                        ElseIf commandtext.ToUpper.IndexOf("F") >= 0 Then
                            signal.CAN_SIGNAL_TYPE = "F"

                            ' F entries: a braced comment, a bracketed default, an entry
                            ' containing (D) as the formula, or anything else appended to the
                            ' unit.
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    Else
                                        If buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                            Try
                                                value_str = buffer(i).Substring(1, buffer(i).IndexOf("=") - 1)
                                                If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                        (value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                                ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                                Else
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str)
                                                End If
                                            Catch ex As Exception
                                                ' An unparsable default falls back to the largest
                                                ' raw value for the width, e.g. 255 for 8 bits.
                                                signal.CAN_FORMULA_DEFAULT_VALUE = Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1
                                            End Try
                                        Else
                                            If (buffer(i).IndexOf("(D)") >= 0) Then
                                                signal.CAN_SIGNAL_Formula = buffer(i).Split(":")(0)
                                            Else
                                                signal.CAN_SIGNAL_UNIT = signal.CAN_SIGNAL_UNIT + buffer(i)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        ElseIf commandtext.ToUpper.IndexOf("V") >= 0 Then
                            signal.CAN_SIGNAL_TYPE = "V"
                            ' Capped at 8 bits without a notice, unlike the encoded reader.
                            If signal.CAN_SIGNAL_BITS > 8 Then
                                signal.CAN_SIGNAL_BITS = 8
                            End If

                            Dim v_value(Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1) As Long
                            signal.CAN_SIGNAL_VALUE = v_value
                            Dim v_values(Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1) As String
                            signal.CAN_SIGNAL_VALUE_DESCRIPTION = v_values

                            For i As Integer = 0 To signal.CAN_SIGNAL_VALUE.Length - 1
                                signal.CAN_SIGNAL_VALUE(i) = i
                                signal.CAN_SIGNAL_VALUE_DESCRIPTION(i) = "undefined value"
                            Next

                            ' Unlike the encoded reader, plain value entries may be hex and are
                            ' not range-checked. An index past the table throws, and the outer
                            ' Catch records the line and drops the signal.
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    ElseIf buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                        ' An entry holding Default but no = gives Substring a
                                        ' negative length and throws, which records the line and
                                        ' drops the signal.
                                        If buffer(i).IndexOf("=") >= 0 Or buffer(i).IndexOf("Default") >= 0 Then
                                            Dim defaultValueStr As String = (buffer(i).Substring(1, buffer(i).IndexOf("=") - 1))
                                            If (defaultValueStr.ToUpper.IndexOf("DEFAULT") >= 0) Then
                                                'had default value but undefined
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Length - 1)
                                            Else
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                                Try
                                                    If defaultValueStr.ToUpper.IndexOf("0X") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                            (defaultValueStr.Remove(0, defaultValueStr.ToUpper.IndexOf("X") + 1), 16)
                                                    ElseIf defaultValueStr.ToUpper.IndexOf("H") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(defaultValueStr.Remove(defaultValueStr.ToUpper.IndexOf("H")), 16)
                                                    Else
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(defaultValueStr)
                                                    End If
                                                Catch ex As Exception
                                                    syntaxError.Add(linecount)
                                                End Try
                                            End If
                                        Else
                                            syntaxError.Add(linecount)
                                        End If
                                    Else
                                        value_str = (buffer(i).Split("="))(0)
                                        If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                            value = Convert.ToInt32(value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                        ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                            value = Convert.ToInt32(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                        Else
                                            value = Convert.ToInt32(value_str)
                                        End If

                                        signal.CAN_SIGNAL_VALUE(value) = value
                                        signal.CAN_SIGNAL_VALUE_DESCRIPTION(value) = ((buffer(i)).Split("="))(1)

                                        ' This fill pass runs after each plain value entry, using
                                        ' only the defaults seen so far. A bracketed default
                                        ' placed after the last plain value therefore never
                                        ' reaches the undefined slots.
                                        For j As Integer = 0 To signal.CAN_SIGNAL_VALUE.Length - 1
                                            If (signal.CAN_SIGNAL_VALUE_DESCRIPTION(j).Equals("undefined value")) Then
                                                If signal.CAN_SIGNAL_VALUE(j) = signal.CAN_FORMULA_DEFAULT_VALUE Then
                                                    signal.CAN_SIGNAL_VALUE_DESCRIPTION(j) = signal.CAN_FORMULA_DEFAULT_DESCRIPTION
                                                ElseIf Not (signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals("")) Then
                                                    signal.CAN_SIGNAL_VALUE_DESCRIPTION(j) = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION
                                                End If

                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        ElseIf commandtext.IndexOf("B") >= 0 Or commandtext.IndexOf("b") >= 0 Then
                            ' Same bit entries as the encoded reader, plus hex defaults and a
                            ' fallback default of 2^bits - 1 when parsing fails.
                            signal.CAN_SIGNAL_TYPE = "B"
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    Else
                                        If buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                            '[144=D-ECU]
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                            signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                            Try
                                                value_str = buffer(i).Substring(1, buffer(i).IndexOf("=") - 1)
                                                If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                        (value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                                ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                                Else
                                                    signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str)
                                                End If
                                            Catch ex As Exception
                                                signal.CAN_FORMULA_DEFAULT_VALUE = Math.Pow(2, signal.CAN_SIGNAL_BITS) - 1
                                            End Try
                                        Else
                                            'get bit number & description
                                            bitPosition = Convert.ToInt32(((buffer(i)).Split(":"))(0).Remove(0, 1))
                                            bitDescription = buffer(i).Remove(0, buffer(i).IndexOf(":") + 1)
                                            'assign bit position value & description
                                            If signal.CAN_SIGNAL_BIT_POSITION Is Nothing Then
                                                Dim newPosition(0) As Integer
                                                signal.CAN_SIGNAL_BIT_POSITION = newPosition

                                                Dim newDescription(0)() As String
                                                signal.CAN_SIGNAL_BIT_DESCRIPTION = newDescription

                                                Dim newset(1) As String
                                                signal.CAN_SIGNAL_BIT_DESCRIPTION(0) = newset

                                                signal.CAN_SIGNAL_BIT_POSITION(0) = bitPosition
                                                signal.CAN_SIGNAL_BIT_DESCRIPTION(0)(0) = bitDescription
                                            Else
                                                ReDim Preserve signal.CAN_SIGNAL_BIT_POSITION(signal.CAN_SIGNAL_BIT_POSITION.Length)
                                                ReDim Preserve signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length)
                                                ReDim Preserve signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(1)

                                                signal.CAN_SIGNAL_BIT_POSITION(signal.CAN_SIGNAL_BIT_POSITION.Length - 1) = bitPosition
                                                signal.CAN_SIGNAL_BIT_DESCRIPTION(signal.CAN_SIGNAL_BIT_DESCRIPTION.Length - 1)(0) = bitDescription
                                            End If
                                        End If
                                    End If
                                End If

                            Next
                        ElseIf commandtext.IndexOf("G") >= 0 Or commandtext.IndexOf("g") >= 0 Then
                            ' G entries are handled like S entries.
                            signal.CAN_SIGNAL_TYPE = "G"
                            For i As Integer = 7 To buffer.Length - 1
                                If Not buffer(i).Trim.Equals("") Then
                                    If buffer(i).IndexOf("{") >= 0 And buffer(i).IndexOf("}") >= 0 Then
                                        signal.Signal_Comment = buffer(i).Replace("{", "").Replace("}", "").TrimStart().TrimEnd()
                                    ElseIf buffer(i).IndexOf("[") >= 0 And buffer(i).IndexOf("]") >= 0 Then
                                        If buffer(i).IndexOf("=") >= 0 Then
                                            value_str = (buffer(i).Substring(1, buffer(i).IndexOf("=") - 1))
                                            If value_str.ToUpper.IndexOf("DEFAULT") >= 0 Then
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Length - 1)
                                            Else
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = buffer(i).Remove(0, buffer(i).IndexOf("=") + 1)
                                                signal.CAN_FORMULA_DEFAULT_DESCRIPTION = signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Substring(0, signal.CAN_FORMULA_DEFAULT_DESCRIPTION.Length - 1)
                                                Try
                                                    If value_str.ToUpper.IndexOf("0X") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64 _
                                                            (value_str.Remove(0, value_str.ToUpper.IndexOf("X") + 1), 16)
                                                    ElseIf value_str.ToUpper.IndexOf("H") >= 0 Then
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str.Remove(value_str.ToUpper.IndexOf("H")), 16)
                                                    Else
                                                        signal.CAN_FORMULA_DEFAULT_VALUE = Convert.ToInt64(value_str)
                                                    End If
                                                Catch ex As Exception
                                                    syntaxError.Add(linecount)
                                                End Try
                                            End If
                                        Else
                                            syntaxError.Add(linecount)
                                        End If
                                    Else
                                        signal.CAN_GENERAL_DEFAULT_DESCRIPTION = signal.CAN_GENERAL_DEFAULT_DESCRIPTION + buffer(i) + vbCrLf
                                    End If
                                End If
                            Next
                        End If
                    End If
                    'end of additional if upper mentioned
                    If CAN_Database(idx).CAN_SIGNALS.Count = 0 Then
                        ' Same start-bit ordering as Process_CAN_Signal.
                        CAN_Database(idx).CAN_SIGNALS.Add(signal)
                    Else
                        For signal_idx = 0 To CAN_Database(idx).CAN_SIGNALS.Count - 1
                            If (CAN_Database(idx).CAN_SIGNALS(signal_idx).CAN_SIGNAL_LSB <= signal.CAN_SIGNAL_LSB) And (signal_idx = (CAN_Database(idx).CAN_SIGNALS.Count - 1)) Then
                                CAN_Database(idx).CAN_SIGNALS.Add(signal)
                                Exit For
                            Else
                                If CAN_Database(idx).CAN_SIGNALS(signal_idx).CAN_SIGNAL_LSB > signal.CAN_SIGNAL_LSB Then
                                    CAN_Database(idx).CAN_SIGNALS.Insert(signal_idx, signal)
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Any failure on a line records its number and drops that line's signal, and
                ' reading continues with the next line.
                syntaxError.Add(linecount)
            End Try
            str_line = reader.ReadLine()
            linecount = linecount + 1
        Loop

        'Display List View
        For index = 0 To CAN_Database.Count - 1
            ' Each message's ListView gets one row per signal, in start-bit order, with name,
            ' start bit, bit count and type. Slots 4 to 6 of the array are left Nothing.
            ReDim temp_list_item(6)
            For i As Integer = 0 To CAN_Database(index).CAN_SIGNALS.Count - 1
                temp_list_item(0) = CAN_Database(index).CAN_SIGNALS(i).CAN_SIGNAL_NAME
                temp_list_item(1) = CAN_Database(index).CAN_SIGNALS(i).CAN_SIGNAL_LSB
                temp_list_item(2) = CAN_Database(index).CAN_SIGNALS(i).CAN_SIGNAL_BITS
                temp_list_item(3) = CAN_Database(index).CAN_SIGNALS(i).CAN_SIGNAL_TYPE
                temp_item = New ListViewItem(temp_list_item)
                CAN_Database(index).CAN_SIGNAL_TABLE.Items.Add(temp_item)
            Next
        Next
        reader.Close()

        ' The older format needs both the file-type marker and an error-free parse to be ready.
        If Me.FileValidation Then
            If syntaxError.Count = 0 Then
                Me.Database_Ready = True
            Else
                Me.Database_Ready = False
            End If
        Else
            Me.Database_Ready = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy. Entries are line text after the encoded reader and
    ''' Integer line numbers after the older one.
    ''' </summary>
    Public Function Get_Syntax_Error() As ArrayList
        Return syntaxError
    End Function

    ''' <summary>
    ''' Scans from the end, so when IDs repeat, the message added last wins. Return Nothing from a
    ''' function typed as a structure yields a default instance (ID 0, no controls), not a null
    ''' reference. Callers detect the miss only when IndexOf returns -1.
    ''' </summary>
    Public Function Get_CAN_Message(ByVal id As Integer) As CAN_MESSAGE
        For idx As Integer = CAN_Database.Count - 1 To 0 Step -1
            If CAN_Database(idx).CAN_ID.Equals(id) Then

                Return CType(CAN_Database(idx), CAN_MESSAGE)

            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' For each entry, finds the last entry with the same ID. If that is a different entry, the ID
    ''' is duplicated, and the user can give the later one a new ID through CAN_ID_Configure or let
    ''' it be removed. Structure Equals compares every field, so two messages with equal IDs still
    ''' differ through their own TabPage and signal list.
    ''' </summary>
    Public Sub Check_Multiple_CAN_ID()
        Dim temp_message As CAN_MESSAGE
        For i As Integer = 0 To CAN_Database.Count - 1
            Try
                Dim message As CAN_MESSAGE = CType(CAN_Database(i), CAN_MESSAGE)
                temp_message = Get_CAN_Message(message.CAN_ID)
                If Not temp_message.Equals(message) Then
                    'Duplicate CAN ID found
                    Dim id_modifier As New CAN_ID_Configure
                    id_modifier.temp_message = temp_message
                    ' Loops until the user chooses No, cancels the dialog, or enters a different
                    ' ID; entering the same ID asks again.
                    While True
                        id_modifier.IDisHex = True ' flag the value should be displayed as Hex
                        If MessageBox.Show("Duplicate ID " + "0x" + Hex(temp_message.CAN_ID) + " found." + vbNewLine + _
                        "Press " + Chr(34) + "YES" + Chr(34) + " to Modify ID" + vbNewLine + _
                        "Press " + Chr(34) + "No" + Chr(34) + " to Ignore", "Duplicate ID found", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            If id_modifier.ShowDialog() = DialogResult.OK Then
                                If id_modifier.temp_message.CAN_ID = temp_message.CAN_ID Then

                                Else
                                    ' The later entry is replaced in place by the edited copy, and
                                    ' the outer For moves to the next index, skipping the removal
                                    ' below.
                                    CAN_Database(CAN_Database.IndexOf(temp_message)) = id_modifier.temp_message
                                    Continue For
                                End If
                            Else
                                Exit While
                            End If
                        Else
                            Exit While
                        End If

                    End While
                    ' Reached on No or Cancel. Removes the later duplicate along with its signals;
                    ' ArrayList.Remove deletes the first entry equal to it.
                    CAN_Database.Remove(temp_message)
                End If
            Catch ex As Exception
                ' An exception in one iteration is swallowed, and the scan goes on with the next
                ' index.
                Application.DoEvents()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes the low bits of value into data one bit at a time, starting from value bit 0. Each
    ''' target bit is set or cleared, so other bits in the frame are untouched. lsb is a start bit
    ''' numbered byte*8 + bit. An index past the end of data ends the write silently, leaving the
    ''' bits already written.
    ''' </summary>
    Public Sub Set_Raw_Data_value(ByVal value As Int64, ByVal lsb As Int32, ByVal bits As Int32, ByRef data() As Byte, ByVal dlc As Int32)
        Dim byte_idx As Integer
        Dim bit_idx As Integer
        Dim idx As Integer

        ' Motorola order: at each byte boundary the value continues at bit 0 of the previous byte.
        ' With lsb 12 and 8 bits, value bits 0-3 go to bits 4-7 of data(1) and value bits 4-7 go
        ' to bits 0-3 of data(0). Subtracting 16 works because lsb has just stepped onto bit 0 of
        ' the next byte.
        If DataNotation = DATA_NOTATION.MN_FLSB Then 'Motorola Forward LSB
            byte_idx = Math.Floor(lsb / 8)
            Try
                For idx = 0 To bits - 1
                    ' The return value of DivRem is discarded; only the remainder written into
                    ' bit_idx is used.
                    Math.DivRem(lsb, 8, bit_idx)
                    If bit_idx.Equals(0) And Not idx.Equals(0) Then
                        lsb = lsb - 16
                        byte_idx = byte_idx - 1
                    End If
                    ' Math.Pow returns a Double, which is converted to Long for the And, and any
                    ' nonzero result counts as True.
                    If (value And Math.Pow(2, idx)) Then
                        data(byte_idx) = data(byte_idx) Or Math.Pow(2, bit_idx)
                    Else
                        data(byte_idx) = data(byte_idx) And (Not Math.Pow(2, bit_idx))
                    End If
                    lsb = lsb + 1
                Next
            Catch ex As Exception
                Application.DoEvents()
            End Try
        ElseIf DataNotation = DATA_NOTATION.MN_BLSB Then 'Motorola Backward LSB
            ' Bits run upward through the frame and move to the next byte at each boundary, so
            ' frame bit n lands in byte n\8 at bit n mod 8. For lsb 12 and 8 bits, that is bits
            ' 4-7 of data(1) and bits 0-3 of data(2).
            byte_idx = Math.Floor(lsb / 8)
            Try
                For idx = lsb To lsb + bits - 1
                    Math.DivRem(idx, 8, bit_idx)
                    If bit_idx.Equals(0) And Not idx.Equals(lsb) Then
                        byte_idx = byte_idx + 1
                    End If
                    If (value And Math.Pow(2, idx - lsb)) Then
                        data(byte_idx) = data(byte_idx) Or Math.Pow(2, bit_idx)
                    Else
                        data(byte_idx) = data(byte_idx) And (Not Math.Pow(2, bit_idx))
                    End If

                Next
            Catch ex As Exception
                Application.DoEvents()
            End Try
        ElseIf DataNotation = DATA_NOTATION.IN_FLSB Then 'Intel Forward LSB
            ' Placement is identical to the MN_BLSB branch.
            byte_idx = Math.Floor(lsb / 8)
            Try
                For idx = lsb To lsb + bits - 1
                    Math.DivRem(idx, 8, bit_idx)
                    If bit_idx.Equals(0) And Not idx.Equals(lsb) Then
                        byte_idx = byte_idx + 1
                    End If
                    If (value And Math.Pow(2, idx - lsb)) Then
                        data(byte_idx) = data(byte_idx) Or Math.Pow(2, bit_idx)
                    Else
                        data(byte_idx) = data(byte_idx) And (Not Math.Pow(2, bit_idx))
                    End If

                Next
            Catch ex As Exception
                Application.DoEvents()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads bits values starting at lsb by packing all eight frame bytes into one 64-bit number,
    ''' shifting the start bit down to bit 0 and masking. data needs at least eight elements
    ''' whatever the message DLC. Each notation's byte order matches the one Set_Raw_Data_value
    ''' writes.
    ''' </summary>
    Public Function Get_Raw_Data_Value(ByVal lsb As Int32, ByVal bits As Integer, ByVal data() As Byte) As Int64
        If DataNotation = DATA_NOTATION.MN_FLSB Then 'Motorola Forward LSB
            Dim tmp_raw_value As String = ""
            Dim hex_value As String = ""
            ' Each byte becomes two Hex calls on its nibbles because Hex drops leading zeros
            ' (Hex(5) is "5"); this keeps every byte at two digits and the string at 16. Here
            ' data(7) is prepended first, so data(0) ends up as the most significant byte.
            hex_value = Hex((data(7) And 240) >> 4) + Hex(data(7) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(6) And 240) >> 4) + Hex(data(6) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(5) And 240) >> 4) + Hex(data(5) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(4) And 240) >> 4) + Hex(data(4) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(3) And 240) >> 4) + Hex(data(3) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(2) And 240) >> 4) + Hex(data(2) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(1) And 240) >> 4) + Hex(data(1) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(0) And 240) >> 4) + Hex(data(0) And 15)
            tmp_raw_value = hex_value + tmp_raw_value

            Dim raw_value As Int64

            Dim signal_value As Int64 = 0
            ' Convert.ToInt64 with base 16 reads a 16-digit string with the top bit set as a
            ' negative number. The arithmetic shift then fills from the left with ones, which the
            ' mask removes.
            raw_value = System.Convert.ToInt64(tmp_raw_value, 16)

            ' For example, lsb 12 maps to shift 52. With data(0)=&HAB and data(1)=&HC0, bits 52-55
            ' hold C from data(1) and bits 56-59 hold B from data(0), so 8 bits give &HBC.
            raw_value = raw_value >> motorola_forward_lsb(lsb)
            ' The mask keeps the low bits bits, e.g. 255 for 8 bits.
            signal_value = (raw_value And (Math.Pow(2, bits) - 1))

            Return signal_value

        ElseIf DataNotation = DATA_NOTATION.MN_BLSB Then 'Motorola Backward LSB
            Dim tmp_raw_value As String = ""
            Dim hex_value As String = ""
            ' Here data(0) is prepended first, so data(7) is the most significant byte and frame
            ' bit n is bit n of raw_value.
            hex_value = Hex((data(0) And 240) >> 4) + Hex(data(0) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(1) And 240) >> 4) + Hex(data(1) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(2) And 240) >> 4) + Hex(data(2) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(3) And 240) >> 4) + Hex(data(3) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(4) And 240) >> 4) + Hex(data(4) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(5) And 240) >> 4) + Hex(data(5) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(6) And 240) >> 4) + Hex(data(6) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(7) And 240) >> 4) + Hex(data(7) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            Dim raw_value As Int64
            Dim signal_value As Int64 = 0
            raw_value = System.Convert.ToInt64(tmp_raw_value, 16)

            ' The backward table is the identity, so the shift equals lsb. For example, lsb 12
            ' with 8 bits reads bits 4-7 of data(1) and bits 0-3 of data(2).
            raw_value = raw_value >> motorola_backward_lsb(lsb)
            signal_value = (raw_value And (Math.Pow(2, bits) - 1))

            Return signal_value

        ElseIf DataNotation = DATA_NOTATION.IN_FLSB Then 'Intel Forward LSB
            Dim tmp_raw_value As String = ""
            Dim hex_value As String = ""
            ' Built and shifted exactly as in the MN_BLSB branch.
            hex_value = Hex((data(0) And 240) >> 4) + Hex(data(0) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(1) And 240) >> 4) + Hex(data(1) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(2) And 240) >> 4) + Hex(data(2) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(3) And 240) >> 4) + Hex(data(3) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(4) And 240) >> 4) + Hex(data(4) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(5) And 240) >> 4) + Hex(data(5) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(6) And 240) >> 4) + Hex(data(6) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            hex_value = Hex((data(7) And 240) >> 4) + Hex(data(7) And 15)
            tmp_raw_value = hex_value + tmp_raw_value
            Dim raw_value As Int64
            Dim signal_value As Int64 = 0
            raw_value = System.Convert.ToInt64(tmp_raw_value, 16)

            raw_value = raw_value >> motorola_backward_lsb(lsb)
            signal_value = (raw_value And (Math.Pow(2, bits) - 1))

            Return signal_value
        End If
    End Function

    ''' <summary>
    ''' Substitutes the raw value for every (D) in the formula text, evaluates it through
    ''' calculation and rounds to four decimals. For example, "(D)*0.1" with raw 123 is evaluated as
    ''' "123*0.1". Every failure inside calculation comes back as 0, so a result of 0 cannot be told
    ''' apart from an error.
    ''' </summary>
    Public Function Get_Calculated_Value(ByVal equation As String, ByVal signal_value As Int64) As Double
        Dim formula As String = "0"
        formula = equation.Replace("(D)", signal_value.ToString)
        Dim value As Double = calculation(formula)

        If value.Equals(0) Then
            Return 0
        End If


        ' Math.Round with a digit count rounds midpoints to even.
        value = Math.Round(value, 4)

        Return value
    End Function

    ''' <summary>
    ''' Passes the formula to the Formula_Parser library and evaluates the statements it returns, in
    ''' order. Each statement combines two operands with + - * / into value(index), and an operand
    ''' written ResultN reads statement N's result. A library status other than 1, a statement
    ''' missing its operands, division by zero or any exception gives 0; otherwise the last
    ''' statement's value is returned.
    ''' </summary>
    Private Function calculation(ByVal formula As String) As Double
        Try
            If Formula_Parser.FormulaParserLib_SetFormula(formula) <> 1 Then Return 0
            If Formula_Parser.FormulaParserLib_IsValid("") <> 1 Then Return 0
            If Formula_Parser.FormulaParserLib_Parse() <> 1 Then Return 0

            Dim statement As Integer
            If Formula_Parser.FormulaParserLib_GetStatementNumber(statement) <> 1 Then Return 0

            ' One slot per statement. A count of 0 makes the final value(statement - 1) read
            ' throw, which the Catch turns into 0.
            Dim value(0 To statement - 1) As Double

            Dim op1 As String
            Dim op2 As String
            Dim operation As String
            Dim dest As String
            Dim result As String

            For index As Integer = 0 To statement - 1
                ' Every output string is refilled with 1000 spaces before each call, and the
                ' trimming below relies on trailing spaces after the written text.
                op1 = Space(1000)
                op2 = Space(1000)
                operation = Space(1000)
                dest = Space(1000)
                result = Space(1000)

                If Formula_Parser.FormulaParserLib_GetStatement(index, op1, op2, operation, dest, result) <> 1 Then Return 0

                ' Strips the trailing spaces and then one more character, e.g. "12X" followed by
                ' spaces becomes "12". A field left all spaces gives Left a length of -1, which
                ' throws and returns 0.
                op1 = Left$(op1, Len(RTrim$(op1)) - 1)
                op2 = Left$(op2, Len(RTrim$(op2)) - 1)
                operation = Left$(operation, Len(RTrim$(operation)) - 1)
                dest = Left$(dest, Len(RTrim$(dest)) - 1)
                result = Left$(result, Len(RTrim$(result)) - 1)

                ' Two-operand statement: each operand is a number or a ResultN reference. An
                ' operator other than the four leaves value(index) at 0.
                If Len(operation) > 0 And Len(op1) > 0 And Len(op2) > 0 And Len(result) > 0 Then

                    Select Case operation
                        Case Is = "+"


                            Dim tempvalue1 As Double
                            Dim tempvalue2 As Double
                            ' "Result" is six characters, so Substring(6) is the statement number,
                            ' e.g. Result2 reads value(2).
                            If op1.StartsWith("Result") Then
                                tempvalue1 = value(Convert.ToInt32(op1.Substring(6)))
                            Else
                                tempvalue1 = Convert.ToDouble(op1)
                            End If

                            If op2.StartsWith("Result") Then
                                tempvalue2 = value(Convert.ToInt32(op2.Substring(6)))
                            Else
                                tempvalue2 = Convert.ToDouble(op2)
                            End If

                            value(index) = tempvalue1 + tempvalue2
                        Case Is = "-"
                            Dim tempvalue1 As Double
                            Dim tempvalue2 As Double
                            If op1.StartsWith("Result") Then
                                tempvalue1 = value(Convert.ToInt32(op1.Substring(6)))
                            Else
                                tempvalue1 = Convert.ToDouble(op1)
                            End If

                            If op2.StartsWith("Result") Then
                                tempvalue2 = value(Convert.ToInt32(op2.Substring(6)))
                            Else
                                tempvalue2 = Convert.ToDouble(op2)
                            End If

                            value(index) = tempvalue1 - tempvalue2

                        Case Is = "*"
                            Dim tempvalue1 As Double
                            Dim tempvalue2 As Double
                            If op1.StartsWith("Result") Then
                                tempvalue1 = value(Convert.ToInt32(op1.Substring(6)))
                            Else
                                tempvalue1 = Convert.ToDouble(op1)
                            End If

                            If op2.StartsWith("Result") Then
                                tempvalue2 = value(Convert.ToInt32(op2.Substring(6)))
                            Else
                                tempvalue2 = Convert.ToDouble(op2)
                            End If

                            value(index) = tempvalue1 * tempvalue2
                        Case Is = "/"
                            Dim tempvalue1 As Double
                            Dim tempvalue2 As Double
                            If op1.StartsWith("Result") Then
                                tempvalue1 = value(Convert.ToInt32(op1.Substring(6)))
                            Else
                                tempvalue1 = Convert.ToDouble(op1)
                            End If

                            If op2.StartsWith("Result") Then
                                tempvalue2 = value(Convert.ToInt32(op2.Substring(6)))
                            Else
                                tempvalue2 = Convert.ToDouble(op2)
                            End If
                            ' A zero divisor abandons the whole formula with 0, not just this
                            ' statement.
                            If tempvalue2 = 0 Then
                                'Division by zero
                                Return 0
                            End If
                            value(index) = tempvalue1 / tempvalue2
                    End Select
                ElseIf Len(op1) > 0 And Len(result) > 0 Then
                    If op1.StartsWith("Result") Then
                        value(index) = value(Convert.ToDouble(op1.Substring(6)))
                    Else
                        value(index) = Convert.ToDouble(op1)
                    End If
                Else
                    Return 0
                End If
            Next
            ' If the library returned statement 0 as 123 * 0.1 and statement 1 as Result0 + 5,
            ' value(0) is 12.3 and value(1), returned here, is 17.3.
            Return value(statement - 1)


        Catch ex As Exception
            Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Builds one CAN_MESSAGE from the key:value pairs of an older-format header and appends it to
    ''' CAN_Database. Keys match case-insensitively after trimming: MSGTYPE, MSG ID, MSGNAME, DLC,
    ''' EXTENSION, INTERVAL, REPEAT; unknown keys are ignored. A pair without a colon throws and
    ''' returns False. The message is added only when MSG ID and DLC both parse to 0 or more.
    ''' </summary>
    Private Function Previous_atCommand(ByVal buffer() As String) As Boolean
        Try
            Dim index As Integer
            Dim msgt As Boolean = True
            Dim msgID As Integer = -1
            Dim msgname As String = ""
            Dim DLC As Integer = -1
            Dim msgextension As Integer = 2
            Dim msgInterval As Integer = 0
            Dim msgRepeat As Integer = 1

            Dim str As String
            Dim param As String
            For index = 0 To buffer.Length - 1
                param = buffer(index).Split(":")(0).ToUpper.TrimStart().TrimEnd()
                ' Only the text between the first and second colon is the value.
                str = buffer(index).Split(":")(1).TrimStart().TrimEnd()

                Select Case param
                    Case "MSGTYPE"
                        ' The type stays periodic when the value names neither periodic nor event.
                        If str.ToUpper.IndexOf("PERIODIC") >= 0 Then
                            msgt = True
                        ElseIf str.ToUpper.IndexOf("EVENT") >= 0 Then
                            msgt = False
                        End If
                    Case "MSG ID"
                        Try
                            ' 0x prefix or h suffix means hex. A bad number falls back to -1,
                            ' which then rejects the header.
                            If str.Trim.IndexOf("0x") >= 0 Then
                                str = str.Replace("0x", "")
                                msgID = Convert.ToInt32(str, 16)
                            ElseIf str.Trim.IndexOf("h") >= 0 Then
                                str = str.Replace("h", "")
                                msgID = Convert.ToInt32(str, 16)
                            Else
                                msgID = Convert.ToInt32(str)
                            End If
                        Catch ex As Exception
                            msgID = -1
                        End Try
                    Case "MSGNAME"
                        msgname = str.TrimStart().TrimEnd()
                    Case "DLC"
                        Try
                            If str.Trim.IndexOf("0x") >= 0 Then
                                str = str.Replace("0x", "")
                                DLC = Convert.ToInt32(str, 16)
                            ElseIf str.Trim.IndexOf("h") >= 0 Then
                                str = str.Replace("h", "")
                                DLC = Convert.ToInt32(str, 16)
                            Else
                                DLC = Convert.ToInt32(str)
                            End If
                        Catch ex As Exception
                            DLC = -1
                        End Try
                    Case "EXTENSION"
                        ' Any S selects 2; otherwise any E selects 4; neither keeps 2. So Standard
                        ' gives 2, and Extended, which has no S, gives 4.
                        If str.TrimStart().TrimEnd().ToUpper.IndexOf("S") >= 0 Then
                            msgextension = 2
                        ElseIf str.TrimStart().TrimEnd().ToUpper.IndexOf("E") >= 0 Then
                            msgextension = 4
                        End If
                    Case "INTERVAL"
                        Try
                            If str.Trim.IndexOf("0x") >= 0 Then
                                str = str.Replace("0x", "")
                                msgInterval = Convert.ToInt32(str, 16)
                            ElseIf str.Trim.IndexOf("h") >= 0 Then
                                str = str.Replace("h", "")
                                msgInterval = Convert.ToInt32(str, 16)
                            Else
                                msgInterval = Convert.ToInt32(str)
                            End If
                        Catch ex As Exception
                            msgInterval = 0
                        End Try
                    Case "REPEAT"
                        Try
                            If str.Trim.IndexOf("0x") >= 0 Then
                                str = str.Replace("0x", "")
                                ' The value is parsed as Int64 and narrowed into the Integer
                                ' msgRepeat. A value beyond Integer range throws inside the Try
                                ' and falls back to 1.
                                msgRepeat = Convert.ToInt64(str, 16)
                            ElseIf str.Trim.IndexOf("h") >= 0 Then
                                str = str.Replace("h", "")
                                msgRepeat = Convert.ToInt64(str, 16)
                            Else
                                msgRepeat = Convert.ToInt64(str)
                            End If
                        Catch ex As Exception
                            msgRepeat = 1
                        End Try
                End Select
            Next
            ' A repeated ID is added here as well; only the encoded reader runs
            ' Check_Multiple_CAN_ID.
            If msgID >= 0 And DLC >= 0 Then
                Dim tempMsg As New CAN_MESSAGE
                ' Initialize must run first, since it creates the TabPage, ListView and Label
                ' written just below.
                tempMsg.Initialize()

                tempMsg.CAN_ID = msgID
                tempMsg.CAN_DLC = DLC
                tempMsg.CAN_NAME = msgname
                tempMsg.CAN_TYPE = msgt
                tempMsg.CAN_EXTENSION = msgextension
                tempMsg.CAN_INTERVAL = msgInterval
                tempMsg.CAN_REPEAT = msgRepeat

                tempMsg.CAN_TAB_PAGE.Text = tempMsg.CAN_NAME

                ' For example, ID 256, DLC 8, periodic, interval 100 gives "ID:100h    DLC:8
                ' Message Type:Periodic    Interval:100". Hex writes uppercase digits without
                ' leading zeros.
                Dim msginfo As String = "ID:" + Hex(tempMsg.CAN_ID) + "h    DLC:" + tempMsg.CAN_DLC.ToString
                If tempMsg.CAN_TYPE Then
                    msginfo = msginfo + "    Message Type:Periodic    Interval:" + tempMsg.CAN_INTERVAL.ToString
                Else
                    msginfo = msginfo + "    Message Type:Event    Interval:" + tempMsg.CAN_INTERVAL.ToString + "    No.of Repeat:" + tempMsg.CAN_REPEAT.ToString
                End If

                tempMsg.CAN_ID_LABEL.Text = msginfo

                ' Adding the structure boxes a copy, but its controls and signal list are
                ' references, so later changes through either copy reach the same objects.
                CAN_Database.Add(tempMsg)

                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Positional counterpart of Previous_atCommand for the encoded format. Fields 0 to 6 are type,
    ''' ID, name, DLC, extension, interval and repeat, and later fields are ignored. Numbers are
    ''' decimal only; for example, "Periodic,256,Engine,8,S,100" gives ID 256, DLC 8, extension 2,
    ''' interval 100 and repeat 1.
    ''' </summary>
    Private Function Process_CAN_ID_Header(ByVal buffer() As String) As Boolean
        Try
            Dim index As Integer
            Dim msgt As Boolean = True
            Dim msgID As Integer = -1
            Dim msgname As String = ""
            Dim msgdlc As Integer = -1
            Dim msgextension As Integer = 2
            Dim msgInterval As Integer = 0
            Dim msgRepeat As Integer = 1
            For index = 0 To buffer.Length - 1
                Select Case index
                    Case 0
                        If buffer(index).ToUpper.IndexOf("PERIODIC") >= 0 Then
                            msgt = True
                        ElseIf buffer(index).ToUpper.IndexOf("EVENT") >= 0 Then
                            msgt = False
                        End If

                    Case 1
                        Try
                            ' Convert.ToInt32 accepts surrounding spaces. A non-numeric ID leaves
                            ' -1 and rejects the header, as does a missing ID field.
                            msgID = Convert.ToInt32(buffer(index))
                        Catch ex As Exception
                            msgID = -1
                        End Try
                    Case 2
                        msgname = buffer(index).TrimStart().TrimEnd()

                    Case 3
                        Try
                            msgdlc = Convert.ToInt32(buffer(index))
                        Catch ex As Exception
                            msgdlc = -1
                        End Try
                    Case 4
                        If buffer(index).TrimStart().TrimEnd().ToUpper.IndexOf("S") >= 0 Then
                            msgextension = 2
                        ElseIf buffer(index).TrimStart().TrimEnd().ToUpper.IndexOf("E") >= 0 Then
                            msgextension = 4
                        End If
                    Case 5
                        Try
                            msgInterval = Convert.ToInt32(buffer(index))
                        Catch ex As Exception
                            msgInterval = 0
                        End Try
                    Case 6
                        Try
                            msgRepeat = Convert.ToInt64(buffer(index))
                        Catch ex As Exception
                            msgRepeat = 1
                        End Try
                End Select
            Next

            ' A header with fewer than four fields never sets the DLC and is rejected.
            If msgID >= 0 And msgdlc >= 0 Then
                Dim tempMsg As New CAN_MESSAGE
                tempMsg.Initialize()

                tempMsg.CAN_ID = msgID
                tempMsg.CAN_DLC = msgdlc
                tempMsg.CAN_NAME = msgname
                tempMsg.CAN_TYPE = msgt
                tempMsg.CAN_EXTENSION = msgextension
                tempMsg.CAN_INTERVAL = msgInterval
                tempMsg.CAN_REPEAT = msgRepeat

                tempMsg.CAN_TAB_PAGE.Text = tempMsg.CAN_NAME

                Dim msginfo As String = "ID:" + Hex(tempMsg.CAN_ID) + "h    DLC:" + tempMsg.CAN_DLC.ToString
                If tempMsg.CAN_TYPE Then
                    msginfo = msginfo + "    Message Type:Periodic    Interval:" + tempMsg.CAN_INTERVAL.ToString
                Else
                    msginfo = msginfo + "    Message Type:Event    Interval:" + tempMsg.CAN_INTERVAL.ToString + "    No.of Repeat:" + tempMsg.CAN_REPEAT.ToString
                End If

                tempMsg.CAN_ID_LABEL.Text = msginfo

                CAN_Database.Add(tempMsg)
                Return True
            End If

            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads two bytes from file number 1, the number New_InitializeComponent opens, XORs each with
    ''' a fixed mask and decodes them as one UTF-16 character. The first byte read becomes the high
    ''' byte. The file must be open on number 1 when this is called.
    ''' </summary>
    Public Function NDM_sReadUnicodeChar() As String
        Dim UniEncoding As UnicodeEncoding
        Dim abUnicodeData() As Byte
        Dim low_data As Byte
        Dim high_data As Byte

        UniEncoding = New UnicodeEncoding()
        ReDim abUnicodeData(1)

        FileGet(1, high_data)
        FileGet(1, low_data)

        ' UnicodeEncoding defaults to little-endian, so index 0 is the low byte.
        abUnicodeData(0) = low_data Xor &H7B
        abUnicodeData(1) = high_data Xor &HFF

        NDM_sReadUnicodeChar = UniEncoding.GetString(abUnicodeData)
    End Function

    ''' <summary>
    ''' Value type for one signal. Assigning it copies its plain fields, while its array fields
    ''' still refer to the same arrays.
    ''' </summary>
    Public Structure CAN_SIGNAL
        Private name As String
        Private lsb As Integer
        Private bits As Integer
        Private unit As String
        Private type As String
        Private formula As String
        ''' <summary>
        ''' For type V, value_description and value are parallel tables indexed by raw value.
        ''' </summary>
        Private value_description() As String
        Private value() As Int64
        ''' <summary>
        ''' For type B, bitPosition and bitDescription are parallel: entry k names bit
        ''' bitPosition(k), and its text is in bitDescription(k)(0).
        ''' </summary>
        Private bitPosition() As Integer
        Private bitDescription()() As String
        Private bitDefaultValue As Int64
        Private bitDefaultDescription As String
        Private formulaDefaultDescription As String
        ''' <summary>
        ''' -1 after Initialize, which no slot index or masked raw value equals, until the file
        ''' supplies a default.
        ''' </summary>
        Private formulaDefaultValue As Int64
        Private generalDefaultDescription As String
        Private generalDefaultValue As Int64
        Private generalOtherDefaultDescription As String
        Private signal_object() As Object
        Private startup_value As Int64
        Private counter_interval As Integer
        Private comment As String
        Private counter_updated As Boolean


        Public Property Signal_Comment As String
            Get
                Return comment
            End Get
            Set(ByVal value As String)
                comment = value
            End Set
        End Property

        Public Property Counter_Update As Boolean
            Get
                Return counter_updated
            End Get
            Set(ByVal value As Boolean)
                counter_updated = value
            End Set
        End Property

        Public Property ROLLING_COUNTER_INTERVAL As Integer
            Get
                Return counter_interval
            End Get
            Set(ByVal value As Integer)
                counter_interval = value
            End Set
        End Property

        Public Property CAN_GENERAL_DEFAULT_VALUE As Int64
            Get
                Return generalDefaultValue
            End Get
            Set(ByVal value As Int64)
                generalDefaultValue = value
            End Set
        End Property

        Public Property CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION As String
            Get
                Return generalOtherDefaultDescription
            End Get
            Set(ByVal value As String)
                generalOtherDefaultDescription = value
            End Set
        End Property

        Public Property CAN_GENERAL_DEFAULT_DESCRIPTION As String
            Get
                Return generalDefaultDescription
            End Get
            Set(ByVal value As String)
                generalDefaultDescription = value
            End Set
        End Property

        Public Property CAN_SIGNAL_STARTUP_VALUE As Int64
            Get
                Return startup_value
            End Get
            Set(ByVal value As Int64)
                startup_value = value
            End Set
        End Property

        Public Property CAN_FORMULA_DEFAULT_DESCRIPTION As String
            Get
                Return formulaDefaultDescription
            End Get
            Set(ByVal value As String)
                formulaDefaultDescription = value
            End Set
        End Property
        Public Property CAN_FORMULA_DEFAULT_VALUE As Int64
            Get
                Return formulaDefaultValue
            End Get
            Set(ByVal value As Int64)
                formulaDefaultValue = value
            End Set
        End Property

        Public Property CAN_SIGNAL_OBJECT As Object()
            Get
                Return signal_object
            End Get
            Set(ByVal value As Object())
                signal_object = value
            End Set
        End Property

        Public Property CAN_SIGNAL_BIT_DEFAULT_VALUE As Int64
            Get
                Return bitDefaultValue
            End Get
            Set(ByVal value As Int64)
                bitDefaultValue = value
            End Set
        End Property

        Public Property CAN_SIGNAL_BIT_DEFAULT_DESCRIPTION As String
            Get
                Return bitDefaultDescription
            End Get
            Set(ByVal value As String)
                bitDefaultDescription = value
            End Set
        End Property

        Public Property CAN_SIGNAL_BIT_DESCRIPTION As String()()
            Get
                Return bitDescription
            End Get
            Set(ByVal value As String()())
                bitDescription = value
            End Set
        End Property

        Public Property CAN_SIGNAL_BIT_POSITION As Integer()
            Get
                Return bitPosition
            End Get
            Set(ByVal value As Integer())
                bitPosition = value
            End Set
        End Property

        Public Property CAN_SIGNAL_VALUE() As Int64()
            Get
                Return value
            End Get
            Set(ByVal value() As Int64)
                Me.value = value
            End Set
        End Property

        Public Property CAN_SIGNAL_VALUE_DESCRIPTION() As String()
            Get
                Return value_description
            End Get
            Set(ByVal value() As String)
                value_description = value
            End Set
        End Property

        Public Property CAN_SIGNAL_NAME() As String
            Get
                Return name
            End Get
            Set(ByVal value As String)
                name = value
            End Set
        End Property

        Public Property CAN_SIGNAL_LSB() As Integer
            Get
                Return lsb
            End Get
            Set(ByVal value As Integer)
                lsb = value
            End Set
        End Property

        Public Property CAN_SIGNAL_BITS() As Integer
            Get
                Return bits
            End Get
            Set(ByVal value As Integer)
                bits = value
            End Set
        End Property

        Public Property CAN_SIGNAL_TYPE() As String
            Get
                Return type
            End Get
            Set(ByVal value As String)
                type = value
            End Set
        End Property

        Public Property CAN_SIGNAL_UNIT() As String
            Get
                Return unit
            End Get
            Set(ByVal value As String)
                unit = value
            End Set
        End Property

        Public Property CAN_SIGNAL_Formula() As String
            Get
                Return formula
            End Get
            Set(ByVal value As String)
                formula = value
            End Set
        End Property

        ''' <summary>
        ''' True when value equals the formula default. An empty description together with
        ''' Int64.MaxValue counts as no default; after Initialize the value is -1 instead, so an
        ''' argument of -1 returns True.
        ''' </summary>
        Public Function CAN_SIGNAL_Check_Default_Value(ByVal value As Int64) As Boolean
            If (formulaDefaultDescription.Equals("") And formulaDefaultValue.Equals(Int64.MaxValue)) Then
                Return False
            ElseIf (value.Equals(formulaDefaultValue)) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Resets the fields the parsers read before they write them. Others, such as the bit
        ''' arrays, counter interval, counter flag and general description, are left alone, which on
        ''' a new structure means Nothing or zero.
        ''' </summary>
        Public Sub Initialize()
            name = ""

            lsb = 0
            bits = 0
            type = ""
            unit = ""
            formula = ""
            value_description = Nothing
            value = Nothing
            formulaDefaultDescription = ""
            formulaDefaultValue = -1
            generalOtherDefaultDescription = ""
            comment = ""
        End Sub

    End Structure

    ''' <summary>
    ''' Value type for one message. Its TabPage, ListView, Label, data array and signal list are
    ''' references, so every copy of a message shares them.
    ''' </summary>
    Public Structure CAN_MESSAGE
        Private id As Integer
        Private dlc As Integer
        Private name As String
        Private interval As Integer
        Private data() As Byte
        Private signals As ArrayList
        Private tab_page As TabPage
        Private signal_table As ListView
        Private id_label As Label
        Private type As Boolean 'True for Periodic ; False for event
        Private repeat As Integer
        ''' <summary>
        ''' The header parsers set 2 or 4; Initialize leaves it at 0.
        ''' </summary>
        Private extension As Integer


        Public Property CAN_EXTENSION() As Integer
            Get
                Return extension
            End Get
            Set(ByVal value As Integer)
                extension = value
            End Set
        End Property

        Public Property CAN_REPEAT() As Integer
            Get
                Return repeat
            End Get
            Set(ByVal value As Integer)
                repeat = value
            End Set
        End Property

        Public Property CAN_TYPE() As Boolean
            Get
                Return type
            End Get
            Set(ByVal value As Boolean)
                type = value
            End Set
        End Property

        Public Property CAN_DATA() As Byte()
            Get
                Return data
            End Get
            Set(ByVal value As Byte())
                data = value
            End Set
        End Property

        Public Property CAN_ID_LABEL() As Label
            Get
                Return id_label
            End Get
            Set(ByVal value As Label)
                id_label = value
            End Set
        End Property

        Public Property CAN_SIGNALS() As ArrayList
            Get
                Return signals
            End Get
            Set(ByVal value As ArrayList)
                signals = value
            End Set
        End Property

        Public Property CAN_SIGNAL_TABLE() As ListView
            Get
                Return signal_table
            End Get
            Set(ByVal value As ListView)
                signal_table = value
            End Set
        End Property

        Public Property CAN_TAB_PAGE() As TabPage
            Get
                Return tab_page
            End Get
            Set(ByVal value As TabPage)
                tab_page = value
            End Set
        End Property

        Public Property CAN_ID() As Integer
            Get
                Return id
            End Get
            Set(ByVal value As Integer)
                id = value
            End Set
        End Property

        Public Property CAN_NAME() As String
            Get
                Return name
            End Get
            Set(ByVal value As String)
                name = value
            End Set
        End Property

        Public Property CAN_DLC() As Integer
            Get
                Return dlc
            End Get
            Set(ByVal value As Integer)
                dlc = value
            End Set
        End Property

        Public Property CAN_INTERVAL() As Integer
            Get
                Return interval
            End Get
            Set(ByVal value As Integer)
                interval = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the per-message UI: a TabPage holding a six-column ListView for signals and a
        ''' bold label for the ID line, plus an 8-byte data buffer. ID and DLC start at -1. This
        ''' must run before anything touches the controls or the signal list, which are Nothing
        ''' until then.
        ''' </summary>
        Public Sub Initialize()
            id = -1
            dlc = -1
            name = ""
            interval = 0
            repeat = 1

            ' ReDim data(7) gives eight bytes, indices 0 to 7, the size Get_Raw_Data_Value reads.
            ReDim data(7)

            type = True

            tab_page = New TabPage
            tab_page.Size = New System.Drawing.Size(632, 245)
            tab_page.Location = New System.Drawing.Point(4, 23)
            tab_page.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            tab_page.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            signals = New ArrayList

            signal_table = New ListView
            signal_table.Size = New System.Drawing.Size(630, 216)
            signal_table.Location = New System.Drawing.Point(2, 32)
            signal_table.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            signal_table.HeaderStyle = ColumnHeaderStyle.Nonclickable
            signal_table.View = View.Details
            signal_table.MultiSelect = False
            signal_table.HideSelection = False
            signal_table.FullRowSelect = True
            signal_table.GridLines = True

            ' The first four columns take the strings Previous_InitializeComponent puts in each
            ' row: name, start bit, bit count and type.
            signal_table.Columns.Add("Signal Name", 240, HorizontalAlignment.Center)
            signal_table.Columns.Add("sbp", 35, HorizontalAlignment.Center)
            signal_table.Columns.Add("bits", 40, HorizontalAlignment.Center)
            signal_table.Columns.Add("Type", 40, HorizontalAlignment.Center)
            signal_table.Columns.Add("Tx Data", 120, HorizontalAlignment.Center)
            signal_table.Columns.Add("Value", 150, HorizontalAlignment.Center)
            tab_page.Controls.Add(signal_table)

            id_label = New Label
            id_label.Location = New System.Drawing.Point(8, 8)
            id_label.Size = New System.Drawing.Size(624, 16)
            id_label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            id_label.ForeColor = System.Drawing.Color.Navy

            tab_page.Controls.Add(id_label)
        End Sub

    End Structure

End Class
