' Holds the shared state of the main form: designer controls declared WithEvents, folder and
' file-name strings, the loaded CAN data and selection indices, bit-order lookup arrays, and
' Kvadblib handles used while reading a DBC file. Every field lives on the one form instance, so
' any method of the partial class reads and writes them directly. Fields declared without New stay
' Nothing until some method assigns or sizes them.
Imports ListViewEx
Imports System.Text.Encoding

Imports Microsoft.Win32.Registry
Imports Kvaser.Kvadblib
Imports System.Runtime.InteropServices
Imports System.Math


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents MsgNameAscendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MsgNameDecendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSigPaste As System.Windows.Forms.Button
    Friend WithEvents btnSigCopy As System.Windows.Forms.Button
    Friend WithEvents gbTypeCS As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CS_Comment As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCS_Method As System.Windows.Forms.TextBox

    Public fileOpenDirectory As String
    Public fileSaveDirectory As String
    Public fileOpenDBCDirectory As String
    Public workDir As String
    Public TempDir As String
    Public FileOpenFN As String
    Public FileSaveFN As String
    Public FileOpendbcFN As String


    ''' <summary>
    ''' Declared without New, so this stays Nothing until a method assigns it; members used before
    ''' that throw a NullReferenceException.
    ''' </summary>
    Public data_module As New_Data_Module
    Public CAN_Database As ArrayList
    Public current_file_name As String
    Public project_title As String
    Public data_notation As String = ""
    Public data_notation_idx As Integer
    Public DefaultValueBitLen As Integer
    ''' <summary>
    ''' These arrays have no bounds here, so each must be sized with ReDim or assigned before
    ''' indexing.
    ''' </summary>
    Public Form1_abDBCCycleTimeID() As Integer
    Public Form1_abDBCCycleTimeStr() As String
    Public Form1_abDBCSigStartVale() As String
    Public Form1_sNoCycleTimeID As String
    Public Form1_abCM_SG_() As String
    Public Form1_abVAL_() As String

    Public CA3WorkFolder As String
    Public boIniFileUnicodeFormat As Boolean
    Public EncriptionDebug As Boolean

    Public boNewDatabaseloaded As Boolean
    Public boFileRdOddChar As Boolean

    Private isInsert_Signal As Boolean
    Private current_signal_list_index As Integer
    Private current_can_index As Integer
    Private current_signal_index As Integer
    Private current_signal As New_Data_Module.CAN_SIGNAL
    Private SignalCopy As New_Data_Module.CAN_SIGNAL

    Private next_subItem_edit As Boolean
    Private Flag_Clear_Object As Boolean
    ''' <summary>
    ''' Integer lookup tables for bit positions, unsized until filled; any code indexing them
    ''' depends on them being built first.
    ''' </summary>
    Private MFLSB_Bits_Rollout() As Integer
    Private MBLSB_Bits_Rollout() As Integer
    Private IBLSB_Bits_Rollout() As Integer


    Private BitBackwardToForward() As Integer
    Private BitFowardToBackward() As Integer

    Private byte_list As New ArrayList
    ''' <summary>
    ''' 936 is the Windows code page number that Encoding.GetEncoding accepts for Simplified Chinese
    ''' text.
    ''' </summary>
    Private Const UnicodeCodePageGB2312 As Integer = 936

#Region "Input DBC file"

    Private m_SortingColumn As ColumnHeader

    Public Intel_Count As Integer
    Public Motorola_Count As Integer
    Public dbc_file_name As String
    ''' <summary>
    ''' Kvadblib handles and status values; they carry meaning only after a Kvadblib call has filled
    ''' them in.
    ''' </summary>
    Public dbc_handle As Kvadblib.Hnd
    Public dbc_status As Kvadblib.Status
    Public dbc_flag As Kvadblib.DATABASE
    Public msg_handle As Kvadblib.MessageHnd
    Public msg_count As Integer
    Public msg_flag As Kvadblib.MESSAGE
    Public msg_list() As New_Data_Module.CAN_MESSAGE
    Public node_handle As Kvadblib.NodeHnd
    Public dbc_values() As dbc_signal_value

#End Region

    ''' <summary>
    ''' GetTickCount returns milliseconds since system start as an unsigned 32-bit count; read into
    ''' Integer it turns negative after about 24.8 days and wraps after about 49.7, so only
    ''' differences between readings give elapsed time.
    ''' </summary>
    Private Declare Function GetTickCount Lib "Kernel32" () As Integer

End Class
