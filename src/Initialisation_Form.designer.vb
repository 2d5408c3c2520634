<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Initialisation_Form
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtnInportDBC = New System.Windows.Forms.Button()
        Me.gbConvertdbc = New System.Windows.Forms.GroupBox()
        Me.gbDefaultValBitLen = New System.Windows.Forms.GroupBox()
        Me.optValBitLen2 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen8 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen7 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen6 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen5 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen4 = New System.Windows.Forms.RadioButton()
        Me.optValBitLen3 = New System.Windows.Forms.RadioButton()
        Me.btnConvertToCAN3Format = New System.Windows.Forms.Button()
        Me.gbConvertToMotorola = New System.Windows.Forms.GroupBox()
        Me.optConvertToMotorolaBkwardLSB = New System.Windows.Forms.RadioButton()
        Me.optConvertToMotorolaForLSB = New System.Windows.Forms.RadioButton()
        Me.gbConvertToIntel = New System.Windows.Forms.GroupBox()
        Me.optConvertToIntelForLSB = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.gbLoadDBCFormattedFile = New System.Windows.Forms.GroupBox()
        Me.lblpbDescription = New System.Windows.Forms.Label()
        Me.gbConvertdbc.SuspendLayout()
        Me.gbDefaultValBitLen.SuspendLayout()
        Me.gbConvertToMotorola.SuspendLayout()
        Me.gbConvertToIntel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbLoadDBCFormattedFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.Color.Silver
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.ForeColor = System.Drawing.Color.Red
        Me.Cancel_Button.Location = New System.Drawing.Point(233, 258)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(123, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel 取消"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.ForeColor = System.Drawing.Color.Salmon
        Me.Button1.Location = New System.Drawing.Point(8, 35)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(306, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "New Data File 新文档"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.ForeColor = System.Drawing.Color.Salmon
        Me.Button2.Location = New System.Drawing.Point(8, 70)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(306, 30)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Open Existing Data File 打开现有文档"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'BtnInportDBC
        '
        Me.BtnInportDBC.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnInportDBC.ForeColor = System.Drawing.Color.Blue
        Me.BtnInportDBC.Location = New System.Drawing.Point(8, 31)
        Me.BtnInportDBC.Name = "BtnInportDBC"
        Me.BtnInportDBC.Size = New System.Drawing.Size(306, 30)
        Me.BtnInportDBC.TabIndex = 3
        Me.BtnInportDBC.Text = "Import dbc formatted file 导入dbc文档"
        Me.BtnInportDBC.UseVisualStyleBackColor = False
        '
        'gbConvertdbc
        '
        Me.gbConvertdbc.BackColor = System.Drawing.Color.LightBlue
        Me.gbConvertdbc.Controls.Add(Me.lblpbDescription)
        Me.gbConvertdbc.Controls.Add(Me.gbDefaultValBitLen)
        Me.gbConvertdbc.Controls.Add(Me.btnConvertToCAN3Format)
        Me.gbConvertdbc.Controls.Add(Me.gbConvertToMotorola)
        Me.gbConvertdbc.Controls.Add(Me.gbConvertToIntel)
        Me.gbConvertdbc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConvertdbc.ForeColor = System.Drawing.Color.DarkGreen
        Me.gbConvertdbc.Location = New System.Drawing.Point(365, 12)
        Me.gbConvertdbc.Name = "gbConvertdbc"
        Me.gbConvertdbc.Size = New System.Drawing.Size(340, 277)
        Me.gbConvertdbc.TabIndex = 4
        Me.gbConvertdbc.TabStop = False
        Me.gbConvertdbc.Text = "dbc file not loaded (无加載文件)"
        '
        'gbDefaultValBitLen
        '
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen2)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen8)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen7)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen6)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen5)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen4)
        Me.gbDefaultValBitLen.Controls.Add(Me.optValBitLen3)
        Me.gbDefaultValBitLen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDefaultValBitLen.ForeColor = System.Drawing.Color.DarkGreen
        Me.gbDefaultValBitLen.Location = New System.Drawing.Point(207, 39)
        Me.gbDefaultValBitLen.Name = "gbDefaultValBitLen"
        Me.gbDefaultValBitLen.Size = New System.Drawing.Size(113, 201)
        Me.gbDefaultValBitLen.TabIndex = 15
        Me.gbDefaultValBitLen.TabStop = False
        Me.gbDefaultValBitLen.Text = "Value bit length"
        '
        'optValBitLen2
        '
        Me.optValBitLen2.AutoSize = True
        Me.optValBitLen2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen2.Location = New System.Drawing.Point(12, 21)
        Me.optValBitLen2.Name = "optValBitLen2"
        Me.optValBitLen2.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen2.TabIndex = 16
        Me.optValBitLen2.Text = "Default 2 bits"
        Me.optValBitLen2.UseVisualStyleBackColor = True
        '
        'optValBitLen8
        '
        Me.optValBitLen8.AutoSize = True
        Me.optValBitLen8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen8.Location = New System.Drawing.Point(12, 169)
        Me.optValBitLen8.Name = "optValBitLen8"
        Me.optValBitLen8.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen8.TabIndex = 15
        Me.optValBitLen8.Text = "Default 8 bits"
        Me.optValBitLen8.UseVisualStyleBackColor = True
        '
        'optValBitLen7
        '
        Me.optValBitLen7.AutoSize = True
        Me.optValBitLen7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen7.Location = New System.Drawing.Point(12, 144)
        Me.optValBitLen7.Name = "optValBitLen7"
        Me.optValBitLen7.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen7.TabIndex = 14
        Me.optValBitLen7.Text = "Default 7 bits"
        Me.optValBitLen7.UseVisualStyleBackColor = True
        '
        'optValBitLen6
        '
        Me.optValBitLen6.AutoSize = True
        Me.optValBitLen6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen6.Location = New System.Drawing.Point(12, 119)
        Me.optValBitLen6.Name = "optValBitLen6"
        Me.optValBitLen6.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen6.TabIndex = 13
        Me.optValBitLen6.Text = "Default 6 bits"
        Me.optValBitLen6.UseVisualStyleBackColor = True
        '
        'optValBitLen5
        '
        Me.optValBitLen5.AutoSize = True
        Me.optValBitLen5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen5.Location = New System.Drawing.Point(12, 95)
        Me.optValBitLen5.Name = "optValBitLen5"
        Me.optValBitLen5.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen5.TabIndex = 12
        Me.optValBitLen5.Text = "Default 5 bits"
        Me.optValBitLen5.UseVisualStyleBackColor = True
        '
        'optValBitLen4
        '
        Me.optValBitLen4.AutoSize = True
        Me.optValBitLen4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen4.Location = New System.Drawing.Point(12, 70)
        Me.optValBitLen4.Name = "optValBitLen4"
        Me.optValBitLen4.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen4.TabIndex = 11
        Me.optValBitLen4.Text = "Default 4 bits"
        Me.optValBitLen4.UseVisualStyleBackColor = True
        '
        'optValBitLen3
        '
        Me.optValBitLen3.AutoSize = True
        Me.optValBitLen3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValBitLen3.Location = New System.Drawing.Point(12, 46)
        Me.optValBitLen3.Name = "optValBitLen3"
        Me.optValBitLen3.Size = New System.Drawing.Size(96, 19)
        Me.optValBitLen3.TabIndex = 10
        Me.optValBitLen3.Text = "Default 3 bits"
        Me.optValBitLen3.UseVisualStyleBackColor = True
        '
        'btnConvertToCAN3Format
        '
        Me.btnConvertToCAN3Format.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnConvertToCAN3Format.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnConvertToCAN3Format.ForeColor = System.Drawing.Color.Azure
        Me.btnConvertToCAN3Format.Location = New System.Drawing.Point(231, 245)
        Me.btnConvertToCAN3Format.Name = "btnConvertToCAN3Format"
        Me.btnConvertToCAN3Format.Size = New System.Drawing.Size(89, 30)
        Me.btnConvertToCAN3Format.TabIndex = 14
        Me.btnConvertToCAN3Format.Text = "Convert"
        Me.btnConvertToCAN3Format.UseVisualStyleBackColor = False
        Me.btnConvertToCAN3Format.Visible = False
        '
        'gbConvertToMotorola
        '
        Me.gbConvertToMotorola.Controls.Add(Me.optConvertToMotorolaBkwardLSB)
        Me.gbConvertToMotorola.Controls.Add(Me.optConvertToMotorolaForLSB)
        Me.gbConvertToMotorola.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConvertToMotorola.ForeColor = System.Drawing.Color.DarkGreen
        Me.gbConvertToMotorola.Location = New System.Drawing.Point(8, 131)
        Me.gbConvertToMotorola.Name = "gbConvertToMotorola"
        Me.gbConvertToMotorola.Size = New System.Drawing.Size(193, 109)
        Me.gbConvertToMotorola.TabIndex = 13
        Me.gbConvertToMotorola.TabStop = False
        Me.gbConvertToMotorola.Text = "N/A"
        '
        'optConvertToMotorolaBkwardLSB
        '
        Me.optConvertToMotorolaBkwardLSB.AutoSize = True
        Me.optConvertToMotorolaBkwardLSB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optConvertToMotorolaBkwardLSB.Location = New System.Drawing.Point(13, 69)
        Me.optConvertToMotorolaBkwardLSB.Name = "optConvertToMotorolaBkwardLSB"
        Me.optConvertToMotorolaBkwardLSB.Size = New System.Drawing.Size(150, 19)
        Me.optConvertToMotorolaBkwardLSB.TabIndex = 11
        Me.optConvertToMotorolaBkwardLSB.Text = "Motorola Backward lsb"
        Me.optConvertToMotorolaBkwardLSB.UseVisualStyleBackColor = True
        '
        'optConvertToMotorolaForLSB
        '
        Me.optConvertToMotorolaForLSB.AutoSize = True
        Me.optConvertToMotorolaForLSB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optConvertToMotorolaForLSB.Location = New System.Drawing.Point(14, 43)
        Me.optConvertToMotorolaForLSB.Name = "optConvertToMotorolaForLSB"
        Me.optConvertToMotorolaForLSB.Size = New System.Drawing.Size(141, 19)
        Me.optConvertToMotorolaForLSB.TabIndex = 10
        Me.optConvertToMotorolaForLSB.Text = "Motorola Forward lsb"
        Me.optConvertToMotorolaForLSB.UseVisualStyleBackColor = True
        '
        'gbConvertToIntel
        '
        Me.gbConvertToIntel.Controls.Add(Me.optConvertToIntelForLSB)
        Me.gbConvertToIntel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConvertToIntel.ForeColor = System.Drawing.Color.DarkGreen
        Me.gbConvertToIntel.Location = New System.Drawing.Point(8, 36)
        Me.gbConvertToIntel.Name = "gbConvertToIntel"
        Me.gbConvertToIntel.Size = New System.Drawing.Size(193, 81)
        Me.gbConvertToIntel.TabIndex = 12
        Me.gbConvertToIntel.TabStop = False
        Me.gbConvertToIntel.Text = "N/A"
        '
        'optConvertToIntelForLSB
        '
        Me.optConvertToIntelForLSB.AutoSize = True
        Me.optConvertToIntelForLSB.Checked = True
        Me.optConvertToIntelForLSB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optConvertToIntelForLSB.Location = New System.Drawing.Point(13, 34)
        Me.optConvertToIntelForLSB.Name = "optConvertToIntelForLSB"
        Me.optConvertToIntelForLSB.Size = New System.Drawing.Size(176, 19)
        Me.optConvertToIntelForLSB.TabIndex = 8
        Me.optConvertToIntelForLSB.TabStop = True
        Me.optConvertToIntelForLSB.Text = "Intel Standard (Forward lsb)"
        Me.optConvertToIntelForLSB.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Orange
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.SeaShell
        Me.GroupBox2.Location = New System.Drawing.Point(16, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(340, 117)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Load CAN3 Ini format file (CAN3 文档)"
        '
        'gbLoadDBCFormattedFile
        '
        Me.gbLoadDBCFormattedFile.BackColor = System.Drawing.Color.Blue
        Me.gbLoadDBCFormattedFile.Controls.Add(Me.BtnInportDBC)
        Me.gbLoadDBCFormattedFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLoadDBCFormattedFile.ForeColor = System.Drawing.Color.Lavender
        Me.gbLoadDBCFormattedFile.Location = New System.Drawing.Point(16, 149)
        Me.gbLoadDBCFormattedFile.Name = "gbLoadDBCFormattedFile"
        Me.gbLoadDBCFormattedFile.Size = New System.Drawing.Size(340, 90)
        Me.gbLoadDBCFormattedFile.TabIndex = 6
        Me.gbLoadDBCFormattedFile.TabStop = False
        Me.gbLoadDBCFormattedFile.Text = "Load dbc formatted file (dbc 格式)"
        '
        'lblpbDescription
        '
        Me.lblpbDescription.AutoSize = True
        Me.lblpbDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpbDescription.Location = New System.Drawing.Point(6, 256)
        Me.lblpbDescription.Name = "lblpbDescription"
        Me.lblpbDescription.Size = New System.Drawing.Size(32, 12)
        Me.lblpbDescription.TabIndex = 7
        Me.lblpbDescription.Text = "Label1"
        Me.lblpbDescription.Visible = False
        '
        'Initialisation_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(714, 301)
        Me.Controls.Add(Me.gbLoadDBCFormattedFile)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbConvertdbc)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Initialisation_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Message Database File (导入数据库)...."
        Me.TopMost = True
        Me.gbConvertdbc.ResumeLayout(False)
        Me.gbConvertdbc.PerformLayout()
        Me.gbDefaultValBitLen.ResumeLayout(False)
        Me.gbDefaultValBitLen.PerformLayout()
        Me.gbConvertToMotorola.ResumeLayout(False)
        Me.gbConvertToMotorola.PerformLayout()
        Me.gbConvertToIntel.ResumeLayout(False)
        Me.gbConvertToIntel.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.gbLoadDBCFormattedFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents BtnInportDBC As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents gbConvertdbc As System.Windows.Forms.GroupBox
    Friend WithEvents gbConvertToMotorola As System.Windows.Forms.GroupBox
    Friend WithEvents optConvertToMotorolaBkwardLSB As System.Windows.Forms.RadioButton
    Friend WithEvents optConvertToMotorolaForLSB As System.Windows.Forms.RadioButton
    Friend WithEvents gbConvertToIntel As System.Windows.Forms.GroupBox
    Friend WithEvents optConvertToIntelForLSB As System.Windows.Forms.RadioButton
    Friend WithEvents btnConvertToCAN3Format As System.Windows.Forms.Button
    Friend WithEvents gbLoadDBCFormattedFile As System.Windows.Forms.GroupBox
    Friend WithEvents gbDefaultValBitLen As System.Windows.Forms.GroupBox
    Friend WithEvents optValBitLen2 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen8 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen7 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen6 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen5 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen4 As System.Windows.Forms.RadioButton
    Friend WithEvents optValBitLen3 As System.Windows.Forms.RadioButton
    Public WithEvents lblpbDescription As System.Windows.Forms.Label
End Class
