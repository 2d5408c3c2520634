' Builds a CAN message database as a single text string. It starts with a header record, then
' writes one record per message, each followed by one record per signal of that message, and every
' record ends with Chr(0). Messages and signals are walked in list order from CAN_Database, so
' each signal record comes right after its message and repeats that message's ID. Fields are
' separated by commas, so commas inside names and value descriptions are replaced with Chr(184).
' The string is returned to the caller, and nothing is written out here.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region "Functions"

    Private Function New_Generate_File() As String
        Dim ls, sname As String

        ls = ""
        sname = ""


        Dim V3_Version As String = My.Application.Info.Version.ToString()
        Dim new_V3_Version As String
        Dim v3_version_array() As String = V3_Version.Split("."c)

        new_V3_Version = ""
        For j As Integer = 0 To v3_version_array.Length - 1
            Dim this_version As String
            this_version = "0" & v3_version_array(j)
            this_version = this_version.Substring(this_version.Length - 2, 2)

            new_V3_Version = new_V3_Version & this_version

        Next

        ' The header record holds a fixed title, the packed version, the project title from the
        ' text box and data_notation.
        ls = ls & "WT CAN Message Data Initialisation File," & new_V3_Version & "," & TB_Project_Title.Text & "," & data_notation & Chr(0)

        Dim msg, sig As Integer
        Dim ct As String
        For msg = 0 To CAN_Database.Count - 1
            ' A true CAN_TYPE writes the periodic tag, and false writes the event tag.
            If CAN_Database(msg).CAN_TYPE Then
                ls = ls & "@Periodic"
            Else
                ls = ls & "@Event"
            End If

            ls = ls & "," & CAN_Database(msg).CAN_ID.ToString

            sname = CAN_Database(msg).CAN_NAME

            ' Commas are swapped for Chr(184) so that a name holding a comma does not split into
            ' extra fields when the record is parsed.
            If InStr(sname, ",") <> 0 Then
                sname = sname.Replace(",", Chr(184))
            End If


            ls = ls & "," & sname
            ls = ls & "," & CAN_Database(msg).CAN_DLC.ToString
            ' Only an extension value of 4 writes E. Any other value writes S.
            If CAN_Database(msg).CAN_EXTENSION = 4 Then
                ls = ls & ",E"
            Else
                ls = ls & ",S"
            End If

            ls = ls & "," & CAN_Database(msg).CAN_INTERVAL.ToString


            ' The repeat count is the last field of the message record. Its terminator separates
            ' it from the signal records that follow.
            ls = ls & "," & CAN_Database(msg).CAN_REPEAT.ToString & Chr(0)

            For sig = 0 To CAN_Database(msg).CAN_SIGNALS.Count - 1
                sname = CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_NAME
                If InStr(sname, ",") <> 0 Then
                    sname = sname.Replace(",", Chr(184))
                End If

                ' A signal record has no leading separator. It starts directly with the owning
                ' message's ID.
                ls = ls & CAN_Database(msg).CAN_ID.ToString & "," & sname

                ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_LSB.ToString

                ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_BITS.ToString

                ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_STARTUP_VALUE.ToString
                'build signal type 
                ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_TYPE

                ' deal with value signal
                Select Case CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_TYPE
                    ' A value signal appends a value=description pair for each entry, skipping
                    ' entries whose description is exactly "undefined value". Descriptions are
                    ' indexed alongside CAN_SIGNAL_VALUE, so the description array must be at
                    ' least as long.
                    Case "V"
                        If (CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE IsNot Nothing) Then
                            Dim count As Integer

                            For count = 0 To CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE.Length - 1
                                If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE_DESCRIPTION(count).Equals("undefined value") Then
                                    sname = CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE_DESCRIPTION(count)
                                    If InStr(sname, ",") <> 0 Then
                                        sname = sname.Replace(",", Chr(184))
                                        ' The comma-replaced description is also stored back into
                                        ' the database, so generating the file changes the
                                        ' in-memory description.
                                        CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE_DESCRIPTION(count) = sname
                                    End If

                                    ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_VALUE(count).ToString & "=" & sname
                                End If
                            Next

                        End If
                        ' A non-empty formula default is written in brackets, and a general
                        ' default is written as [DEFAULT=...].
                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & ",[" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_VALUE.ToString & "=" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                        End If
                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & ",[DEFAULT=" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION & "]"
                        End If
                        'deal with formula signal
                    Case "F"

                        ' Formula is followed by unit and a trailing comma. The default
                        ' value=description pair fills the next field without brackets, and that
                        ' field stays empty when there is no default description.
                        ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_Formula & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_UNIT & ","
                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_VALUE.ToString & "=" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION & ""
                        End If

                        'deal with bit signal
                    Case "B"
                        For count As Integer = 0 To (CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_BITS - 1)

                            ' Array.IndexOf finds where bit index count appears in
                            ' CAN_SIGNAL_BIT_POSITION. For example, with positions {2,0}, count 0
                            ' matches entry 1, count 1 finds nothing and is skipped, and count 2
                            ' matches entry 0.
                            Dim bit_number As Integer = Array.IndexOf(CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_BIT_POSITION, count)

                            If bit_number >= 0 Then

                                ' The matching entry in CAN_SIGNAL_BIT_DESCRIPTION is found by the
                                ' same position, and its element 0 is written after "bN:".
                                ls = ls & "," & "b" & count.ToString & ":" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_BIT_DESCRIPTION(bit_number)(0)

                            End If


                        Next

                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & ",[" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_VALUE.ToString & "=" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                        End If
                    Case "RC"
                        ' A rolling counter writes its formula, unit and interval, then an
                        ' optional comma-led value=description default.
                        ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_Formula & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_UNIT & "," & CAN_Database(msg).CAN_SIGNALS(sig).ROLLING_COUNTER_INTERVAL.ToString
                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_VALUE.ToString & "=" & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION & ""
                        End If
                    ' AC and S signals add no type-specific fields. They only let the UI process
                    ' pending messages.
                    Case "AC"
                        Application.DoEvents()
                        ' deal with checksum signal
                    Case "CS"
                        ' Checksum fields follow the same layout as the formula case: an
                        ' unbracketed default after the unit's trailing comma.
                        ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_Formula & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_SIGNAL_UNIT & ","

                        If Not CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") Then
                            ls = ls & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_VALUE.ToString & "="
                            ls = ls & CAN_Database(msg).CAN_SIGNALS(sig).CAN_FORMULA_DEFAULT_DESCRIPTION & ""
                        End If
                    Case "G"
                        ls = ls & "," & CAN_Database(msg).CAN_SIGNALS(sig).CAN_GENERAL_DEFAULT_DESCRIPTION
                    Case "S"
                        Application.DoEvents()
                End Select
                ' Every signal record, including any type not listed above, ends with its comment
                ' wrapped in braces and then the terminator.
                ct = CAN_Database(msg).CAN_SIGNALS(sig).Signal_Comment
                ls = ls & ",{" & ct & "}"
                ls = ls & Chr(0)
            Next
        Next

        Return ls
    End Function

#End Region
End Class
