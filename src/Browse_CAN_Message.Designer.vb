<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Browse_CAN_Message
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CAN_TRANSMISSION = New System.Windows.Forms.Label()
        Me.CAN_INTERVAL = New System.Windows.Forms.Label()
        Me.CAN_DLC = New System.Windows.Forms.Label()
        Me.CAN_ID = New System.Windows.Forms.Label()
        Me.CAN_NAME = New System.Windows.Forms.Label()
        Me.List_CAN_Signal = New ListViewEx.ListViewEx()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DATA_IS_HEX = New System.Windows.Forms.CheckBox()
        Me.ID_IS_HEX = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(707, 315)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(80, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(6, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.CAN_TRANSMISSION)
        Me.GroupBox1.Controls.Add(Me.CAN_INTERVAL)
        Me.GroupBox1.Controls.Add(Me.CAN_DLC)
        Me.GroupBox1.Controls.Add(Me.CAN_ID)
        Me.GroupBox1.Controls.Add(Me.CAN_NAME)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(790, 47)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Message Header"
        '
        'CAN_TRANSMISSION
        '
        Me.CAN_TRANSMISSION.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CAN_TRANSMISSION.Location = New System.Drawing.Point(504, 16)
        Me.CAN_TRANSMISSION.Name = "CAN_TRANSMISSION"
        Me.CAN_TRANSMISSION.Size = New System.Drawing.Size(200, 23)
        Me.CAN_TRANSMISSION.TabIndex = 1
        Me.CAN_TRANSMISSION.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CAN_INTERVAL
        '
        Me.CAN_INTERVAL.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CAN_INTERVAL.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAN_INTERVAL.Location = New System.Drawing.Point(398, 16)
        Me.CAN_INTERVAL.Name = "CAN_INTERVAL"
        Me.CAN_INTERVAL.Size = New System.Drawing.Size(100, 23)
        Me.CAN_INTERVAL.TabIndex = 1
        Me.CAN_INTERVAL.Text = "Interval:"
        Me.CAN_INTERVAL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CAN_DLC
        '
        Me.CAN_DLC.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CAN_DLC.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAN_DLC.Location = New System.Drawing.Point(292, 16)
        Me.CAN_DLC.Name = "CAN_DLC"
        Me.CAN_DLC.Size = New System.Drawing.Size(100, 23)
        Me.CAN_DLC.TabIndex = 1
        Me.CAN_DLC.Text = "DLC:"
        Me.CAN_DLC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CAN_ID
        '
        Me.CAN_ID.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CAN_ID.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAN_ID.Location = New System.Drawing.Point(172, 16)
        Me.CAN_ID.Name = "CAN_ID"
        Me.CAN_ID.Size = New System.Drawing.Size(114, 23)
        Me.CAN_ID.TabIndex = 1
        Me.CAN_ID.Text = "ID: "
        Me.CAN_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CAN_NAME
        '
        Me.CAN_NAME.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CAN_NAME.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAN_NAME.Location = New System.Drawing.Point(6, 16)
        Me.CAN_NAME.Name = "CAN_NAME"
        Me.CAN_NAME.Size = New System.Drawing.Size(160, 23)
        Me.CAN_NAME.TabIndex = 1
        Me.CAN_NAME.Text = "Name: "
        Me.CAN_NAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'List_CAN_Signal
        '
        Me.List_CAN_Signal.AllowColumnReorder = True
        Me.List_CAN_Signal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.List_CAN_Signal.DoubleClickActivation = False
        Me.List_CAN_Signal.Font = New System.Drawing.Font("Comic Sans MS", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List_CAN_Signal.FullRowSelect = True
        Me.List_CAN_Signal.GridLines = True
        Me.List_CAN_Signal.HideSelection = False
        Me.List_CAN_Signal.Location = New System.Drawing.Point(2, 63)
        Me.List_CAN_Signal.MultiSelect = False
        Me.List_CAN_Signal.Name = "List_CAN_Signal"
        Me.List_CAN_Signal.Size = New System.Drawing.Size(790, 244)
        Me.List_CAN_Signal.TabIndex = 20
        Me.List_CAN_Signal.UseCompatibleStateImageBehavior = False
        Me.List_CAN_Signal.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 180
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "SBP"
        Me.ColumnHeader3.Width = 40
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Bits"
        Me.ColumnHeader4.Width = 35
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Start up"
        Me.ColumnHeader5.Width = 75
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Type"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Data Value, Definition, Comments...etc"
        Me.ColumnHeader7.Width = 340
        '
        'DATA_IS_HEX
        '
        Me.DATA_IS_HEX.BackColor = System.Drawing.Color.Transparent
        Me.DATA_IS_HEX.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DATA_IS_HEX.Location = New System.Drawing.Point(133, 13)
        Me.DATA_IS_HEX.Name = "DATA_IS_HEX"
        Me.DATA_IS_HEX.Size = New System.Drawing.Size(180, 22)
        Me.DATA_IS_HEX.TabIndex = 22
        Me.DATA_IS_HEX.Text = "Message Data 讯息数据"
        Me.DATA_IS_HEX.UseVisualStyleBackColor = False
        '
        'ID_IS_HEX
        '
        Me.ID_IS_HEX.BackColor = System.Drawing.Color.Transparent
        Me.ID_IS_HEX.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ID_IS_HEX.Location = New System.Drawing.Point(17, 13)
        Me.ID_IS_HEX.Name = "ID_IS_HEX"
        Me.ID_IS_HEX.Size = New System.Drawing.Size(136, 22)
        Me.ID_IS_HEX.TabIndex = 21
        Me.ID_IS_HEX.Text = "Message Header"
        Me.ID_IS_HEX.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Controls.Add(Me.DATA_IS_HEX)
        Me.GroupBox2.Controls.Add(Me.ID_IS_HEX)
        Me.GroupBox2.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(2, 309)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 34)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Hexadecimal Display"
        '
        'Browse_CAN_Message
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(796, 347)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.List_CAN_Signal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Browse_CAN_Message"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Message Browser"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CAN_NAME As System.Windows.Forms.Label
    Friend WithEvents CAN_TRANSMISSION As System.Windows.Forms.Label
    Friend WithEvents CAN_INTERVAL As System.Windows.Forms.Label
    Friend WithEvents CAN_DLC As System.Windows.Forms.Label
    Friend WithEvents CAN_ID As System.Windows.Forms.Label
    Friend WithEvents List_CAN_Signal As ListViewEx.ListViewEx
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Public WithEvents DATA_IS_HEX As System.Windows.Forms.CheckBox
    Public WithEvents ID_IS_HEX As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

End Class
