Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.InputdbcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortMessageNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MsgNameAscendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MsgNameDecendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseAgreementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblProjectTitle = New System.Windows.Forms.Label()
        Me.TB_Project_Title = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Group_CAN_Message_Control = New System.Windows.Forms.GroupBox()
        Me.Transmission_Info = New System.Windows.Forms.Label()
        Me.CAN_Message_Info = New System.Windows.Forms.Label()
        Me.BTN_Browse = New System.Windows.Forms.Button()
        Me.BTN_REMOVE_CAN_MSG = New System.Windows.Forms.Button()
        Me.BTN_ADD_CAN_MSG = New System.Windows.Forms.Button()
        Me.BTN_UPDATE_CAN_MSG = New System.Windows.Forms.Button()
        Me.DATA_IS_HEX = New System.Windows.Forms.CheckBox()
        Me.ID_IS_HEX = New System.Windows.Forms.CheckBox()
        Me.List_CAN_Message = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.gbControlPanel = New System.Windows.Forms.GroupBox()
        Me.gbTypeCS = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CS_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtCS_Method = New System.Windows.Forms.TextBox()
        Me.gbTypeV = New System.Windows.Forms.GroupBox()
        Me.V_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.V_ListView = New ListViewEx.ListViewEx()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.V_Abnormal_Conditional_Value = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.V_Abnormal_Conditional_Description = New System.Windows.Forms.TextBox()
        Me.V_Value = New System.Windows.Forms.TextBox()
        Me.V_Description = New System.Windows.Forms.TextBox()
        Me.V_Default_Conditional_Value_Description = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gbTypeAC = New System.Windows.Forms.GroupBox()
        Me.AC_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.gbTypeF = New System.Windows.Forms.GroupBox()
        Me.F_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.F_Conditional_Value = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.F_Conditional_Description = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.F_UNIT = New System.Windows.Forms.TextBox()
        Me.F_Formula = New System.Windows.Forms.TextBox()
        Me.btnSigPaste = New System.Windows.Forms.Button()
        Me.btnSigCopy = New System.Windows.Forms.Button()
        Me.gbTypeB = New System.Windows.Forms.GroupBox()
        Me.B_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.B_Abnormal_Conditional_Value = New System.Windows.Forms.TextBox()
        Me.B_Abnormal_Conditional_Description = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.B_ListView = New ListViewEx.ListViewEx()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.B_Description = New System.Windows.Forms.TextBox()
        Me.gbTypeRC = New System.Windows.Forms.GroupBox()
        Me.RC_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RC_Conditional_Value = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RC_Conditional_Description = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RC_Interval = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.RC_Unit = New System.Windows.Forms.TextBox()
        Me.RC_Formula = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Hint = New System.Windows.Forms.Label()
        Me.Btn_Edit_Signal = New System.Windows.Forms.Button()
        Me.gbTypeG = New System.Windows.Forms.GroupBox()
        Me.G_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.G_Description = New System.Windows.Forms.RichTextBox()
        Me.BTN_DOWN = New System.Windows.Forms.Button()
        Me.BTN_UP = New System.Windows.Forms.Button()
        Me.List_CAN_Signal = New ListViewEx.ListViewEx()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.gbDummyBox = New System.Windows.Forms.GroupBox()
        Me.BTN_REMOVE_Signal = New System.Windows.Forms.Button()
        Me.BTN_Insert_Signal = New System.Windows.Forms.Button()
        Me.NUD_Startup_Value = New System.Windows.Forms.NumericUpDown()
        Me.TB_Signal_Bit_Length = New System.Windows.Forms.TextBox()
        Me.TB_Signal_Start_Bit = New System.Windows.Forms.TextBox()
        Me.TB_Signal_Startup_Value = New System.Windows.Forms.TextBox()
        Me.CB_Signal_Type = New System.Windows.Forms.ComboBox()
        Me.TB_Signal_Name = New System.Windows.Forms.TextBox()
        Me.gbTypeS = New System.Windows.Forms.GroupBox()
        Me.S_Comment = New System.Windows.Forms.RichTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lb_data_notation = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1.SuspendLayout
        Me.Group_CAN_Message_Control.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.gbControlPanel.SuspendLayout
        Me.gbTypeCS.SuspendLayout
        Me.gbTypeV.SuspendLayout
        Me.GroupBox11.SuspendLayout
        Me.gbTypeAC.SuspendLayout
        Me.gbTypeF.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.gbTypeB.SuspendLayout
        Me.GroupBox13.SuspendLayout
        Me.gbTypeRC.SuspendLayout
        Me.GroupBox6.SuspendLayout
        Me.gbTypeG.SuspendLayout
        Me.GroupBox7.SuspendLayout
        CType(Me.NUD_Startup_Value,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbTypeS.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ToolStripSeparator3, Me.OpenToolStripMenuItem, Me.ToolStripSeparator5, Me.ToolStripSeparator8, Me.InputdbcToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripSeparator9, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Image = My.Resources.Resources.FileOpen1
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        resources.ApplyResources(Me.NewToolStripMenuItem, "NewToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'InputdbcToolStripMenuItem
        '
        Me.InputdbcToolStripMenuItem.Name = "InputdbcToolStripMenuItem"
        resources.ApplyResources(Me.InputdbcToolStripMenuItem, "InputdbcToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        resources.ApplyResources(Me.SaveAsToolStripMenuItem, "SaveAsToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SortMessageNameToolStripMenuItem, Me.ToolStripSeparator6})
        Me.EditToolStripMenuItem.Image = My.Resources.Resources.Editing
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'SortMessageNameToolStripMenuItem
        '
        Me.SortMessageNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MsgNameAscendingToolStripMenuItem, Me.MsgNameDecendingToolStripMenuItem})
        Me.SortMessageNameToolStripMenuItem.Name = "SortMessageNameToolStripMenuItem"
        resources.ApplyResources(Me.SortMessageNameToolStripMenuItem, "SortMessageNameToolStripMenuItem")
        '
        'MsgNameAscendingToolStripMenuItem
        '
        Me.MsgNameAscendingToolStripMenuItem.Name = "MsgNameAscendingToolStripMenuItem"
        resources.ApplyResources(Me.MsgNameAscendingToolStripMenuItem, "MsgNameAscendingToolStripMenuItem")
        '
        'MsgNameDecendingToolStripMenuItem
        '
        Me.MsgNameDecendingToolStripMenuItem.Name = "MsgNameDecendingToolStripMenuItem"
        resources.ApplyResources(Me.MsgNameDecendingToolStripMenuItem, "MsgNameDecendingToolStripMenuItem")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LicenseAgreementToolStripMenuItem, Me.ToolStripSeparator4, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Image = My.Resources.Resources.Help1
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'LicenseAgreementToolStripMenuItem
        '
        Me.LicenseAgreementToolStripMenuItem.Name = "LicenseAgreementToolStripMenuItem"
        resources.ApplyResources(Me.LicenseAgreementToolStripMenuItem, "LicenseAgreementToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'lblProjectTitle
        '
        resources.ApplyResources(Me.lblProjectTitle, "lblProjectTitle")
        Me.lblProjectTitle.Name = "lblProjectTitle"
        '
        'TB_Project_Title
        '
        Me.TB_Project_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.TB_Project_Title, "TB_Project_Title")
        Me.TB_Project_Title.Name = "TB_Project_Title"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Group_CAN_Message_Control
        '
        Me.Group_CAN_Message_Control.BackColor = System.Drawing.Color.DarkGray
        Me.Group_CAN_Message_Control.Controls.Add(Me.Transmission_Info)
        Me.Group_CAN_Message_Control.Controls.Add(Me.CAN_Message_Info)
        Me.Group_CAN_Message_Control.Controls.Add(Me.BTN_Browse)
        Me.Group_CAN_Message_Control.Controls.Add(Me.BTN_REMOVE_CAN_MSG)
        Me.Group_CAN_Message_Control.Controls.Add(Me.BTN_ADD_CAN_MSG)
        Me.Group_CAN_Message_Control.Controls.Add(Me.BTN_UPDATE_CAN_MSG)
        resources.ApplyResources(Me.Group_CAN_Message_Control, "Group_CAN_Message_Control")
        Me.Group_CAN_Message_Control.Name = "Group_CAN_Message_Control"
        Me.Group_CAN_Message_Control.TabStop = false
        '
        'Transmission_Info
        '
        Me.Transmission_Info.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.Transmission_Info, "Transmission_Info")
        Me.Transmission_Info.Name = "Transmission_Info"
        '
        'CAN_Message_Info
        '
        Me.CAN_Message_Info.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.CAN_Message_Info, "CAN_Message_Info")
        Me.CAN_Message_Info.Name = "CAN_Message_Info"
        '
        'BTN_Browse
        '
        resources.ApplyResources(Me.BTN_Browse, "BTN_Browse")
        Me.BTN_Browse.Name = "BTN_Browse"
        Me.BTN_Browse.UseVisualStyleBackColor = true
        '
        'BTN_REMOVE_CAN_MSG
        '
        Me.BTN_REMOVE_CAN_MSG.BackColor = System.Drawing.Color.IndianRed
        resources.ApplyResources(Me.BTN_REMOVE_CAN_MSG, "BTN_REMOVE_CAN_MSG")
        Me.BTN_REMOVE_CAN_MSG.ForeColor = System.Drawing.SystemColors.Desktop
        Me.BTN_REMOVE_CAN_MSG.Name = "BTN_REMOVE_CAN_MSG"
        Me.BTN_REMOVE_CAN_MSG.UseVisualStyleBackColor = false
        '
        'BTN_ADD_CAN_MSG
        '
        resources.ApplyResources(Me.BTN_ADD_CAN_MSG, "BTN_ADD_CAN_MSG")
        Me.BTN_ADD_CAN_MSG.Name = "BTN_ADD_CAN_MSG"
        Me.BTN_ADD_CAN_MSG.UseVisualStyleBackColor = true
        '
        'BTN_UPDATE_CAN_MSG
        '
        resources.ApplyResources(Me.BTN_UPDATE_CAN_MSG, "BTN_UPDATE_CAN_MSG")
        Me.BTN_UPDATE_CAN_MSG.Name = "BTN_UPDATE_CAN_MSG"
        Me.BTN_UPDATE_CAN_MSG.UseVisualStyleBackColor = true
        '
        'DATA_IS_HEX
        '
        Me.DATA_IS_HEX.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.DATA_IS_HEX, "DATA_IS_HEX")
        Me.DATA_IS_HEX.Name = "DATA_IS_HEX"
        Me.DATA_IS_HEX.UseVisualStyleBackColor = false
        '
        'ID_IS_HEX
        '
        resources.ApplyResources(Me.ID_IS_HEX, "ID_IS_HEX")
        Me.ID_IS_HEX.Name = "ID_IS_HEX"
        Me.ID_IS_HEX.UseVisualStyleBackColor = true
        '
        'List_CAN_Message
        '
        Me.List_CAN_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.List_CAN_Message, "List_CAN_Message")
        Me.List_CAN_Message.FormattingEnabled = true
        Me.List_CAN_Message.MultiColumn = true
        Me.List_CAN_Message.Name = "List_CAN_Message"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.DarkGray
        Me.GroupBox3.Controls.Add(Me.List_CAN_Message)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = false
        '
        'gbControlPanel
        '
        Me.gbControlPanel.BackColor = System.Drawing.Color.DarkGray
        Me.gbControlPanel.Controls.Add(Me.gbTypeCS)
        Me.gbControlPanel.Controls.Add(Me.gbTypeV)
        Me.gbControlPanel.Controls.Add(Me.gbTypeAC)
        Me.gbControlPanel.Controls.Add(Me.gbTypeF)
        Me.gbControlPanel.Controls.Add(Me.btnSigPaste)
        Me.gbControlPanel.Controls.Add(Me.btnSigCopy)
        Me.gbControlPanel.Controls.Add(Me.gbTypeB)
        Me.gbControlPanel.Controls.Add(Me.gbTypeRC)
        Me.gbControlPanel.Controls.Add(Me.Hint)
        Me.gbControlPanel.Controls.Add(Me.Btn_Edit_Signal)
        Me.gbControlPanel.Controls.Add(Me.gbTypeG)
        Me.gbControlPanel.Controls.Add(Me.BTN_DOWN)
        Me.gbControlPanel.Controls.Add(Me.BTN_UP)
        Me.gbControlPanel.Controls.Add(Me.List_CAN_Signal)
        Me.gbControlPanel.Controls.Add(Me.gbDummyBox)
        Me.gbControlPanel.Controls.Add(Me.BTN_REMOVE_Signal)
        Me.gbControlPanel.Controls.Add(Me.BTN_Insert_Signal)
        Me.gbControlPanel.Controls.Add(Me.NUD_Startup_Value)
        Me.gbControlPanel.Controls.Add(Me.TB_Signal_Bit_Length)
        Me.gbControlPanel.Controls.Add(Me.TB_Signal_Start_Bit)
        Me.gbControlPanel.Controls.Add(Me.TB_Signal_Startup_Value)
        Me.gbControlPanel.Controls.Add(Me.CB_Signal_Type)
        Me.gbControlPanel.Controls.Add(Me.TB_Signal_Name)
        Me.gbControlPanel.Controls.Add(Me.gbTypeS)
        resources.ApplyResources(Me.gbControlPanel, "gbControlPanel")
        Me.gbControlPanel.Name = "gbControlPanel"
        Me.gbControlPanel.TabStop = false
        '
        'gbTypeCS
        '
        Me.gbTypeCS.Controls.Add(Me.Label28)
        Me.gbTypeCS.Controls.Add(Me.Label30)
        Me.gbTypeCS.Controls.Add(Me.Label27)
        Me.gbTypeCS.Controls.Add(Me.CS_Comment)
        Me.gbTypeCS.Controls.Add(Me.Label1)
        Me.gbTypeCS.Controls.Add(Me.Label29)
        Me.gbTypeCS.Controls.Add(Me.Label31)
        Me.gbTypeCS.Controls.Add(Me.txtCS_Method)
        resources.ApplyResources(Me.gbTypeCS, "gbTypeCS")
        Me.gbTypeCS.Name = "gbTypeCS"
        Me.gbTypeCS.TabStop = false
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'CS_Comment
        '
        Me.CS_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.CS_Comment, "CS_Comment")
        Me.CS_Comment.Name = "CS_Comment"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'txtCS_Method
        '
        Me.txtCS_Method.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.txtCS_Method, "txtCS_Method")
        Me.txtCS_Method.Name = "txtCS_Method"
        '
        'gbTypeV
        '
        Me.gbTypeV.Controls.Add(Me.V_Comment)
        Me.gbTypeV.Controls.Add(Me.Label26)
        Me.gbTypeV.Controls.Add(Me.V_ListView)
        Me.gbTypeV.Controls.Add(Me.Label12)
        Me.gbTypeV.Controls.Add(Me.GroupBox11)
        Me.gbTypeV.Controls.Add(Me.V_Value)
        Me.gbTypeV.Controls.Add(Me.V_Description)
        Me.gbTypeV.Controls.Add(Me.V_Default_Conditional_Value_Description)
        Me.gbTypeV.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.gbTypeV, "gbTypeV")
        Me.gbTypeV.Name = "gbTypeV"
        Me.gbTypeV.TabStop = false
        '
        'V_Comment
        '
        Me.V_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.V_Comment, "V_Comment")
        Me.V_Comment.Name = "V_Comment"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'V_ListView
        '
        Me.V_ListView.AllowColumnReorder = true
        Me.V_ListView.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.V_ListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13})
        Me.V_ListView.DoubleClickActivation = false
        resources.ApplyResources(Me.V_ListView, "V_ListView")
        Me.V_ListView.FullRowSelect = true
        Me.V_ListView.HideSelection = false
        Me.V_ListView.MultiSelect = false
        Me.V_ListView.Name = "V_ListView"
        Me.V_ListView.UseCompatibleStateImageBehavior = false
        Me.V_ListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        resources.ApplyResources(Me.ColumnHeader11, "ColumnHeader11")
        '
        'ColumnHeader12
        '
        resources.ApplyResources(Me.ColumnHeader12, "ColumnHeader12")
        '
        'ColumnHeader13
        '
        resources.ApplyResources(Me.ColumnHeader13, "ColumnHeader13")
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.V_Abnormal_Conditional_Value)
        Me.GroupBox11.Controls.Add(Me.Label6)
        Me.GroupBox11.Controls.Add(Me.Label7)
        Me.GroupBox11.Controls.Add(Me.V_Abnormal_Conditional_Description)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = false
        '
        'V_Abnormal_Conditional_Value
        '
        Me.V_Abnormal_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.V_Abnormal_Conditional_Value, "V_Abnormal_Conditional_Value")
        Me.V_Abnormal_Conditional_Value.Name = "V_Abnormal_Conditional_Value"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'V_Abnormal_Conditional_Description
        '
        Me.V_Abnormal_Conditional_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.V_Abnormal_Conditional_Description, "V_Abnormal_Conditional_Description")
        Me.V_Abnormal_Conditional_Description.Name = "V_Abnormal_Conditional_Description"
        '
        'V_Value
        '
        resources.ApplyResources(Me.V_Value, "V_Value")
        Me.V_Value.Name = "V_Value"
        '
        'V_Description
        '
        resources.ApplyResources(Me.V_Description, "V_Description")
        Me.V_Description.Name = "V_Description"
        '
        'V_Default_Conditional_Value_Description
        '
        Me.V_Default_Conditional_Value_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.V_Default_Conditional_Value_Description, "V_Default_Conditional_Value_Description")
        Me.V_Default_Conditional_Value_Description.Name = "V_Default_Conditional_Value_Description"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'gbTypeAC
        '
        Me.gbTypeAC.BackColor = System.Drawing.Color.DarkGray
        Me.gbTypeAC.Controls.Add(Me.AC_Comment)
        Me.gbTypeAC.Controls.Add(Me.Label23)
        resources.ApplyResources(Me.gbTypeAC, "gbTypeAC")
        Me.gbTypeAC.Name = "gbTypeAC"
        Me.gbTypeAC.TabStop = false
        '
        'AC_Comment
        '
        Me.AC_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.AC_Comment, "AC_Comment")
        Me.AC_Comment.Name = "AC_Comment"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'gbTypeF
        '
        Me.gbTypeF.Controls.Add(Me.F_Comment)
        Me.gbTypeF.Controls.Add(Me.Label16)
        Me.gbTypeF.Controls.Add(Me.GroupBox4)
        Me.gbTypeF.Controls.Add(Me.Label8)
        Me.gbTypeF.Controls.Add(Me.Label13)
        Me.gbTypeF.Controls.Add(Me.Label11)
        Me.gbTypeF.Controls.Add(Me.F_UNIT)
        Me.gbTypeF.Controls.Add(Me.F_Formula)
        resources.ApplyResources(Me.gbTypeF, "gbTypeF")
        Me.gbTypeF.Name = "gbTypeF"
        Me.gbTypeF.TabStop = false
        '
        'F_Comment
        '
        Me.F_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.F_Comment, "F_Comment")
        Me.F_Comment.Name = "F_Comment"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.F_Conditional_Value)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.F_Conditional_Description)
        Me.GroupBox4.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = false
        '
        'F_Conditional_Value
        '
        Me.F_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.F_Conditional_Value, "F_Conditional_Value")
        Me.F_Conditional_Value.Name = "F_Conditional_Value"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'F_Conditional_Description
        '
        Me.F_Conditional_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.F_Conditional_Description, "F_Conditional_Description")
        Me.F_Conditional_Description.Name = "F_Conditional_Description"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'F_UNIT
        '
        Me.F_UNIT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.F_UNIT, "F_UNIT")
        Me.F_UNIT.Name = "F_UNIT"
        '
        'F_Formula
        '
        Me.F_Formula.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.F_Formula, "F_Formula")
        Me.F_Formula.Name = "F_Formula"
        '
        'btnSigPaste
        '
        Me.btnSigPaste.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnSigPaste, "btnSigPaste")
        Me.btnSigPaste.Name = "btnSigPaste"
        Me.btnSigPaste.UseVisualStyleBackColor = false
        '
        'btnSigCopy
        '
        resources.ApplyResources(Me.btnSigCopy, "btnSigCopy")
        Me.btnSigCopy.BackColor = System.Drawing.Color.Gainsboro
        Me.btnSigCopy.Name = "btnSigCopy"
        Me.btnSigCopy.UseVisualStyleBackColor = false
        '
        'gbTypeB
        '
        Me.gbTypeB.Controls.Add(Me.B_Comment)
        Me.gbTypeB.Controls.Add(Me.Label25)
        Me.gbTypeB.Controls.Add(Me.GroupBox13)
        Me.gbTypeB.Controls.Add(Me.B_ListView)
        Me.gbTypeB.Controls.Add(Me.B_Description)
        resources.ApplyResources(Me.gbTypeB, "gbTypeB")
        Me.gbTypeB.Name = "gbTypeB"
        Me.gbTypeB.TabStop = false
        '
        'B_Comment
        '
        Me.B_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.B_Comment, "B_Comment")
        Me.B_Comment.Name = "B_Comment"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.B_Abnormal_Conditional_Value)
        Me.GroupBox13.Controls.Add(Me.B_Abnormal_Conditional_Description)
        Me.GroupBox13.Controls.Add(Me.Label5)
        Me.GroupBox13.Controls.Add(Me.Label9)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = false
        '
        'B_Abnormal_Conditional_Value
        '
        Me.B_Abnormal_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.B_Abnormal_Conditional_Value, "B_Abnormal_Conditional_Value")
        Me.B_Abnormal_Conditional_Value.Name = "B_Abnormal_Conditional_Value"
        '
        'B_Abnormal_Conditional_Description
        '
        Me.B_Abnormal_Conditional_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.B_Abnormal_Conditional_Description, "B_Abnormal_Conditional_Description")
        Me.B_Abnormal_Conditional_Description.Name = "B_Abnormal_Conditional_Description"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'B_ListView
        '
        Me.B_ListView.AllowColumnReorder = true
        Me.B_ListView.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.B_ListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.B_ListView.DoubleClickActivation = false
        resources.ApplyResources(Me.B_ListView, "B_ListView")
        Me.B_ListView.FullRowSelect = true
        Me.B_ListView.GridLines = true
        Me.B_ListView.HideSelection = false
        Me.B_ListView.MultiSelect = false
        Me.B_ListView.Name = "B_ListView"
        Me.B_ListView.UseCompatibleStateImageBehavior = false
        Me.B_ListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        '
        'ColumnHeader9
        '
        resources.ApplyResources(Me.ColumnHeader9, "ColumnHeader9")
        '
        'ColumnHeader10
        '
        resources.ApplyResources(Me.ColumnHeader10, "ColumnHeader10")
        '
        'B_Description
        '
        resources.ApplyResources(Me.B_Description, "B_Description")
        Me.B_Description.Name = "B_Description"
        '
        'gbTypeRC
        '
        Me.gbTypeRC.Controls.Add(Me.RC_Comment)
        Me.gbTypeRC.Controls.Add(Me.Label21)
        Me.gbTypeRC.Controls.Add(Me.GroupBox6)
        Me.gbTypeRC.Controls.Add(Me.RC_Interval)
        Me.gbTypeRC.Controls.Add(Me.Label22)
        Me.gbTypeRC.Controls.Add(Me.Label19)
        Me.gbTypeRC.Controls.Add(Me.Label20)
        Me.gbTypeRC.Controls.Add(Me.RC_Unit)
        Me.gbTypeRC.Controls.Add(Me.RC_Formula)
        Me.gbTypeRC.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.gbTypeRC, "gbTypeRC")
        Me.gbTypeRC.Name = "gbTypeRC"
        Me.gbTypeRC.TabStop = false
        '
        'RC_Comment
        '
        Me.RC_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Comment, "RC_Comment")
        Me.RC_Comment.Name = "RC_Comment"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RC_Conditional_Value)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.RC_Conditional_Description)
        Me.GroupBox6.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = false
        '
        'RC_Conditional_Value
        '
        Me.RC_Conditional_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Conditional_Value, "RC_Conditional_Value")
        Me.RC_Conditional_Value.Name = "RC_Conditional_Value"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'RC_Conditional_Description
        '
        Me.RC_Conditional_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Conditional_Description, "RC_Conditional_Description")
        Me.RC_Conditional_Description.Name = "RC_Conditional_Description"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'RC_Interval
        '
        Me.RC_Interval.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Interval, "RC_Interval")
        Me.RC_Interval.Name = "RC_Interval"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'RC_Unit
        '
        Me.RC_Unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Unit, "RC_Unit")
        Me.RC_Unit.Name = "RC_Unit"
        '
        'RC_Formula
        '
        Me.RC_Formula.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.RC_Formula, "RC_Formula")
        Me.RC_Formula.Name = "RC_Formula"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Hint
        '
        Me.Hint.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Hint, "Hint")
        Me.Hint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(5,Byte),Integer), CType(CType(65,Byte),Integer), CType(CType(243,Byte),Integer))
        Me.Hint.Name = "Hint"
        '
        'Btn_Edit_Signal
        '
        Me.Btn_Edit_Signal.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.Btn_Edit_Signal, "Btn_Edit_Signal")
        Me.Btn_Edit_Signal.Name = "Btn_Edit_Signal"
        Me.Btn_Edit_Signal.UseVisualStyleBackColor = false
        '
        'gbTypeG
        '
        Me.gbTypeG.Controls.Add(Me.G_Comment)
        Me.gbTypeG.Controls.Add(Me.Label17)
        Me.gbTypeG.Controls.Add(Me.GroupBox7)
        resources.ApplyResources(Me.gbTypeG, "gbTypeG")
        Me.gbTypeG.Name = "gbTypeG"
        Me.gbTypeG.TabStop = false
        '
        'G_Comment
        '
        Me.G_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.G_Comment, "G_Comment")
        Me.G_Comment.Name = "G_Comment"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.G_Description)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = false
        '
        'G_Description
        '
        Me.G_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.G_Description, "G_Description")
        Me.G_Description.Name = "G_Description"
        '
        'BTN_DOWN
        '
        resources.ApplyResources(Me.BTN_DOWN, "BTN_DOWN")
        Me.BTN_DOWN.Name = "BTN_DOWN"
        Me.BTN_DOWN.UseVisualStyleBackColor = true
        '
        'BTN_UP
        '
        resources.ApplyResources(Me.BTN_UP, "BTN_UP")
        Me.BTN_UP.Name = "BTN_UP"
        Me.BTN_UP.UseVisualStyleBackColor = true
        '
        'List_CAN_Signal
        '
        resources.ApplyResources(Me.List_CAN_Signal, "List_CAN_Signal")
        Me.List_CAN_Signal.AllowColumnReorder = true
        Me.List_CAN_Signal.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.List_CAN_Signal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.List_CAN_Signal.DoubleClickActivation = true
        Me.List_CAN_Signal.FullRowSelect = true
        Me.List_CAN_Signal.GridLines = true
        Me.List_CAN_Signal.HideSelection = false
        Me.List_CAN_Signal.MultiSelect = false
        Me.List_CAN_Signal.Name = "List_CAN_Signal"
        Me.List_CAN_Signal.UseCompatibleStateImageBehavior = false
        Me.List_CAN_Signal.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'gbDummyBox
        '
        resources.ApplyResources(Me.gbDummyBox, "gbDummyBox")
        Me.gbDummyBox.Name = "gbDummyBox"
        Me.gbDummyBox.TabStop = false
        '
        'BTN_REMOVE_Signal
        '
        Me.BTN_REMOVE_Signal.BackColor = System.Drawing.Color.IndianRed
        resources.ApplyResources(Me.BTN_REMOVE_Signal, "BTN_REMOVE_Signal")
        Me.BTN_REMOVE_Signal.ForeColor = System.Drawing.SystemColors.Desktop
        Me.BTN_REMOVE_Signal.Name = "BTN_REMOVE_Signal"
        Me.BTN_REMOVE_Signal.UseVisualStyleBackColor = false
        '
        'BTN_Insert_Signal
        '
        Me.BTN_Insert_Signal.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.BTN_Insert_Signal, "BTN_Insert_Signal")
        Me.BTN_Insert_Signal.Name = "BTN_Insert_Signal"
        Me.BTN_Insert_Signal.UseVisualStyleBackColor = false
        '
        'NUD_Startup_Value
        '
        resources.ApplyResources(Me.NUD_Startup_Value, "NUD_Startup_Value")
        Me.NUD_Startup_Value.Name = "NUD_Startup_Value"
        Me.NUD_Startup_Value.TabStop = false
        '
        'TB_Signal_Bit_Length
        '
        resources.ApplyResources(Me.TB_Signal_Bit_Length, "TB_Signal_Bit_Length")
        Me.TB_Signal_Bit_Length.Name = "TB_Signal_Bit_Length"
        Me.TB_Signal_Bit_Length.TabStop = false
        '
        'TB_Signal_Start_Bit
        '
        resources.ApplyResources(Me.TB_Signal_Start_Bit, "TB_Signal_Start_Bit")
        Me.TB_Signal_Start_Bit.Name = "TB_Signal_Start_Bit"
        Me.TB_Signal_Start_Bit.TabStop = false
        '
        'TB_Signal_Startup_Value
        '
        resources.ApplyResources(Me.TB_Signal_Startup_Value, "TB_Signal_Startup_Value")
        Me.TB_Signal_Startup_Value.Name = "TB_Signal_Startup_Value"
        Me.TB_Signal_Startup_Value.TabStop = false
        '
        'CB_Signal_Type
        '
        resources.ApplyResources(Me.CB_Signal_Type, "CB_Signal_Type")
        Me.CB_Signal_Type.FormattingEnabled = true
        Me.CB_Signal_Type.Items.AddRange(New Object() {resources.GetString("CB_Signal_Type.Items"), resources.GetString("CB_Signal_Type.Items1"), resources.GetString("CB_Signal_Type.Items2"), resources.GetString("CB_Signal_Type.Items3"), resources.GetString("CB_Signal_Type.Items4"), resources.GetString("CB_Signal_Type.Items5"), resources.GetString("CB_Signal_Type.Items6"), resources.GetString("CB_Signal_Type.Items7")})
        Me.CB_Signal_Type.Name = "CB_Signal_Type"
        Me.CB_Signal_Type.TabStop = false
        '
        'TB_Signal_Name
        '
        resources.ApplyResources(Me.TB_Signal_Name, "TB_Signal_Name")
        Me.TB_Signal_Name.Name = "TB_Signal_Name"
        Me.TB_Signal_Name.TabStop = false
        '
        'gbTypeS
        '
        Me.gbTypeS.Controls.Add(Me.S_Comment)
        Me.gbTypeS.Controls.Add(Me.Label24)
        resources.ApplyResources(Me.gbTypeS, "gbTypeS")
        Me.gbTypeS.Name = "gbTypeS"
        Me.gbTypeS.TabStop = false
        '
        'S_Comment
        '
        Me.S_Comment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        resources.ApplyResources(Me.S_Comment, "S_Comment")
        Me.S_Comment.Name = "S_Comment"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkGray
        Me.GroupBox1.Controls.Add(Me.lb_data_notation)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Controls.Add(Me.gbControlPanel)
        Me.GroupBox1.Controls.Add(Me.TB_Project_Title)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Group_CAN_Message_Control)
        Me.GroupBox1.Controls.Add(Me.lblProjectTitle)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        '
        'lb_data_notation
        '
        Me.lb_data_notation.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.lb_data_notation, "lb_data_notation")
        Me.lb_data_notation.Name = "lb_data_notation"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ID_IS_HEX)
        Me.GroupBox2.Controls.Add(Me.DATA_IS_HEX)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = false
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = false
        Me.DataGridView1.AllowUserToDeleteRows = false
        Me.DataGridView1.AllowUserToResizeColumns = false
        Me.DataGridView1.AllowUserToResizeRows = false
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColumnHeadersVisible = false
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = true
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.RowHeadersVisible = false
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.RowTemplate.Height = 12
        Me.DataGridView1.RowTemplate.ReadOnly = true
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.TabStop = false
        '
        'Column1
        '
        Me.Column1.FillWeight = 50!
        Me.Column1.Frozen = true
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = true
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.FillWeight = 50!
        Me.Column2.Frozen = true
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = true
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.FillWeight = 50!
        Me.Column3.Frozen = true
        resources.ApplyResources(Me.Column3, "Column3")
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = true
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.FillWeight = 50!
        Me.Column4.Frozen = true
        resources.ApplyResources(Me.Column4, "Column4")
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = true
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.FillWeight = 50!
        Me.Column5.Frozen = true
        resources.ApplyResources(Me.Column5, "Column5")
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = true
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.FillWeight = 50!
        Me.Column6.Frozen = true
        resources.ApplyResources(Me.Column6, "Column6")
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = true
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.FillWeight = 50!
        Me.Column7.Frozen = true
        resources.ApplyResources(Me.Column7, "Column7")
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = true
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.FillWeight = 50!
        Me.Column8.Frozen = true
        resources.ApplyResources(Me.Column8, "Column8")
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = true
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = false
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.Group_CAN_Message_Control.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.gbControlPanel.ResumeLayout(false)
        Me.gbControlPanel.PerformLayout
        Me.gbTypeCS.ResumeLayout(false)
        Me.gbTypeCS.PerformLayout
        Me.gbTypeV.ResumeLayout(false)
        Me.gbTypeV.PerformLayout
        Me.GroupBox11.ResumeLayout(false)
        Me.GroupBox11.PerformLayout
        Me.gbTypeAC.ResumeLayout(false)
        Me.gbTypeAC.PerformLayout
        Me.gbTypeF.ResumeLayout(false)
        Me.gbTypeF.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.gbTypeB.ResumeLayout(false)
        Me.gbTypeB.PerformLayout
        Me.GroupBox13.ResumeLayout(false)
        Me.GroupBox13.PerformLayout
        Me.gbTypeRC.ResumeLayout(false)
        Me.gbTypeRC.PerformLayout
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox6.PerformLayout
        Me.gbTypeG.ResumeLayout(false)
        Me.gbTypeG.PerformLayout
        Me.GroupBox7.ResumeLayout(false)
        CType(Me.NUD_Startup_Value,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbTypeS.ResumeLayout(false)
        Me.gbTypeS.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

    End Sub
End Class
