' Stand-in for the ListViewEx control (a ListView with in-place sub-item editing), which no
' package registry serves. Only what CAN3 Writer uses: a cell click event, and an editor control
' laid over a cell that ends on Enter, Esc or leaving it.
Imports System.Drawing
Imports System.Windows.Forms

Namespace ListViewEx

    Public Class SubItemEventArgs
        Inherits EventArgs
        Public ReadOnly Item As ListViewItem
        Public ReadOnly SubItem As Integer

        Public Sub New(ByVal item As ListViewItem, ByVal subItem As Integer)
            Me.Item = item
            Me.SubItem = subItem
        End Sub
    End Class

    Public Class SubItemEndEditingEventArgs
        Inherits SubItemEventArgs
        Public Property DisplayText As String
        Public Property Cancel As Boolean

        Public Sub New(ByVal item As ListViewItem, ByVal subItem As Integer, ByVal displayText As String, ByVal cancel As Boolean)
            MyBase.New(item, subItem)
            Me.DisplayText = displayText
            Me.Cancel = cancel
        End Sub
    End Class

    Public Class ListViewEx
        Inherits ListView

        ''' <summary>True: a double-click on a cell raises SubItemClicked; False: a single click.</summary>
        Public Property DoubleClickActivation As Boolean

        Public Event SubItemClicked(ByVal sender As Object, ByVal e As SubItemEventArgs)
        Public Event SubItemEndEditing(ByVal sender As Object, ByVal e As SubItemEndEditingEventArgs)

        Private editor As Control
        Private editItem As ListViewItem
        Private editSubItem As Integer
        Private editSession As Object
        Private editKeyDown As KeyEventHandler
        Private editLeave As EventHandler

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not DoubleClickActivation Then RaiseClicked(e.Location)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If DoubleClickActivation Then RaiseClicked(e.Location)
        End Sub

        Private Sub RaiseClicked(ByVal location As Point)
            Dim item As ListViewItem = GetItemAt(location.X, location.Y)
            If item Is Nothing Then Exit Sub
            Dim left As Integer = item.Bounds.Left
            For col As Integer = 0 To Columns.Count - 1
                left += Columns(col).Width
                If location.X < left Then
                    RaiseEvent SubItemClicked(Me, New SubItemEventArgs(item, col))
                    Exit Sub
                End If
            Next
        End Sub

        Public Sub StartEditingList(ByVal c As Control, ByVal item As ListViewItem, ByVal subItem As Integer)
            EnsureVisible(item.Index)
            StartEditing(c, item, subItem)
        End Sub

        ''' <summary>
        ''' Lays c over the cell with the cell's text. An editor still shown from an earlier edit is
        ''' put away without an end event, as the caller has ended that edit itself; its text goes
        ''' into its cell, as at every end of an edit.
        ''' </summary>
        Public Sub StartEditing(ByVal c As Control, ByVal item As ListViewItem, ByVal subItem As Integer)
            Dim previous As Control = editor
            If previous IsNot Nothing Then editItem.SubItems(editSubItem).Text = previous.Text
            Detach()
            If previous IsNot Nothing AndAlso previous IsNot c Then previous.Visible = False
            Dim left As Integer = item.Bounds.Left
            For col As Integer = 0 To subItem - 1
                left += Columns(col).Width
            Next
            Dim cell As New Rectangle(left, item.Bounds.Top, Columns(subItem).Width, item.Bounds.Height)
            c.Bounds = New Rectangle(c.Parent.PointToClient(PointToScreen(cell.Location)), New Size(cell.Width, Math.Max(cell.Height, c.Height)))
            c.Text = item.SubItems(subItem).Text
            editor = c
            editItem = item
            editSubItem = subItem
            c.Visible = True
            c.BringToFront()
            c.Focus()
            ' The handlers belong to this edit: a key that a caller's own handler has already moved
            ' on to a new edit (of the same control, too) does not end that one.
            Dim session As New Object
            editSession = session
            editKeyDown = Sub(sender As Object, e As KeyEventArgs)
                              If session IsNot editSession Then Exit Sub
                              If e.KeyCode = Keys.Enter Then
                                  EndEditing(editor.Text)
                              ElseIf e.KeyCode = Keys.Escape Then
                                  EndEditing(editItem.SubItems(editSubItem).Text)
                              End If
                          End Sub
            editLeave = Sub(sender As Object, e As EventArgs)
                            If session Is editSession Then EndEditing(editor.Text)
                        End Sub
            AddHandler c.KeyDown, editKeyDown
            AddHandler c.Leave, editLeave
        End Sub

        Private Sub Detach()
            If editor Is Nothing Then Exit Sub
            RemoveHandler editor.KeyDown, editKeyDown
            RemoveHandler editor.Leave, editLeave
            editor = Nothing
            editSession = Nothing
        End Sub

        ''' <summary>Raises SubItemEndEditing, then writes its DisplayText into the cell and hides the editor.</summary>
        Private Sub EndEditing(ByVal text As String)
            Dim c As Control = editor
            Detach()
            Dim e As New SubItemEndEditingEventArgs(editItem, editSubItem, text, False)
            RaiseEvent SubItemEndEditing(Me, e)
            If Not e.Cancel Then editItem.SubItems(editSubItem).Text = e.DisplayText
            If editor Is Nothing Then c.Visible = False
        End Sub

    End Class

End Namespace
