Imports Microsoft.Win32
Imports System.Windows.Forms.Form
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Settings))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TaskContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultFolderPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DefaultFolderName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DefaultFileAddString = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SaveSeq = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DefaultImageType = New System.Windows.Forms.ComboBox()
        Me.AcceptBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.OpenFolderBrwDiagBtn = New System.Windows.Forms.Button()
        Me.DefaultNotifFlag = New System.Windows.Forms.CheckBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CustomHotKey1 = New System.Windows.Forms.TextBox()
        Me.CustomHotKey2 = New System.Windows.Forms.TextBox()
        Me.CustomHotKey3 = New System.Windows.Forms.TextBox()
        Me.OverwriteFlag = New System.Windows.Forms.CheckBox()
        Me.CustomHotKey4 = New System.Windows.Forms.TextBox()
        Me.SeqResetDefaultCheck = New System.Windows.Forms.CheckBox()
        Me.DefaultNotifSound = New System.Windows.Forms.CheckBox()
        Me.HK1Radio2 = New System.Windows.Forms.RadioButton()
        Me.HK2Radio2 = New System.Windows.Forms.RadioButton()
        Me.HK3Radio2 = New System.Windows.Forms.RadioButton()
        Me.HK4Radio2 = New System.Windows.Forms.RadioButton()
        Me.DefaultAddFolderName = New System.Windows.Forms.CheckBox()
        Me.CBCopyCheck = New System.Windows.Forms.CheckBox()
        Me.AutoNumber = New System.Windows.Forms.CheckBox()
        Me.CBIncCursor = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.HK1Radio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.HK2Radio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.HK3Radio1 = New System.Windows.Forms.RadioButton()
        Me.HotkeyChgBtn = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.HK4Radio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TaskContextMenu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.TaskContextMenu
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        '
        'TaskContextMenu
        '
        Me.TaskContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSetting, Me.ToolStripSeparator1, Me.ExitMenu})
        Me.TaskContextMenu.Name = "TaskContextMenu"
        resources.ApplyResources(Me.TaskContextMenu, "TaskContextMenu")
        '
        'OpenSetting
        '
        Me.OpenSetting.Name = "OpenSetting"
        resources.ApplyResources(Me.OpenSetting, "OpenSetting")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ExitMenu
        '
        resources.ApplyResources(Me.ExitMenu, "ExitMenu")
        Me.ExitMenu.Name = "ExitMenu"
        '
        'DefaultFolderPath
        '
        resources.ApplyResources(Me.DefaultFolderPath, "DefaultFolderPath")
        Me.DefaultFolderPath.Name = "DefaultFolderPath"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DefaultFolderName
        '
        resources.ApplyResources(Me.DefaultFolderName, "DefaultFolderName")
        Me.DefaultFolderName.Name = "DefaultFolderName"
        Me.ToolTip.SetToolTip(Me.DefaultFolderName, resources.GetString("DefaultFolderName.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'DefaultFileAddString
        '
        resources.ApplyResources(Me.DefaultFileAddString, "DefaultFileAddString")
        Me.DefaultFileAddString.Name = "DefaultFileAddString"
        Me.ToolTip.SetToolTip(Me.DefaultFileAddString, resources.GetString("DefaultFileAddString.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'SaveSeq
        '
        resources.ApplyResources(Me.SaveSeq, "SaveSeq")
        Me.SaveSeq.Name = "SaveSeq"
        Me.ToolTip.SetToolTip(Me.SaveSeq, resources.GetString("SaveSeq.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'DefaultImageType
        '
        Me.DefaultImageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultImageType.FormattingEnabled = True
        Me.DefaultImageType.Items.AddRange(New Object() {resources.GetString("DefaultImageType.Items"), resources.GetString("DefaultImageType.Items1"), resources.GetString("DefaultImageType.Items2")})
        resources.ApplyResources(Me.DefaultImageType, "DefaultImageType")
        Me.DefaultImageType.Name = "DefaultImageType"
        Me.ToolTip.SetToolTip(Me.DefaultImageType, resources.GetString("DefaultImageType.ToolTip"))
        '
        'AcceptBtn
        '
        resources.ApplyResources(Me.AcceptBtn, "AcceptBtn")
        Me.AcceptBtn.Name = "AcceptBtn"
        Me.AcceptBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.OkBtn, "OkBtn")
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'OpenFolderBrwDiagBtn
        '
        Me.OpenFolderBrwDiagBtn.Image = My.Resources.Resources.ic_folder_open_black_18dp
        resources.ApplyResources(Me.OpenFolderBrwDiagBtn, "OpenFolderBrwDiagBtn")
        Me.OpenFolderBrwDiagBtn.Name = "OpenFolderBrwDiagBtn"
        Me.ToolTip.SetToolTip(Me.OpenFolderBrwDiagBtn, resources.GetString("OpenFolderBrwDiagBtn.ToolTip"))
        Me.OpenFolderBrwDiagBtn.UseVisualStyleBackColor = True
        '
        'DefaultNotifFlag
        '
        resources.ApplyResources(Me.DefaultNotifFlag, "DefaultNotifFlag")
        Me.DefaultNotifFlag.Checked = True
        Me.DefaultNotifFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DefaultNotifFlag.Name = "DefaultNotifFlag"
        Me.ToolTip.SetToolTip(Me.DefaultNotifFlag, resources.GetString("DefaultNotifFlag.ToolTip"))
        Me.DefaultNotifFlag.UseVisualStyleBackColor = True
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 3000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        '
        'CustomHotKey1
        '
        resources.ApplyResources(Me.CustomHotKey1, "CustomHotKey1")
        Me.CustomHotKey1.Name = "CustomHotKey1"
        Me.CustomHotKey1.ReadOnly = True
        Me.ToolTip.SetToolTip(Me.CustomHotKey1, resources.GetString("CustomHotKey1.ToolTip"))
        '
        'CustomHotKey2
        '
        resources.ApplyResources(Me.CustomHotKey2, "CustomHotKey2")
        Me.CustomHotKey2.Name = "CustomHotKey2"
        Me.CustomHotKey2.ReadOnly = True
        Me.ToolTip.SetToolTip(Me.CustomHotKey2, resources.GetString("CustomHotKey2.ToolTip"))
        '
        'CustomHotKey3
        '
        resources.ApplyResources(Me.CustomHotKey3, "CustomHotKey3")
        Me.CustomHotKey3.Name = "CustomHotKey3"
        Me.CustomHotKey3.ReadOnly = True
        Me.ToolTip.SetToolTip(Me.CustomHotKey3, resources.GetString("CustomHotKey3.ToolTip"))
        '
        'OverwriteFlag
        '
        resources.ApplyResources(Me.OverwriteFlag, "OverwriteFlag")
        Me.OverwriteFlag.Checked = True
        Me.OverwriteFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OverwriteFlag.Name = "OverwriteFlag"
        Me.ToolTip.SetToolTip(Me.OverwriteFlag, resources.GetString("OverwriteFlag.ToolTip"))
        Me.OverwriteFlag.UseVisualStyleBackColor = True
        '
        'CustomHotKey4
        '
        resources.ApplyResources(Me.CustomHotKey4, "CustomHotKey4")
        Me.CustomHotKey4.Name = "CustomHotKey4"
        Me.CustomHotKey4.ReadOnly = True
        Me.ToolTip.SetToolTip(Me.CustomHotKey4, resources.GetString("CustomHotKey4.ToolTip"))
        '
        'SeqResetDefaultCheck
        '
        resources.ApplyResources(Me.SeqResetDefaultCheck, "SeqResetDefaultCheck")
        Me.SeqResetDefaultCheck.Checked = True
        Me.SeqResetDefaultCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SeqResetDefaultCheck.Name = "SeqResetDefaultCheck"
        Me.ToolTip.SetToolTip(Me.SeqResetDefaultCheck, resources.GetString("SeqResetDefaultCheck.ToolTip"))
        Me.SeqResetDefaultCheck.UseVisualStyleBackColor = True
        '
        'DefaultNotifSound
        '
        resources.ApplyResources(Me.DefaultNotifSound, "DefaultNotifSound")
        Me.DefaultNotifSound.Checked = True
        Me.DefaultNotifSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DefaultNotifSound.Name = "DefaultNotifSound"
        Me.ToolTip.SetToolTip(Me.DefaultNotifSound, resources.GetString("DefaultNotifSound.ToolTip"))
        Me.DefaultNotifSound.UseVisualStyleBackColor = True
        '
        'HK1Radio2
        '
        resources.ApplyResources(Me.HK1Radio2, "HK1Radio2")
        Me.HK1Radio2.Name = "HK1Radio2"
        Me.ToolTip.SetToolTip(Me.HK1Radio2, resources.GetString("HK1Radio2.ToolTip"))
        Me.HK1Radio2.UseVisualStyleBackColor = True
        '
        'HK2Radio2
        '
        resources.ApplyResources(Me.HK2Radio2, "HK2Radio2")
        Me.HK2Radio2.Name = "HK2Radio2"
        Me.ToolTip.SetToolTip(Me.HK2Radio2, resources.GetString("HK2Radio2.ToolTip"))
        Me.HK2Radio2.UseVisualStyleBackColor = True
        '
        'HK3Radio2
        '
        resources.ApplyResources(Me.HK3Radio2, "HK3Radio2")
        Me.HK3Radio2.Name = "HK3Radio2"
        Me.ToolTip.SetToolTip(Me.HK3Radio2, resources.GetString("HK3Radio2.ToolTip"))
        Me.HK3Radio2.UseVisualStyleBackColor = True
        '
        'HK4Radio2
        '
        resources.ApplyResources(Me.HK4Radio2, "HK4Radio2")
        Me.HK4Radio2.Name = "HK4Radio2"
        Me.ToolTip.SetToolTip(Me.HK4Radio2, resources.GetString("HK4Radio2.ToolTip"))
        Me.HK4Radio2.UseVisualStyleBackColor = True
        '
        'DefaultAddFolderName
        '
        resources.ApplyResources(Me.DefaultAddFolderName, "DefaultAddFolderName")
        Me.DefaultAddFolderName.Checked = True
        Me.DefaultAddFolderName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DefaultAddFolderName.Name = "DefaultAddFolderName"
        Me.ToolTip.SetToolTip(Me.DefaultAddFolderName, resources.GetString("DefaultAddFolderName.ToolTip"))
        Me.DefaultAddFolderName.UseVisualStyleBackColor = True
        '
        'CBCopyCheck
        '
        resources.ApplyResources(Me.CBCopyCheck, "CBCopyCheck")
        Me.CBCopyCheck.Name = "CBCopyCheck"
        Me.ToolTip.SetToolTip(Me.CBCopyCheck, resources.GetString("CBCopyCheck.ToolTip"))
        Me.CBCopyCheck.UseVisualStyleBackColor = True
        '
        'AutoNumber
        '
        resources.ApplyResources(Me.AutoNumber, "AutoNumber")
        Me.AutoNumber.Name = "AutoNumber"
        Me.ToolTip.SetToolTip(Me.AutoNumber, resources.GetString("AutoNumber.ToolTip"))
        Me.AutoNumber.UseVisualStyleBackColor = True
        '
        'CBIncCursor
        '
        resources.ApplyResources(Me.CBIncCursor, "CBIncCursor")
        Me.CBIncCursor.Name = "CBIncCursor"
        Me.ToolTip.SetToolTip(Me.CBIncCursor, resources.GetString("CBIncCursor.ToolTip"))
        Me.CBIncCursor.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CustomHotKey1)
        Me.GroupBox1.Controls.Add(Me.HK1Radio2)
        Me.GroupBox1.Controls.Add(Me.HK1Radio1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'HK1Radio1
        '
        resources.ApplyResources(Me.HK1Radio1, "HK1Radio1")
        Me.HK1Radio1.Checked = True
        Me.HK1Radio1.Name = "HK1Radio1"
        Me.HK1Radio1.TabStop = True
        Me.HK1Radio1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CustomHotKey2)
        Me.GroupBox2.Controls.Add(Me.HK2Radio2)
        Me.GroupBox2.Controls.Add(Me.HK2Radio1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'HK2Radio1
        '
        resources.ApplyResources(Me.HK2Radio1, "HK2Radio1")
        Me.HK2Radio1.Checked = True
        Me.HK2Radio1.Name = "HK2Radio1"
        Me.HK2Radio1.TabStop = True
        Me.HK2Radio1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CustomHotKey3)
        Me.GroupBox3.Controls.Add(Me.HK3Radio2)
        Me.GroupBox3.Controls.Add(Me.HK3Radio1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'HK3Radio1
        '
        resources.ApplyResources(Me.HK3Radio1, "HK3Radio1")
        Me.HK3Radio1.Checked = True
        Me.HK3Radio1.Name = "HK3Radio1"
        Me.HK3Radio1.TabStop = True
        Me.HK3Radio1.UseVisualStyleBackColor = True
        '
        'HotkeyChgBtn
        '
        resources.ApplyResources(Me.HotkeyChgBtn, "HotkeyChgBtn")
        Me.HotkeyChgBtn.Name = "HotkeyChgBtn"
        Me.HotkeyChgBtn.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CustomHotKey4)
        Me.GroupBox4.Controls.Add(Me.HK4Radio2)
        Me.GroupBox4.Controls.Add(Me.HK4Radio1)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'HK4Radio1
        '
        resources.ApplyResources(Me.HK4Radio1, "HK4Radio1")
        Me.HK4Radio1.Checked = True
        Me.HK4Radio1.Name = "HK4Radio1"
        Me.HK4Radio1.TabStop = True
        Me.HK4Radio1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.SeqResetDefaultCheck)
        Me.GroupBox5.Controls.Add(Me.OverwriteFlag)
        Me.GroupBox5.Controls.Add(Me.DefaultNotifFlag)
        Me.GroupBox5.Controls.Add(Me.DefaultNotifSound)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Settings
        '
        Me.AcceptButton = Me.OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelBtn
        Me.Controls.Add(Me.CBIncCursor)
        Me.Controls.Add(Me.AutoNumber)
        Me.Controls.Add(Me.CBCopyCheck)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.DefaultAddFolderName)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.HotkeyChgBtn)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.AcceptBtn)
        Me.Controls.Add(Me.DefaultImageType)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.SaveSeq)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DefaultFileAddString)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DefaultFolderName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OpenFolderBrwDiagBtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DefaultFolderPath)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TaskContextMenu.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents TaskContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFolderBrwDiagBtn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DefaultFileAddString As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SaveSeq As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DefaultImageType As System.Windows.Forms.ComboBox
    Friend WithEvents AcceptBtn As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents DefaultFolderName As System.Windows.Forms.TextBox
    Friend WithEvents DefaultNotifFlag As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents DefaultNotifSound As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents HK1Radio2 As System.Windows.Forms.RadioButton
    Friend WithEvents HK1Radio1 As System.Windows.Forms.RadioButton
    Friend WithEvents CustomHotKey1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomHotKey2 As System.Windows.Forms.TextBox
    Friend WithEvents HK2Radio2 As System.Windows.Forms.RadioButton
    Friend WithEvents HK2Radio1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomHotKey3 As System.Windows.Forms.TextBox
    Friend WithEvents HK3Radio2 As System.Windows.Forms.RadioButton
    Friend WithEvents HK3Radio1 As System.Windows.Forms.RadioButton
    Friend WithEvents HotkeyChgBtn As System.Windows.Forms.Button
    Friend WithEvents OverwriteFlag As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomHotKey4 As System.Windows.Forms.TextBox
    Friend WithEvents HK4Radio2 As System.Windows.Forms.RadioButton
    Friend WithEvents HK4Radio1 As System.Windows.Forms.RadioButton
    Friend WithEvents DefaultAddFolderName As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SeqResetDefaultCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CBCopyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AutoNumber As System.Windows.Forms.CheckBox
    Friend WithEvents CBIncCursor As System.Windows.Forms.CheckBox

End Class
