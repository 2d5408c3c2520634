Imports System.IO.Ports
Imports System.Runtime.InteropServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills byte_list and the grid with the same eight rows of bit numbers, one row per byte,
    ''' highest bit of that byte in the first column. Only notation 4 or 5 gives the Motorola
    ''' layout; every other value falls through to Intel.
    ''' </summary>
    Public Sub Fill_DataGridView(notation As Integer)
        ' Motorola or Intel notation
        If notation = 4 Or notation = 5 Then
            ' byte_list must already hold a list before this is called, since Clear is called on
            ' it.
            byte_list.Clear()
            ' Motorola puts bits 63..56 in the first row, so row i holds bits 63-8i down to 56-8i.
            byte_list.Add(New String() {63, 62, 61, 60, 59, 58, 57, 56})
            byte_list.Add(New String() {55, 54, 53, 52, 51, 50, 49, 48})
            byte_list.Add(New String() {47, 46, 45, 44, 43, 42, 41, 40})
            byte_list.Add(New String() {39, 38, 37, 36, 35, 34, 33, 32})

            byte_list.Add(New String() {31, 30, 29, 28, 27, 26, 25, 24})
            byte_list.Add(New String() {23, 22, 21, 20, 19, 18, 17, 16})
            byte_list.Add(New String() {15, 14, 13, 12, 11, 10, 9, 8})
            byte_list.Add(New String() {7, 6, 5, 4, 3, 2, 1, 0})

            ' Clearing first keeps repeated calls at exactly eight rows; grid row i must match
            ' byte_list(i).
            DataGridView1.Rows.Clear()
            DataGridView1.Rows.Add(New String() {63, 62, 61, 60, 59, 58, 57, 56})
            DataGridView1.Rows.Add(New String() {55, 54, 53, 52, 51, 50, 49, 48})
            DataGridView1.Rows.Add(New String() {47, 46, 45, 44, 43, 42, 41, 40})
            DataGridView1.Rows.Add(New String() {39, 38, 37, 36, 35, 34, 33, 32})

            DataGridView1.Rows.Add(New String() {31, 30, 29, 28, 27, 26, 25, 24})
            DataGridView1.Rows.Add(New String() {23, 22, 21, 20, 19, 18, 17, 16})
            DataGridView1.Rows.Add(New String() {15, 14, 13, 12, 11, 10, 9, 8})
            DataGridView1.Rows.Add(New String() {7, 6, 5, 4, 3, 2, 1, 0})
        Else 'Intel

            byte_list.Clear()
            ' In the Intel layout, row i holds bits 8i+7 down to 8i, so row 2 holds 23..16.
            byte_list.Add(New String() {7, 6, 5, 4, 3, 2, 1, 0})
            byte_list.Add(New String() {15, 14, 13, 12, 11, 10, 9, 8})
            byte_list.Add(New String() {23, 22, 21, 20, 19, 18, 17, 16})
            byte_list.Add(New String() {31, 30, 29, 28, 27, 26, 25, 24})

            byte_list.Add(New String() {39, 38, 37, 36, 35, 34, 33, 32})
            byte_list.Add(New String() {47, 46, 45, 44, 43, 42, 41, 40})
            byte_list.Add(New String() {55, 54, 53, 52, 51, 50, 49, 48})
            byte_list.Add(New String() {63, 62, 61, 60, 59, 58, 57, 56})

            DataGridView1.Rows.Clear()
            ' bytes  7..0 in DG
            DataGridView1.Rows.Add(New String() {7, 6, 5, 4, 3, 2, 1, 0})
            DataGridView1.Rows.Add(New String() {15, 14, 13, 12, 11, 10, 9, 8})
            DataGridView1.Rows.Add(New String() {23, 22, 21, 20, 19, 18, 17, 16})
            DataGridView1.Rows.Add(New String() {31, 30, 29, 28, 27, 26, 25, 24})

            DataGridView1.Rows.Add(New String() {39, 38, 37, 36, 35, 34, 33, 32})
            DataGridView1.Rows.Add(New String() {47, 46, 45, 44, 43, 42, 41, 40})
            DataGridView1.Rows.Add(New String() {55, 54, 53, 52, 51, 50, 49, 48})
            DataGridView1.Rows.Add(New String() {63, 62, 61, 60, 59, 58, 57, 56})
        End If
    End Sub

    Private Sub InputdbcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InputdbcToolStripMenuItem.Click
        ActivateFormInitialisation(sender, e)
    End Sub

End Class
