' Runs a start-up dialog that either closes with OK and isNew set, to choose a new or an existing
' database, or imports a DBC file and converts it into a CAN3 database through Form1. Import
' resizes Form1's shared tables, asks Form1.GetDBCFile for a path and a notation, and sets the
' conversion options to match. Convert then fills the tables in a fixed order before calling
' Form1.loadDbcToCAN3IniDatabase: message attributes come from the .dbc, and CM_ SG_ comments and
' VAL_ tables come from the matching .unidbc file. Each table ends with a marker, -1 for IDs and
' "" for strings, and the three lookup functions scan only up to that marker. Every file read uses
' file number 1, opened and closed within a single method.
Imports System.Text


Public Class Initialisation_Form

    ''' <summary>
    ''' Path of the imported DBC, or "" until an import succeeds; the Convert button checks that it
    ''' still exists and uses it for the attribute pass and the final load.
    ''' </summary>
    Private SrcDBCFN As String = ""
    ''' <summary>
    ''' Companion file path built by swapping the last three characters for "unidbc", e.g.
    ''' "C:\d\car.dbc" becomes "C:\d\car.unidbc"; both Extract methods that read UTF-16 text open
    ''' this file, not the .dbc.
    ''' </summary>
    Private SrcDBCUniFN As String = ""
    ''' <summary>
    ''' Notation fixed at import time that decides which loadDbcToCAN3IniDatabase variant the
    ''' Convert button calls.
    ''' </summary>
    Private SrcDBCNotation As Integer = Form1.CAN3Format.NotationIntel

    ''' <summary>
    ''' Set only by Button1 (True) and Button2 (False), which both close with OK; Cancel and the
    ''' conversion path leave it unchanged.
    ''' </summary>
    Public isNew As Boolean

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Chooses a new database: isNew True with an OK result.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        isNew = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Chooses an existing database: isNew False with an OK result.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        isNew = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads a DBC and prepares the conversion group; nothing is converted here, that waits for
    ''' btnConvertToCAN3Format.
    ''' </summary>
    Private Sub BtnInportDBC_Click(sender As Object, e As EventArgs) Handles BtnInportDBC.Click
        Dim sDBCFN As String
        Dim sMsg As String
        Dim iDBCType As Integer = 0

        ' Every import resets the default value bit length option to 4.
        optValBitLen4.Checked = True

        lblpbDescription.Visible = True
        lblpbDescription.Text = "... Scanning DBC Data"

        ' Fresh tables must exist before GetDBCFile runs. iDBCType starts at 0 and is read
        ' afterwards to pick the notation.
        PrepareForGetDBCFile()
        sDBCFN = Form1.GetDBCFile(iDBCType, lblpbDescription)

        lblpbDescription.Visible = False

        ' An empty path leaves every control and field as it was, so an earlier import stays
        ' active.
        If sDBCFN <> "" Then
            SrcDBCFN = sDBCFN
            SrcDBCUniFN = Mid(sDBCFN, 1, Len(sDBCFN) - 3) & "unidbc"

            sMsg = ExtractFileName(sDBCFN)

            ' All three notation options are disabled and unchecked first, so only those matching
            ' the loaded notation are re-enabled below.
            gbConvertdbc.Enabled = True
            optConvertToIntelForLSB.Enabled = False
            optConvertToMotorolaForLSB.Enabled = False
            optConvertToMotorolaBkwardLSB.Enabled = False

            optConvertToIntelForLSB.Checked = False
            optConvertToMotorolaForLSB.Checked = False
            optConvertToMotorolaBkwardLSB.Checked = False

            gbConvertToIntel.Text = "N/A"
            gbConvertToMotorola.Text = "N/A"

            ' The convert button is hidden at Load and appears only after a DBC has been loaded.
            btnConvertToCAN3Format.Enabled = True
            btnConvertToCAN3Format.Visible = True

            ' Any iDBCType other than NotationIntel is handled as Motorola. SrcDBCNotation keeps the
            ' choice for the Convert button.
            If iDBCType = Form1.CAN3Format.NotationIntel Then
                optConvertToIntelForLSB.Enabled = True
                optConvertToIntelForLSB.Checked = True
                gbConvertdbc.Text = "Loaded Intel dbc file: " & sMsg

                SrcDBCNotation = Form1.CAN3Format.NotationIntel

                gbConvertToIntel.Text = "Convert to CAN3 Intel Notation"
            Else
                optConvertToMotorolaForLSB.Enabled = True
                optConvertToMotorolaBkwardLSB.Enabled = True
                optConvertToMotorolaForLSB.Checked = True
                gbConvertdbc.Text = "Loaded Motorola dbc file: " & sMsg

                SrcDBCNotation = Form1.CAN3Format.NotationMotorola
                gbConvertToMotorola.Text = "Convert to CAN3 Motorola Notation"

            End If
        End If
    End Sub


    ''' <summary>
    ''' New tables for an import: 200 message IDs and cycle times (GetDBCFile's limit), and as
    ''' many CM_ SG_ and VAL_ lines as DBC_vExtractIntervalTime reads BA_ lines.
    ''' </summary>
    Public Sub PrepareForGetDBCFile()
        ' ReDim without Preserve drops the data of any earlier import; an upper bound of 200 gives
        ' 201 slots, room for 200 IDs and the -1 marker.
        ReDim Form1.Form1_abDBCCycleTimeID(200), Form1.Form1_abDBCCycleTimeStr(200)
        ReDim Form1.Form1_abCM_SG_(2000), Form1.Form1_abVAL_(2000)
    End Sub

    ''' <summary>
    ''' The conversion group stays disabled and the convert button hidden until BtnInportDBC loads a
    ''' file.
    ''' </summary>
    Private Sub Initialisation_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gbConvertdbc.Enabled = False
        gbConvertToIntel.BackColor = Color.LightBlue
        gbConvertToMotorola.BackColor = Color.LightBlue
        gbConvertdbc.BackColor = Color.LightBlue

        btnConvertToCAN3Format.Visible = False
    End Sub

    ''' <summary>
    ''' Scans backward to the last directory separator and returns what follows it. For
    ''' "C:\d\car.dbc" (length 12) the separator is at 5, giving Mid(s, 6, 7) = "car.dbc". With no
    ''' separator the loop ends at 0 and the whole string is returned; an empty string returns "".
    ''' </summary>
    Private Function ExtractFileName(srcFN As String) As String
        Dim iPos1 As Integer, iLen As Integer

        iLen = Len(srcFN)
        For iPos1 = iLen To 1 Step -1
            If Mid(srcFN, iPos1, 1) = IO.Path.DirectorySeparatorChar Then
                Exit For
            End If
        Next iPos1

        Return Mid(srcFN, iPos1 + 1, iLen - iPos1)


    End Function

    ''' <summary>
    ''' Builds the CAN3 database from the imported DBC. Any failure or missing choice exits early
    ''' and leaves the dialog open; success ends in DBC_vInitialisationFormClose.
    ''' </summary>
    Private Sub btnConvertToCAN3Format_Click(sender As Object, e As EventArgs) Handles btnConvertToCAN3Format.Click
        Dim bConverted As Boolean = False
        Dim sMsg As String

        Form1.MinimizeBox = True

        ' Dir returns "" when the file is gone, e.g. moved after import.
        If Dir(SrcDBCFN) = "" Then
            Dim s As String

            s = "Cannot find file: " & SrcDBCFN & vbCrLf & vbCrLf & "Please try again!"
            MsgBox(s, vbCritical, "Warning")
            Exit Sub
        End If

        lblpbDescription.Visible = True

        lblpbDescription.Text = "... Building CAN3 Data"
        ' DoEvents lets the label repaint before each long step, since all work runs on the UI
        ' thread.
        Application.DoEvents()
        ' When none of the options for 2 to 7 is checked, the length falls back to 8.
        If optValBitLen2.Checked Then
            Form1.DefaultValueBitLen = 2
        ElseIf optValBitLen3.Checked Then
            Form1.DefaultValueBitLen = 3
        ElseIf optValBitLen4.Checked Then
            Form1.DefaultValueBitLen = 4
        ElseIf optValBitLen5.Checked Then
            Form1.DefaultValueBitLen = 5
        ElseIf optValBitLen6.Checked Then
            Form1.DefaultValueBitLen = 6
        ElseIf optValBitLen7.Checked Then
            Form1.DefaultValueBitLen = 7
        Else
            Form1.DefaultValueBitLen = 8
        End If

        lblpbDescription.Text = "... Extracting Interval Time"
        Application.DoEvents()
        ' All three tables are filled before loadDbcToCAN3IniDatabase is called. If the .unidbc
        ' file is missing, the CM_ SG_ and VAL_ tables hold only their "" terminator.
        DBC_vExtractIntervalTime(SrcDBCFN)

        lblpbDescription.Text = "... Extracting Signal data"
        Application.DoEvents()
        DBC_vExtractCM_SG_File()

        lblpbDescription.Text = "... Extracting Values"
        Application.DoEvents()
        DBC_vExtractVAL_File()

        lblpbDescription.Text = "... Conversion completed"
        Application.DoEvents()

        lblpbDescription.Visible = False
        ' A False result leaves the form open.
        If SrcDBCNotation = Form1.CAN3Format.NotationIntel Then
            If Form1.loadDbcToCAN3IniDatabase(SrcDBCFN, Form1.CAN_Format_type.signal_Intel) = False Then Exit Sub
            sMsg = "Convert sucessfully to CAN3 INTEL Notation format" & vbCrLf & vbCrLf
            bConverted = True
        Else
            ' Motorola files offer two layouts; the option checked at import or changed by the
            ' user picks the variant.
            If optConvertToMotorolaForLSB.Checked Then
                If Form1.loadDbcToCAN3IniDatabase(SrcDBCFN, Form1.CAN_Format_type.signal_Motorola_forward) = False Then Exit Sub
            ElseIf optConvertToMotorolaBkwardLSB.Checked Then
                If Form1.loadDbcToCAN3IniDatabase(SrcDBCFN, Form1.CAN_Format_type.signal_Motorola_backward) = False Then Exit Sub
            Else
                MsgBox("Please select the Motorola format you would like to convert to!", vbExclamation, "Warning")
                Exit Sub
            End If
            sMsg = "Convert sucessfully to CAN3 MOTOROLA Notation format" & vbCrLf & vbCrLf
            bConverted = True
        End If

        ' A non-empty Form1_sNoCycleTimeID is reported. At most pieces 0 to 25 are shown, e.g. 40
        ' pieces (UBound 39) show 26 and then "....... More".
        If Form1.Form1_sNoCycleTimeID <> "" Then
            Dim sTemp As String
            Dim sa() As String
            Dim i As Integer
            Dim nLast As Integer

            sTemp = Form1.Form1_sNoCycleTimeID
            sa = sTemp.Split(vbCrLf)
            nLast = UBound(sa)
            If nLast > 25 Then nLast = 25
            sTemp = ""
            For i = 0 To nLast
                sTemp = sTemp & sa(i)
            Next
            If UBound(sa) > 25 Then
                sTemp = sTemp & "    ....... More"
            End If

            If bConverted = True Then
                sMsg = sMsg & "*** Please note the cycle time of messages shown are not available from dbc file, " & vbCrLf
                sMsg = sMsg & "    it has been set to 100ms by default. " & vbCrLf & vbCrLf
                sMsg = sMsg & "*** Please change the  interval time or event mode to each message !" & vbCrLf

                ' The clipboard gets the full list, while the message box gets only the shortened
                ' one.
                Clipboard.SetText(sMsg & Form1.Form1_sNoCycleTimeID & vbCrLf)
                sMsg = sMsg & sTemp & vbCrLf
                sMsg = sMsg & vbCrLf & "(Note: Full Detail list has copied to Clipboard...)"
                MsgBox(sMsg, vbInformation, "Warning")
            End If
        End If
        DBC_vInitialisationFormClose()
    End Sub

    ''' <summary>
    ''' Flags Form1 that a new database is loaded, brings Form1 to front and repaints it, then
    ''' closes this dialog without setting a DialogResult.
    ''' </summary>
    Private Sub DBC_vInitialisationFormClose()
        Form1.boNewDatabaseloaded = True
        Form1.Show()
        Form1.Refresh()
        Application.DoEvents()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Two passes over the file: the first collects BO_ message IDs, ending with -1; the second
    ''' collects BA_ attribute lines that name a BO_. Form1's ID array must hold every accepted ID
    ''' plus the -1, and abSrcString grows by 2000 lines whenever it is full.
    ''' </summary>
    Public Sub DBC_vExtractIntervalTime(dbcFN As String)
        Dim abCycleID() As Integer
        Dim abCycleString() As String
        Dim abSrcString(2000) As String
        Dim sSrcMsg As String
        Dim iPos As Integer, iPos1 As Integer
        Dim iSrcPos As Integer, iDestPos As Integer
        Dim ID As ULong
        Dim sID As String
        Dim sIDx As String
        Dim nCount As Integer
        Dim nCount2 As Integer
        Dim sTemp1 As String


        ' Arrays are reference types, so abCycleID and abCycleString are Form1's own tables and
        ' writes to them land there directly.
        abCycleID = Form1.Form1_abDBCCycleTimeID
        abCycleString = Form1.Form1_abDBCCycleTimeStr

        ' check file exists
        If Not System.IO.File.Exists(dbcFN) Then
            abCycleString(0) = ""
            Form1.Form1_abDBCCycleTimeID(0) = -1
            Return
        End If

        iDestPos = 0

        FileOpen(1, dbcFN, OpenMode.Binary, OpenAccess.Read)
        ' scan thought file
        While Not EOF(1)
            sSrcMsg = Form1.ReadAscStr(1)
            ' For "BO_ 256 EngineData: 8 ECU" the text from position 4 is trimmed to "256
            ' EngineData: 8 EC" and cut at its first space, giving "256". IDs of 67108864 or more
            ' are not recorded.
            If Mid(sSrcMsg, 1, 4) = "BO_ " Then
                sIDx = Trim$(Mid(sSrcMsg, 4, Len(sSrcMsg) - 4))
                iPos = InStr(sIDx, " ")
                sIDx = Trim$(Mid(sIDx, 1, iPos))
                ID = CULng(sIDx)
                If ID < 67108864 Then
                    abCycleID(iDestPos) = Val(sIDx)
                    iDestPos += 1
                End If
            End If
        End While
        FileClose(1)
        ' The -1 marker closes the ID list; the loops below and DBC_sGetCycleTime stop there.
        abCycleID(iDestPos) = -1

        iSrcPos = 0
        abSrcString(iSrcPos) = ""
        FileOpen(1, dbcFN, OpenMode.Binary, OpenAccess.Read)
        ' scan thought file
        While Not EOF(1)
            sSrcMsg = Form1.ReadAscStr(1)
            ' Keeps attribute lines tied to a message, e.g. BA_ "GenMsgCycleTime" BO_ 256 100;
            If (Mid(sSrcMsg, 1, 4) = "BA_ " And InStr(sSrcMsg, " BO_ ") <> 0) Then
                ' Growing when the index reaches the upper bound keeps a free slot for the ""
                ' terminator written after the loop.
                If iSrcPos = UBound(abSrcString) Then ReDim Preserve abSrcString(iSrcPos + 2000)
                abSrcString(iSrcPos) = sSrcMsg
                iSrcPos += 1
            End If
        End While
        FileClose(1)
        abSrcString(iSrcPos) = ""

        sID = ""
        iDestPos = 0

        iPos = 0
        nCount = UBound(Form1.Form1_abDBCCycleTimeID)
        nCount2 = UBound(abSrcString)
        For iDestPos = 0 To nCount
            If Form1.Form1_abDBCCycleTimeID(iDestPos) = -1 Then Exit For

            ' The key is padded with spaces, " 256 ", so ID 256 does not match inside 1256 or
            ' 2560.
            sTemp1 = Space(1) & Trim(Str(Form1.Form1_abDBCCycleTimeID(iDestPos))) & Space(1)
            abCycleString(iDestPos) = ""
            For iSrcPos = 0 To nCount2

                If abSrcString(iSrcPos) = "" Then Exit For
                sSrcMsg = abSrcString(iSrcPos)
                ' The value lies between the key and the first ';': in BA_ "GenMsgCycleTime" BO_
                ' 256 100; it is "100", stored as " @CT: 100;".
                If InStr(sSrcMsg, sTemp1) <> 0 Then
                    iPos = InStr(sSrcMsg, sTemp1) + Len(sTemp1)
                    iPos1 = InStr(sSrcMsg, ";")
                    sIDx = Trim$(Mid(sSrcMsg, iPos, iPos1 - iPos))
                    ' GenMsgCycleTimeFast must be tested before GenMsgCycleTime, which is a
                    ' substring of it. Attributes not listed here are dropped.
                    If InStr(sSrcMsg, "GenMsgCycleTimeFast") <> 0 Then
                        sIDx = " @CTF: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "GenMsgCycleTime") <> 0 Then
                        sIDx = " @CT: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "GenMsgNrOfRepetition") <> 0 Then
                        sIDx = " @NrOfRepeat: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "GenMsgSendType") <> 0 Then
                        sIDx = " @SendType: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "NmMessage") <> 0 Then
                        sIDx = " @NWM: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "DiagState") <> 0 Then
                        sIDx = " @Diag: " & sIDx & ";"
                    ElseIf InStr(sSrcMsg, "DiagResponse") <> 0 Then
                        sIDx = " @DiagResp: " & sIDx & ";"
                    Else

                        sIDx = ""
                    End If
                    If sIDx <> "" Then
                        ' Several attributes for one ID are appended in file order, e.g. " @CT:
                        ' 100; @SendType: 0;".
                        abCycleString(iDestPos) &= sIDx

                    End If

                End If
            Next
        Next
        ' After Exit For, iDestPos points at the -1 marker, so the string table gets a matching ""
        ' at that index.
        abCycleString(iDestPos) = ""

        Form1.Form1_abDBCCycleTimeStr = abCycleString
        Form1.Form1_abDBCCycleTimeID = abCycleID

    End Sub

    ''' <summary>
    ''' Returns "" when the ID is not listed. The search stops at the -1 end marker.
    ''' </summary>
    Public Function DBC_sGetCycleTime(iID As Integer) As String
        Dim iDest As Integer
        Dim nCount As Integer
        Dim sDest As String

        sDest = ""
        iDest = 0
        ' Linear search; with a repeated ID the first entry wins.
        nCount = UBound(Form1.Form1_abDBCCycleTimeID)
        For iDest = 0 To nCount
            If Form1.Form1_abDBCCycleTimeID(iDest) = -1 Then Exit For
            If Form1.Form1_abDBCCycleTimeID(iDest) = iID Then
                sDest = Form1.Form1_abDBCCycleTimeStr(iDest)
                Exit For
            End If
        Next

        Return sDest
    End Function

    ''' <summary>
    ''' Collects CM_ SG_ records from the .unidbc file into Form1_abCM_SG_. Each pair of bytes is
    ''' decoded as one UTF-16 character, low byte first; the first two bytes are read and discarded.
    ''' </summary>
    Public Sub DBC_vExtractCM_SG_File()
        Dim bVal() As Byte
        Dim sTemp As String
        Dim bHigh As Byte
        Dim bLow As Byte
        Dim uniEncoding As System.Text.UnicodeEncoding = New System.Text.UnicodeEncoding()
        Dim s As String
        Dim idx1 As Integer

        s = ""
        idx1 = 0
        ReDim bVal(1)

        ' find file
        If System.IO.File.Exists(SrcDBCUniFN) Then
            FileOpen(1, SrcDBCUniFN, OpenMode.Binary, OpenAccess.Read)
            FileGet(1, bLow) ' remove f next track
            FileGet(1, bHigh)
            s = ""

            While Not EOF(1)
                FileGet(1, bLow)
                FileGet(1, bHigh)
                bVal(0) = bLow
                bVal(1) = bHigh
                sTemp = uniEncoding.GetString(bVal)

                s &= sTemp

                ' A record ends at a line feed or ';'. A CM_ SG_ record that ends at a line feed
                ' has its comment split over lines, so reading goes on to the closing ';'.
                If sTemp = vbLf Or sTemp = ";" Then
                    If InStr(s, "CM_ SG_") <> 0 Then
                        If sTemp <> ";" Then
                            While Not EOF(1)
                                FileGet(1, bLow)
                                FileGet(1, bHigh)
                                bVal(0) = bLow
                                bVal(1) = bHigh
                                sTemp = uniEncoding.GetString(bVal)
                                s &= sTemp
                                If sTemp = ";" Then Exit While
                            End While
                        End If

                        ' Stopping one below UBound keeps the last slot for the "" terminator;
                        ' further records are dropped.
                        If idx1 < UBound(Form1.Form1_abCM_SG_) Then
                            Form1.Form1_abCM_SG_(idx1) = s
                            idx1 += 1
                        End If
                        Application.DoEvents()

                    End If
                    s = ""
                End If
            End While
            FileClose(1)
        End If
        ' The "" terminator ends the table for DBC_iGetCM_SG_; with no file it is the only entry.
        Form1.Form1_abCM_SG_(idx1) = ""
    End Sub

    ''' <summary>
    ''' Returns the comment text for signal S of message ID, or "" if none matches. For CM_ SG_ 256
    ''' EngineSpeed "Speed of engine"; the ID 256 and name "EngineSpeed" match, and the text between
    ''' the quotes, "Speed of engine", is returned.
    ''' </summary>
    Public Function DBC_iGetCM_SG_(ID As String, S As String) As String
        Dim iPos As Integer
        Dim iCount As Integer = 0
        Dim iIDx As Integer
        Dim sIDx As String
        Dim sTemp1 As String

        Dim sLine As String = Trim(ID)
        Dim iTempID As Integer = Val(sLine)

        DBC_iGetCM_SG_ = ""


        For iCount = 0 To UBound(Form1.Form1_abCM_SG_)
            sLine = Trim(Form1.Form1_abCM_SG_(iCount))
            If sLine = "" Then Exit For
            If Mid(sLine, 1, 8) = "CM_ SG_ " Then
                sLine = Mid(sLine, 9, Len(sLine) - 8)
                iPos = InStr(sLine, " ")
                If iPos <> 0 Then
                    sIDx = Trim(Mid(sLine, 1, iPos))
                    ' The And keeps only the bits within 536870911, so extra high bits in the
                    ' file's ID still match iTempID.
                    iIDx = Val(sIDx) And 536870911


                    ' check for iD or / except the extra bit
                    If iIDx = iTempID Then

                        sLine = Trim(Mid(sLine, iPos, Len(sLine) - iPos + 1))
                        iPos = InStr(sLine, " ")
                        If iPos <> 0 Then
                            sTemp1 = ""


                            ' The signal name is everything before the first double quote,
                            ' trimmed.
                            For iPos = 1 To Len(sLine)
                                If Mid(sLine, iPos, 1) = Chr(34) Then
                                    sTemp1 = Trim(Mid(sLine, 1, iPos - 1))
                                    Exit For
                                End If
                            Next iPos

                            If sTemp1 = S Then
                                iPos = Len(sTemp1) + 1

                                sTemp1 = Trim(Mid(sLine, iPos, Len(sLine) - iPos + 1))
                                ' The first character after the name, normally a quote, becomes
                                ' the closing delimiter. Without a closing one, the end comes from
                                ' the last ';' or the text's length.
                                Dim sTempx As String = Mid(sTemp1, 1, 1)

                                sTemp1 = Mid(sTemp1, 2, Len(sTemp1) - 1)
                                iPos = InStr(sTemp1, sTempx)
                                If iPos = 0 Then
                                    iPos = sTemp1.LastIndexOf(";")
                                End If
                                If iPos = 0 Then iPos = Len(sTemp1)
                                sLine = Mid(sTemp1, 1, iPos - 1)
                                DBC_iGetCM_SG_ = sLine

                                Exit For
                            End If

                        End If
                    End If
                End If
            End If
        Next iCount
    End Function

    ''' <summary>
    ''' Collects VAL_ lines from the .unidbc file into Form1_abVAL_, decoded as in
    ''' DBC_vExtractCM_SG_File. Lines end at CR or LF, so with CRLF the lone LF becomes an empty
    ''' record that is not kept.
    ''' </summary>
    Public Sub DBC_vExtractVAL_File()
        Dim bVal() As Byte
        Dim sTemp As String
        Dim bHigh As Byte
        Dim bLow As Byte
        Dim uniEncoding As System.Text.UnicodeEncoding = New System.Text.UnicodeEncoding()
        Dim s As String
        Dim idx1 As Integer


        s = ""
        idx1 = 0
        ReDim bVal(1)

        ' find file
        If System.IO.File.Exists(SrcDBCUniFN) Then
            FileOpen(1, SrcDBCUniFN, OpenMode.Binary, OpenAccess.Read)
            FileGet(1, bLow) ' remove f next track
            FileGet(1, bHigh)

            s = ""

            While Not EOF(1)
                FileGet(1, bLow)
                FileGet(1, bHigh)
                bVal(0) = bLow
                bVal(1) = bHigh
                sTemp = uniEncoding.GetString(bVal)

                s &= sTemp

                If sTemp = vbLf Or sTemp = vbCr Then
                    If InStr(Trim(s), "VAL_ ") = 1 Then
                        ' As with the CM_ SG_ table, the last slot is kept for the "" terminator.
                        If idx1 < UBound(Form1.Form1_abVAL_) Then
                            Form1.Form1_abVAL_(idx1) = s
                            idx1 += 1
                        End If
                        Application.DoEvents()

                    End If
                    s = ""
                End If
            End While
            FileClose(1)
        End If
        Form1.Form1_abVAL_(idx1) = ""
    End Sub

    ''' <summary>
    ''' Fills abValue and abDescript with the value/text pairs of signal S in message ID and returns
    ''' True once a matching VAL_ line has any text between the name and ';'. Both are arrays, so
    ''' element writes reach the caller whether passed ByRef or not.
    ''' </summary>
    Public Function DBC_iGetVAL_(ID As String, S As String, ByRef abValue As Array, abDescript As Array) As Boolean
        Dim iPos As Integer
        Dim sTemp As String
        Dim iCount As Integer = 0
        Dim iIDx As Integer
        Dim iTemp As Integer
        Dim sTemp1 As String
        Dim sTemp2 As String
        Dim nStart As Integer
        Dim sPart() As String
        Dim iPos1 As Integer
        Dim s1 As String

        Dim sLine As String = Trim(ID)
        Dim iTempID As Integer = Val(sLine)

        Dim sTemp3 As String = S + Space(1)

        ' get upper bound of array
        iCount = UBound(abValue)

        DBC_iGetVAL_ = False

        For iPos = 0 To UBound(Form1.Form1_abVAL_)

            sLine = Trim(Form1.Form1_abVAL_(iPos))
            If sLine = "" Then Exit For

            iTemp = Len("VAL_ ")
            ' strip out "VAL_ "
            sLine = Trim$(Mid(sLine, iTemp, Len(sLine) - iTemp + 1))
            iTemp = InStr(sLine, " ")
            sTemp = Trim$(Mid(sLine, 1, iTemp))
            iIDx = Val(sTemp) And 536870911
            ' The name is the word after the ID, so "Gear" does not match "MyGear".
            iPos1 = If(Mid(sLine, iTemp + 1, Len(sTemp3)) = sTemp3, iTemp + 1, 0)

            ' check for iD or / except the extra bit
            If iTempID = iIDx And Not iPos1 = 0 Then
                ' strip out ID
                iTemp = iPos1 + Len(S) + 1
                ' LastIndexOf is zero-based, so adding 1 gives the 1-based position of the ';'. A
                ' line with nothing before it skips to the next VAL_ line.
                iPos1 = sLine.LastIndexOf(";") + 1
                If iPos1 <= iTemp Then
                    Continue For
                End If
                ' Trace for VAL_ 256 Gear 0 "Neutral" 1 "First" ;: the pair text is 0 "Neutral" 1
                ' "First", and the second word's first character, the quote, becomes the delimiter
                ' s1.
                sTemp = Trim(Mid(sLine, iTemp, iPos1 - iTemp))
                nStart = 0
                sPart = sTemp.ToString().Split(" ")
                s1 = Mid(sPart(1), 1, 1)
                sLine = sTemp
                ' Each pass takes a value up to the space, then the text up to the next s1. The
                ' trace gives abValue = {"0","1"} and abDescript = {"Neutral","First"}.
                While sLine <> ""
                    iPos = InStr(sLine, " ")
                    sTemp1 = Trim$(Mid(sLine, 1, iPos))
                    sLine = Trim$(Mid(sLine, iPos, Len(sLine) - iPos + 1))
                    sLine = Mid(sLine, 2, Len(sLine) - 1)
                    iPos = InStr(sLine, s1)

                    ' strip out value
                    sTemp2 = Mid(sLine, 1, iPos - 1)
                    ' strip out "
                    sLine = Trim(Mid(sLine, iPos + 1, Len(sLine) - iPos))
                    ' Only the first UBound(abValue)+1 pairs are stored; later ones are parsed and
                    ' discarded. Commas in texts become Chr(184).
                    If nStart <= iCount Then
                        If InStr(sTemp2, ",") <> 0 Then sTemp2 = sTemp2.Replace(",", Chr(184))

                        abValue(nStart) = sTemp1
                        abDescript(nStart) = sTemp2

                        nStart = nStart + 1
                    End If
                End While
                DBC_iGetVAL_ = True
                Exit For

            End If

        Next iPos

    End Function
End Class
