Imports System.Collections.Generic

''' <summary>
''' Answers the program's modal dialogs as a user would, in the order given: each step acts on
''' the next dialog that opens (a message box, a file dialog or one of the program's forms) and
''' the title of every dialog answered is kept in Seen, until the program starts anew.
''' </summary>
Public Module Dialogs
    Private ReadOnly steps As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New List(Of Form)
    Private WithEvents poll As New Timer With {.Interval = 50}
    Public ReadOnly Seen As New List(Of String)

    Public Sub Answer(ParamArray actions() As Action(Of Form))
        steps.Clear()
        For Each a In actions
            steps.Enqueue(a)
        Next
        poll.Start()
    End Sub

    ''' <summary>Clicks the button whose name or text (without "&amp;") starts with text.</summary>
    Public Function Click(text As String) As Action(Of Form)
        Return Sub(f) FindButton(f, text).PerformClick()
    End Function

    ''' <summary>Types path as the file name of a file dialog and confirms it.</summary>
    Public Function PickFile(path As String) As Action(Of Form)
        Return Sub(f)
                   Dim name As ComboBox = All(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType Is GetType(ComboBox))
                   name.Text = path
                   FindButton(f, If(FindButton(f, "Save") Is Nothing, "Open", "Save")).PerformClick()
               End Sub
    End Function

    Public Function FindButton(f As Control, text As String) As Button
        Return All(f).OfType(Of Button).FirstOrDefault(Function(b) b.Name = text OrElse b.Text.Replace("&", "").StartsWith(text))
    End Function

    Public Iterator Function All(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grandchild In All(child)
                Yield grandchild
            Next
        Next
    End Function

    Private waited As Integer

    ''' <summary>
    ''' A dialog that no step answers is cancelled after two seconds and kept in Seen as
    ''' "unanswered: title", so that a test fails instead of waiting for ever.
    ''' </summary>
    Private Sub poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f))
        If dialog Is Nothing Then Exit Sub
        Dim act As Action(Of Form) = Nothing
        If steps.Count > 0 Then
            Seen.Add(dialog.Text)
            act = steps.Dequeue()
        Else
            waited += 1
            If waited <= 40 Then Exit Sub
            Seen.Add("unanswered: " & dialog.Text)
            act = Sub(f)
                      Dim close As Button = If(FindButton(f, "Cancel"), If(FindButton(f, "No"), FindButton(f, "OK")))
                      If close Is Nothing Then f.Close() Else close.PerformClick()
                  End Sub
        End If
        waited = 0
        ' The step runs from the dialog's message loop, not from this tick, so that the timer goes
        ' on answering the dialogs that the step opens.
        answered.Add(dialog)
        dialog.BeginInvoke(Sub()
                               act(dialog)
                               answered.Remove(dialog)
                           End Sub)
    End Sub
End Module
