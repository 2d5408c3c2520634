''' <summary>The program's main window, started anew for each test as the program starts it.</summary>
Public Module Program
    ''' <summary>
    ''' Starts the program: Form1_Load shows the start-up dialog, which the first step answers
    ''' (Cancel when none is given); the other steps answer the dialogs that follow.
    ''' </summary>
    Public Function Start(ParamArray steps() As Action(Of Form)) As CAN3_Writer.Form1
        CAN3_Writer.My.MyProject.Forms.Form1 = Nothing
        Dim form = CAN3_Writer.My.MyProject.Forms.Form1
        If steps.Length = 0 Then steps = {Dialogs.Click("Cancel_Button")}
        Dialogs.Seen.Clear()
        Dialogs.Answer(steps)
        form.Show()
        Return form
    End Function

    ''' <summary>Starts the program and opens file_name from the start-up dialog.</summary>
    Public Function Open(file_name As String, ParamArray more() As Action(Of Form)) As CAN3_Writer.Form1
        Return Start({Dialogs.Click("Button2"), Dialogs.PickFile(file_name)}.Concat(more).ToArray())
    End Function

    ''' <summary>Writes lines into a new file of the test's folder and gives its path.</summary>
    Public Function WriteFile(name As String, ParamArray lines() As String) As String
        Dim path = NewPath(name)
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>A path in the temporary folder for a file that does not exist yet.</summary>
    Public Function NewPath(name As String) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "can3w-" & TestContext.CurrentContext.Test.ID & "-" & name)
        IO.File.Delete(path)
        Return path
    End Function

    ''' <summary>Writes records in the XOR-coded UTF-16 layout that Save writes, each ended by Chr(0).</summary>
    Public Function WriteEncoded(name As String, ParamArray records() As String) As String
        Dim path = WriteFile(name)
        Dim bytes = Text.Encoding.Unicode.GetBytes(String.Concat(records.Select(Function(r) r & ChrW(0))))
        IO.File.WriteAllBytes(path, bytes.Select(Function(b, i) CByte(b Xor If(i Mod 2 = 0, &H7B, &HFF))).ToArray())
        Return path
    End Function

    ''' <summary>The demo file of ../shared/samples in the encoded layout (version 01000000).</summary>
    Public ReadOnly Demo() As String = {
        "WT CAN Message Data Initialisation File,01000000,Demo,MN_FLSB",
        "@Periodic,256,Engine,8,S,100,1",
        "256,Gear,0,2,0,V,0=Park,1=Drive,2=Reverse,[3=Invalid],{gear lever}",
        "256,Speed,8,16,0,F,(D)*0.1,km/h,65535=Invalid,{vehicle speed}",
        "@Event,512,Body,2,S,50,3",
        "512,Doors,0,4,0,B,b0:Driver door,b1:Passenger door,[15=All open],{}",
        "512,Spare1,4,12,0,S,{}"}

    ''' <summary>The old plain-text demo file of ../shared/samples.</summary>
    Public ReadOnly DemoOld() As String = {
        "//************************************************",
        "@FileType:WT CAN Message Data Initialisation File",
        "@Title: Demo old",
        "@DataNotation:MN_FLSB",
        "",
        "@MsgType:Periodic, Msg ID:0x100, MsgName:Engine, DLC:8, Extension:S, Interval:100, Repeat:1",
        "0x100,Engine,Gear,0,2,0,V,0=Park,1=Drive,2=Reverse,{gear lever}",
        "0x100,Engine,Speed,8,16,0,F,(D)*0.1,km/h,[0xFFFF=Invalid]",
        "@MsgType:Event, Msg ID:0x200, MsgName:Body, DLC:2, Extension:S, Interval:50, Repeat:3",
        "0x200,Body,Doors,0,4,0,B,b0:Driver,b1:Passenger"}

    ''' <summary>A key pressed in control: its KeyDown event, as the keyboard raises it.</summary>
    Public Sub Press(control As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>A click (DoubleClickActivation False) or double-click on a cell of list.</summary>
    Public Sub ClickCell(list As ListViewEx.ListViewEx, row As Integer, column As Integer)
        Dim x = list.Items(row).Bounds.Left + list.Columns.Cast(Of ColumnHeader).Take(column).Sum(Function(c) c.Width) + 3
        Dim e As New MouseEventArgs(MouseButtons.Left, If(list.DoubleClickActivation, 2, 1), x, list.Items(row).Bounds.Top + 2, 0)
        Dim method = If(list.DoubleClickActivation, "OnMouseDoubleClick", "OnMouseUp")
        GetType(ListView).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {e})
    End Sub

    Public Function Signal(form As CAN3_Writer.Form1, message As Integer, index As Integer) As CAN3_Writer.New_Data_Module.CAN_SIGNAL
        Return form.CAN_Database(message).CAN_SIGNALS(index)
    End Function
End Module
