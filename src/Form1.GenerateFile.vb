' Builds the full text of a CAN message data initialisation file from CAN_Database, the project
' title box and data_notation, and returns it as one string. The text starts with a header block.
' For each message it adds an @MsgType line, followed by one comma-separated line per signal. Each
' signal line ends with fields chosen by the signal's type code. This function does not write the
' text anywhere; callers decide what to do with it.
Imports Microsoft.Win32
Imports ListViewEx

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is built by repeated string concatenation in database order, so messages and
    ''' signals appear exactly as stored.
    ''' </summary>
    Private Function Generate_File() As String
        Dim File As String = ""

        File += "//************************************************" & vbNewLine
        File += "@FileType:WT CAN Message Data Initialisation File" & vbNewLine
        File += "@Title: " & TB_Project_Title.Text & vbNewLine
        File += "@DataNotation:" & data_notation & vbNewLine
        File += vbNewLine

        For I As Integer = 0 To CAN_Database.Count - 1

            File += "@MsgType:"
            ' A True CAN_TYPE is written as Periodic, and any other value as Event.
            If CAN_Database(I).CAN_TYPE Then
                File += "Periodic"
            Else
                File += "Event"
            End If

            ' Hex gives uppercase digits without leading zeros, so an ID of 291 is written as
            ' 0x123.
            File += ", Msg ID:0x" & Hex(CAN_Database(I).CAN_ID)
            File += ", MsgName:" & CAN_Database(I).CAN_NAME
            File += ", DLC:" & CAN_Database(I).CAN_DLC.ToString

            ' Only an extension value of exactly 4 is written as E; every other value, including
            ' 0, falls through to S.
            If CAN_Database(I).CAN_EXTENSION = 4 Then
                File += ", Extension:E"
            Else
                File += ", Extension:S"
            End If

            File += ", Interval:" & CAN_Database(I).CAN_INTERVAL.ToString

            File += ", Repeat:" & CAN_Database(I).CAN_REPEAT.ToString & vbNewLine


            For J As Integer = 0 To CAN_Database(I).CAN_SIGNALS.Count - 1

                ' Each signal line repeats the message ID and name, then gives the signal name,
                ' LSB, bit count, startup value and type code, in that order.
                File += "0x" & Hex(CAN_Database(I).CAN_ID) & "," & _
                CAN_Database(I).CAN_NAME & "," & _
                CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_NAME & "," & _
                CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_LSB.ToString & "," & _
                CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_BITS.ToString & "," & _
                CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_STARTUP_VALUE.ToString & "," & _
                CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE

                If CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "V" Then

                    Dim k As Integer
                    For k = 0 To CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_VALUE.Length - 1
                        ' Values and descriptions are read as parallel arrays by the same index,
                        ' so the description array must be at least as long as the value array.
                        ' Entries marked "undefined value" are left out.
                        If CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_VALUE_DESCRIPTION(k).Equals("undefined value") = False Then
                            File += "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_VALUE(k).ToString & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_VALUE_DESCRIPTION(k)
                        End If
                    Next

                    ' An empty default description means no bracketed default is appended.
                    If CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[0x" & Hex(CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_VALUE) & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                    End If

                    If CAN_Database(I).CAN_SIGNALS(J).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[Default=" & CAN_Database(I).CAN_SIGNALS(J).CAN_GENERAL_OTHER_DEFAULT_DESCRIPTION & "]"
                    End If

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "F" Then

                    File += "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_Formula & "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_UNIT

                    If CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[0x" & Hex(CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_VALUE) & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                    End If

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "B" Then
                    ' Bit numbers 0 to BITS-1 are looked up in the position array, and any bit not
                    ' found (IndexOf returns -1) is skipped. With 3 bits and positions {2,0}, the
                    ' output is b0 (index 1) then b2 (index 0), so bits are sorted by number
                    ' whatever the stored order. Only the first element of each bit description is
                    ' written.
                    For k As Integer = 0 To CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_BITS - 1
                        Dim BitPos As Integer = Array.IndexOf(CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_BIT_POSITION, k)
                        If BitPos >= 0 Then
                            File += ",b" & k.ToString & ":1=" & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_BIT_DESCRIPTION(BitPos)(0)
                        End If
                    Next

                    If CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[0x" & Hex(CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_VALUE) & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                    End If

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "RC" Then

                    ' Rolling counters add their interval as i=, for example i=10.
                    File += "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_Formula & "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_UNIT & ",i=" &
                    CAN_Database(I).CAN_SIGNALS(J).ROLLING_COUNTER_INTERVAL.ToString

                    If CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[0x" & Hex(CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_VALUE) & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                    End If

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "AC" Then
                    ' AC signals get nothing after the type code; the call lets the UI process
                    ' pending messages during the loop.
                    Application.DoEvents()

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "CS" Then
                    File += "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_Formula & "," & CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_UNIT

                    If CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION.Equals("") = False Then
                        File += ",[0x" & Hex(CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_VALUE) & "=" & CAN_Database(I).CAN_SIGNALS(J).CAN_FORMULA_DEFAULT_DESCRIPTION & "]"
                    End If

                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "G" Then

                    ' G signals write only their general default description, with no bracketed
                    ' formula default.
                    File += "," & CAN_Database(I).CAN_SIGNALS(J).CAN_GENERAL_DEFAULT_DESCRIPTION
                ElseIf CAN_Database(I).CAN_SIGNALS(J).CAN_SIGNAL_TYPE = "S" Then
                    Application.DoEvents()

                End If

                ' Every signal line ends with a newline, even for an unrecognised type code.
                File += vbNewLine

            Next

        Next
        ' A message with no signals contributes only its @MsgType line.
        Return File
    End Function

End Class
