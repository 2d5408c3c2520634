' Stand-in for the Kvadblib DBC database library, which no package registry serves.
' A small reader of a DBC file's BO_ messages, SG_ signals and CM_ SG_ comments, with only the
' members that CAN3 Writer calls (Form1.DbcImport.vb, Form1.DbcSignalsAndSorting.vb).
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Namespace Kvaser.Kvadblib

    Public Class Kvadblib

        Public Enum Status
            OK = 0
            Err_NotFound = -1
        End Enum

        Public Enum DATABASE
            None = 0
        End Enum

        Public Enum MESSAGE
            None = 0
            EXT = &H80000000
        End Enum

        Public Enum SignalEncoding
            Intel = 0
            Motorola = 1
        End Enum

        Public Class Hnd
            Friend Messages As New List(Of MessageHnd)
        End Class

        Public Class NodeHnd
        End Class

        Public Class MessageHnd
            Friend Id As Long
            Friend Name As String
            Friend Dlc As Integer
            Friend Signals As New List(Of SignalHnd)
            Friend Index As Integer
        End Class

        Public Class SignalHnd
            Friend Name As String
            Friend StartBit As Integer
            Friend Length As Integer
            Friend Encoding As SignalEncoding
            Friend Factor As Double
            Friend Offset As Double
            Friend Unit As String = ""
            Friend Comment As String = ""
            Friend Index As Integer
        End Class

        Public Shared Function Open(ByRef dh As Hnd) As Status
            dh = New Hnd
            Return Status.OK
        End Function

        ''' <summary>
        ''' Reads only BO_ messages, their SG_ signals and the CM_ SG_ signal comments, and always
        ''' returns OK, so a file that cannot be read throws here. The Kvadblib library parses the
        ''' whole DBC file and reports a failed read through the returned Status instead.
        ''' </summary>
        Public Shared Function ReadFile(ByVal dh As Hnd, ByVal filename As String) As Status
            Dim text As String = IO.File.ReadAllText(filename)
            Dim msg As MessageHnd = Nothing
            Dim culture = Globalization.CultureInfo.InvariantCulture
            For Each line As String In text.Split(New Char() {ControlChars.Lf})
                Dim m As Match = Regex.Match(line, "^BO_\s+(\d+)\s+(\w+)\s*:\s*(\d+)")
                If m.Success Then
                    msg = New MessageHnd With {.Id = CLng(m.Groups(1).Value), .Name = m.Groups(2).Value, .Dlc = CInt(m.Groups(3).Value)}
                    dh.Messages.Add(msg)
                    Continue For
                End If
                m = Regex.Match(line, "^\s+SG_\s+(\w+)[^:]*:\s*(\d+)\|(\d+)@([01])([+-])\s*\(([^,]+),([^)]+)\)\s*\[[^\]]*\]\s*""([^""]*)""")
                If m.Success AndAlso msg IsNot Nothing Then
                    msg.Signals.Add(New SignalHnd With {.Name = m.Groups(1).Value, .StartBit = CInt(m.Groups(2).Value),
                        .Length = CInt(m.Groups(3).Value), .Encoding = If(m.Groups(4).Value = "1", SignalEncoding.Intel, SignalEncoding.Motorola),
                        .Factor = Double.Parse(m.Groups(6).Value, culture), .Offset = Double.Parse(m.Groups(7).Value, culture), .Unit = m.Groups(8).Value})
                End If
            Next
            For Each m As Match In Regex.Matches(text, "CM_\s+SG_\s+(\d+)\s+(\w+)\s+""([^""]*)""\s*;")
                For Each mh As MessageHnd In dh.Messages
                    If mh.Id = CLng(m.Groups(1).Value) Then
                        For Each sh As SignalHnd In mh.Signals
                            If sh.Name = m.Groups(2).Value Then sh.Comment = m.Groups(3).Value
                        Next
                    End If
                Next
            Next
            Return Status.OK
        End Function

        Public Shared Function GetFirstMsg(ByVal dh As Hnd, ByRef mh As MessageHnd) As Status
            Return GetMsg(dh, 0, mh)
        End Function

        Public Shared Function GetNextMsg(ByVal dh As Hnd, ByRef mh As MessageHnd) As Status
            Return GetMsg(dh, mh.Index + 1, mh)
        End Function

        Private Shared Function GetMsg(ByVal dh As Hnd, ByVal index As Integer, ByRef mh As MessageHnd) As Status
            If index >= dh.Messages.Count Then Return Status.Err_NotFound
            mh = dh.Messages(index)
            mh.Index = index
            Return Status.OK
        End Function

        Public Shared Function GetMsgId(ByVal mh As MessageHnd, ByRef id As Integer, ByRef flags As MESSAGE) As Status
            id = CInt(If(mh.Id > Integer.MaxValue, mh.Id - &H100000000L, mh.Id))
            flags = If((mh.Id And &H80000000L) <> 0, MESSAGE.EXT, MESSAGE.None)
            Return Status.OK
        End Function

        Public Shared Function GetMsgDlc(ByVal mh As MessageHnd, ByRef dlc As Integer) As Status
            dlc = mh.Dlc
            Return Status.OK
        End Function

        Public Shared Function GetMsgName(ByVal mh As MessageHnd, ByRef name As String) As Status
            name = mh.Name
            Return Status.OK
        End Function

        Public Shared Function GetFirstSignal(ByVal mh As MessageHnd, ByRef sh As SignalHnd) As Status
            Return GetSignal(mh, 0, sh)
        End Function

        Public Shared Function GetNextSignal(ByVal mh As MessageHnd, ByRef sh As SignalHnd) As Status
            Return GetSignal(mh, sh.Index + 1, sh)
        End Function

        Private Shared Function GetSignal(ByVal mh As MessageHnd, ByVal index As Integer, ByRef sh As SignalHnd) As Status
            If index >= mh.Signals.Count Then Return Status.Err_NotFound
            sh = mh.Signals(index)
            sh.Index = index
            Return Status.OK
        End Function

        Public Shared Function GetSignalName(ByVal sh As SignalHnd, ByRef name As String) As Status
            name = sh.Name
            Return Status.OK
        End Function

        Public Shared Function GetSignalComment(ByVal sh As SignalHnd, ByRef comment As String) As Status
            comment = sh.Comment
            Return Status.OK
        End Function

        ''' <summary>
        ''' Gives the signal's LSB as 8 * byte + bit. A Motorola (@0) start bit is the MSB, so the
        ''' walk goes down length - 1 bits, on to bit 7 of the next byte at each byte's bit 0.
        ''' </summary>
        Public Shared Function GetSignalValueSize(ByVal sh As SignalHnd, ByRef startbit As Integer, ByRef length As Integer) As Status
            startbit = sh.StartBit
            If sh.Encoding = SignalEncoding.Motorola Then
                For i As Integer = 1 To sh.Length - 1
                    startbit = If(startbit Mod 8 = 0, startbit + 15, startbit - 1)
                Next
            End If
            length = sh.Length
            Return Status.OK
        End Function

        Public Shared Function GetSignalEncoding(ByVal sh As SignalHnd, ByRef encoding As SignalEncoding) As Status
            encoding = sh.Encoding
            Return Status.OK
        End Function

        Public Shared Function GetSignalValueScaling(ByVal sh As SignalHnd, ByRef factor As Double, ByRef offset As Double) As Status
            factor = sh.Factor
            offset = sh.Offset
            Return Status.OK
        End Function

        Public Shared Function GetSignalUnit(ByVal sh As SignalHnd, ByRef unit As String) As Status
            unit = sh.Unit
            Return Status.OK
        End Function

    End Class

End Namespace
