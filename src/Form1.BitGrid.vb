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
        If notation = CAN3Format.MotorolaBackwardlsb Or notation = CAN3Format.MotorolaBackwardmsb Then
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

    ''' <summary>
    ''' Fill_DataGridView with one row per data byte of the message. The Motorola backward layout
    ''' numbers its bits from the end of the frame, so it keeps its last dlc rows; the others keep
    ''' their first. The bit rollouts that the start bit and bit length checks read are filled in
    ''' each layout's reading order: MFLSB the forward grid's (7..0, 15..8, ...), MBLSB the
    ''' backward grid's (8*dlc-1 down to 0), IBLSB the bits in ascending order.
    ''' </summary>
    Public Sub Fill_DataGridView_DLC(notation As Integer, dlc As Integer)
        Fill_DataGridView(notation)
        Dim first_row As Integer = If(notation = CAN3Format.MotorolaBackwardlsb Or notation = CAN3Format.MotorolaBackwardmsb, 8 - dlc, 0)
        For row As Integer = 7 To 0 Step -1
            If row < first_row Or row >= first_row + dlc Then
                byte_list.RemoveAt(row)
                DataGridView1.Rows.RemoveAt(row)
            End If
        Next
        ReDim MFLSB_Bits_Rollout(8 * dlc - 1), MBLSB_Bits_Rollout(8 * dlc - 1), IBLSB_Bits_Rollout(8 * dlc - 1)
        For bit As Integer = 0 To 8 * dlc - 1
            MFLSB_Bits_Rollout(bit) = (bit \ 8) * 8 + 7 - bit Mod 8
            MBLSB_Bits_Rollout(bit) = 8 * dlc - 1 - bit
            IBLSB_Bits_Rollout(bit) = bit
        Next
    End Sub

    ''' <summary>
    ''' Marks in DataGridView1 the bits of current_signal: from its LSB, bit length bits in the
    ''' direction its notation's signals grow (toward the front of the forward grid for Motorola
    ''' forward, upward otherwise). With no signal selected the grid is left unmarked.
    ''' </summary>
    Private Sub Update_DataGridBox()
        Dim signal_bits As New ArrayList
        If List_CAN_Signal.SelectedIndices.Count > 0 And IBLSB_Bits_Rollout IsNot Nothing Then
            Dim rollout() As Integer = IBLSB_Bits_Rollout
            Dim direction As Integer = 1
            If data_notation = "MN_FLSB" Then
                rollout = MFLSB_Bits_Rollout
                direction = -1
            End If
            Dim index As Integer = Array.IndexOf(rollout, current_signal.CAN_SIGNAL_LSB)
            For i As Integer = 1 To current_signal.CAN_SIGNAL_BITS
                If index < 0 Or index >= rollout.Length Then Exit For
                signal_bits.Add(rollout(index).ToString)
                index += direction
            Next
        End If
        For Each row As DataGridViewRow In DataGridView1.Rows
            For Each cell As DataGridViewCell In row.Cells
                cell.Style.BackColor = If(signal_bits.Contains(cell.Value.ToString), Color.LightGreen, Color.Empty)
            Next
        Next
        DataGridView1.Refresh()
    End Sub

    Private Sub InputdbcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InputdbcToolStripMenuItem.Click
        ActivateFormInitialisation(sender, e)
    End Sub

End Class
