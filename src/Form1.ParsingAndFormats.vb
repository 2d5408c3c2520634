' Reads one text line from a file opened by number, and converts decimal or hexadecimal text into
' a Long. Bytes with the high bit set are paired and decoded with the encoding whose code page is
' UnicodeCodePageGB2312. The file also holds numbering constants for signal bit alignment and byte
' order, an enum that reuses those numbers, and a record of a signal's described values.
Option Explicit On
Option Strict Off

Imports System.IO.File

Imports System


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one byte at a time until a LF or the end of the file. Each CR is dropped, so the bytes
    ''' "AB" CR LF give "AB" and leave the file just past the LF.
    ''' </summary>
    Public Function ReadAscStr(ByVal FileNum As Integer) As String
        Dim charBytes() As Byte
        Dim firstByte As Byte, secondByte As Byte
        Dim lineText As String = ""
        Dim gbEncoding As System.Text.Encoding
        Dim part As String = ""
        gbEncoding = System.Text.Encoding.GetEncoding(UnicodeCodePageGB2312)
        charBytes = New Byte(1) {}
        Do While Not EOF(FileNum)
            FileGet(FileNum, firstByte)
            If firstByte <> 13 Then
                If firstByte = 10 Then
                    Exit Do
                End If
                ' A byte with bit 7 set starts a two-byte character, so the next byte is read with
                ' it. At the end of the file a lone high byte falls through to Chr instead.
                If (firstByte And 128) <> 0 And Not EOF(FileNum) Then
                    FileGet(FileNum, secondByte)
                    charBytes(0) = firstByte
                    charBytes(1) = secondByte
                    part = gbEncoding.GetString(charBytes)
                Else
                    part = Chr(firstByte)
                End If
                lineText += part
            End If
        Loop
        Return lineText
    End Function

    ''' <summary>
    ''' Parses decimal, "0x..." or "...h" text into result; empty text is valid and leaves it as it was.
    ''' </summary>
    Public Shared Function HEX_DEC_CHECK(ByVal text As String, ByRef result As Long) As Boolean
        Try
            ' IsNumeric is tested first, so "10" is read as decimal 10, never as hex 0x10.
            If IsNumeric(text) Then
                result = Convert.ToInt64(text)
                Return True
            ElseIf (text.ToUpper.IndexOf("0X") >= 0) Then
                Dim result_str As String = text.ToUpper().Replace("0X", "").TrimStart().TrimEnd
                result = Convert.ToInt64(result_str, 16)
                Return True
            ElseIf (text.ToUpper.IndexOf("H") >= 0) Then
                Dim result_str As String = text.ToUpper().Replace("H", "").TrimStart().TrimEnd
                result = Convert.ToInt64(result_str, 16)
                Return True
            ElseIf text.Equals("") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter, gbTypeV.Enter

    End Sub

    Public Structure CAN3Format

        'Consts for Signal BitAllignment
        Public Const IntelForwardlsb As Integer = 0
        Public Const IntelForwardmsb As Integer = 1
        Public Const MotorolaFowardlsb As Integer = 2
        Public Const MotorolaForwardmsb As Integer = 3
        Public Const MotorolaBackwardlsb As Integer = 4
        Public Const MotorolaBackwardmsb As Integer = 5

        'Consts for Byte Formats
        Public Const NotationIntel As Integer = 200
        Public Const NotationMotorola As Integer = 201
        Public Const NotationUndefined As Integer = 255

    End Structure


    ''' <summary>
    ''' The conversion targets that loadDbcToCAN3IniDatabase takes, as CAN3Format numbers them.
    ''' </summary>
    Public Enum CAN_Format_type
        ''' <summary>
        ''' Each member takes the lsb variant: Intel is 0, Motorola forward is 2 and Motorola
        ''' backward is 4.
        ''' </summary>
        signal_Intel = CAN3Format.IntelForwardlsb
        signal_Motorola_forward = CAN3Format.MotorolaFowardlsb
        signal_Motorola_backward = CAN3Format.MotorolaBackwardlsb
    End Enum

    Structure dbc_signal_value
        Dim name As String
        Dim canid As Integer
        Dim value_description() As String
        Dim value() As Long
    End Structure
End Class
