<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CAN_ID_Configure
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_CAN_NAME = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_CAN_ID = New System.Windows.Forms.TextBox()
        Me.CB_Extended = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUD_DLC = New System.Windows.Forms.NumericUpDown()
        Me.RB_Periodic = New System.Windows.Forms.RadioButton()
        Me.RB_Event = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NUD_Interval = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NUD_Repeat = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(150, 172)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name:"
        '
        'TB_CAN_NAME
        '
        Me.TB_CAN_NAME.Location = New System.Drawing.Point(90, 12)
        Me.TB_CAN_NAME.Name = "TB_CAN_NAME"
        Me.TB_CAN_NAME.Size = New System.Drawing.Size(200, 20)
        Me.TB_CAN_NAME.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ID:"
        '
        'TB_CAN_ID
        '
        Me.TB_CAN_ID.Location = New System.Drawing.Point(90, 38)
        Me.TB_CAN_ID.Name = "TB_CAN_ID"
        Me.TB_CAN_ID.Size = New System.Drawing.Size(100, 20)
        Me.TB_CAN_ID.TabIndex = 4
        '
        'CB_Extended
        '
        Me.CB_Extended.AutoSize = True
        Me.CB_Extended.Location = New System.Drawing.Point(200, 40)
        Me.CB_Extended.Name = "CB_Extended"
        Me.CB_Extended.Size = New System.Drawing.Size(90, 17)
        Me.CB_Extended.TabIndex = 5
        Me.CB_Extended.Text = "Extended"
        Me.CB_Extended.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "DLC:"
        '
        'NUD_DLC
        '
        Me.NUD_DLC.Location = New System.Drawing.Point(90, 64)
        Me.NUD_DLC.Name = "NUD_DLC"
        Me.NUD_DLC.Size = New System.Drawing.Size(60, 20)
        Me.NUD_DLC.TabIndex = 7
        Me.NUD_DLC.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'RB_Periodic
        '
        Me.RB_Periodic.AutoSize = True
        Me.RB_Periodic.Location = New System.Drawing.Point(12, 92)
        Me.RB_Periodic.Name = "RB_Periodic"
        Me.RB_Periodic.Size = New System.Drawing.Size(70, 17)
        Me.RB_Periodic.TabIndex = 8
        Me.RB_Periodic.Text = "Periodic"
        Me.RB_Periodic.UseVisualStyleBackColor = True
        '
        'RB_Event
        '
        Me.RB_Event.AutoSize = True
        Me.RB_Event.Location = New System.Drawing.Point(90, 92)
        Me.RB_Event.Name = "RB_Event"
        Me.RB_Event.Size = New System.Drawing.Size(70, 17)
        Me.RB_Event.TabIndex = 9
        Me.RB_Event.Text = "Event"
        Me.RB_Event.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Interval (ms):"
        '
        'NUD_Interval
        '
        Me.NUD_Interval.Location = New System.Drawing.Point(90, 116)
        Me.NUD_Interval.Name = "NUD_Interval"
        Me.NUD_Interval.Size = New System.Drawing.Size(80, 20)
        Me.NUD_Interval.TabIndex = 11
        Me.NUD_Interval.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Repeat:"
        '
        'NUD_Repeat
        '
        Me.NUD_Repeat.Location = New System.Drawing.Point(90, 142)
        Me.NUD_Repeat.Name = "NUD_Repeat"
        Me.NUD_Repeat.Size = New System.Drawing.Size(80, 20)
        Me.NUD_Repeat.TabIndex = 13
        Me.NUD_Repeat.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'CAN_ID_Configure
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(308, 208)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_CAN_NAME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_CAN_ID)
        Me.Controls.Add(Me.CB_Extended)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NUD_DLC)
        Me.Controls.Add(Me.RB_Periodic)
        Me.Controls.Add(Me.RB_Event)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NUD_Interval)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NUD_Repeat)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CAN_ID_Configure"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CAN Message"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_CAN_NAME As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_CAN_ID As System.Windows.Forms.TextBox
    Friend WithEvents CB_Extended As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NUD_DLC As System.Windows.Forms.NumericUpDown
    Friend WithEvents RB_Periodic As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Event As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NUD_Interval As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NUD_Repeat As System.Windows.Forms.NumericUpDown
End Class
