<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonFilters As System.Windows.Forms.Button
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelConvertNumberFolders As System.Windows.Forms.Label
    Friend WithEvents LabelConvertNumberFiles As System.Windows.Forms.Label
    Friend WithEvents LabelConvertSourceFolder As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ButtonConvertStop As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxConvertFilter As System.Windows.Forms.TextBox
    Friend WithEvents ButtonConvertOK As System.Windows.Forms.Button
    Friend WithEvents CheckBoxConvertSubfolders As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonConvertAllFiles2 As System.Windows.Forms.Button
    Friend WithEvents ButtonConvertSelectedFiles As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDeleteFiles As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonErrorLog As System.Windows.Forms.Button
    Friend WithEvents LabelErrors As System.Windows.Forms.Label
    Friend WithEvents TextBoxErrors As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxErrorList As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBoxPDFType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ButtonFilters = New System.Windows.Forms.Button()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.LabelConvertNumberFolders = New System.Windows.Forms.Label()
        Me.LabelConvertNumberFiles = New System.Windows.Forms.Label()
        Me.LabelConvertSourceFolder = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ButtonConvertStop = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxConvertFilter = New System.Windows.Forms.TextBox()
        Me.ButtonConvertOK = New System.Windows.Forms.Button()
        Me.CheckBoxConvertSubfolders = New System.Windows.Forms.CheckBox()
        Me.ButtonConvertAllFiles2 = New System.Windows.Forms.Button()
        Me.ButtonConvertSelectedFiles = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.CheckBoxDeleteFiles = New System.Windows.Forms.CheckBox()
        Me.ButtonErrorLog = New System.Windows.Forms.Button()
        Me.LabelErrors = New System.Windows.Forms.Label()
        Me.TextBoxErrors = New System.Windows.Forms.TextBox()
        Me.CheckBoxErrorList = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBoxPDFType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox18.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonFilters
        '
        Me.ButtonFilters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonFilters.Location = New System.Drawing.Point(133, 192)
        Me.ButtonFilters.Name = "ButtonFilters"
        Me.ButtonFilters.Size = New System.Drawing.Size(48, 18)
        Me.ButtonFilters.TabIndex = 43
        Me.ButtonFilters.Text = "Reset"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.LabelConvertNumberFolders)
        Me.GroupBox18.Controls.Add(Me.LabelConvertNumberFiles)
        Me.GroupBox18.Controls.Add(Me.LabelConvertSourceFolder)
        Me.GroupBox18.Controls.Add(Me.Label11)
        Me.GroupBox18.Controls.Add(Me.Label12)
        Me.GroupBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox18.Location = New System.Drawing.Point(204, 54)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(233, 72)
        Me.GroupBox18.TabIndex = 42
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Source"
        '
        'LabelConvertNumberFolders
        '
        Me.LabelConvertNumberFolders.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelConvertNumberFolders.Location = New System.Drawing.Point(96, 48)
        Me.LabelConvertNumberFolders.Name = "LabelConvertNumberFolders"
        Me.LabelConvertNumberFolders.Size = New System.Drawing.Size(40, 16)
        Me.LabelConvertNumberFolders.TabIndex = 31
        '
        'LabelConvertNumberFiles
        '
        Me.LabelConvertNumberFiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelConvertNumberFiles.Location = New System.Drawing.Point(96, 32)
        Me.LabelConvertNumberFiles.Name = "LabelConvertNumberFiles"
        Me.LabelConvertNumberFiles.Size = New System.Drawing.Size(40, 16)
        Me.LabelConvertNumberFiles.TabIndex = 30
        '
        'LabelConvertSourceFolder
        '
        Me.LabelConvertSourceFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelConvertSourceFolder.Location = New System.Drawing.Point(8, 16)
        Me.LabelConvertSourceFolder.Name = "LabelConvertSourceFolder"
        Me.LabelConvertSourceFolder.Size = New System.Drawing.Size(219, 14)
        Me.LabelConvertSourceFolder.TabIndex = 29
        Me.LabelConvertSourceFolder.Text = "Folder:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Number Folders:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Number of Files:"
        '
        'ButtonConvertStop
        '
        Me.ButtonConvertStop.Enabled = False
        Me.ButtonConvertStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonConvertStop.Location = New System.Drawing.Point(21, 311)
        Me.ButtonConvertStop.Name = "ButtonConvertStop"
        Me.ButtonConvertStop.Size = New System.Drawing.Size(80, 22)
        Me.ButtonConvertStop.TabIndex = 41
        Me.ButtonConvertStop.Text = "Stop"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(18, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Filter"
        '
        'TextBoxConvertFilter
        '
        Me.TextBoxConvertFilter.Location = New System.Drawing.Point(21, 169)
        Me.TextBoxConvertFilter.Name = "TextBoxConvertFilter"
        Me.TextBoxConvertFilter.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxConvertFilter.TabIndex = 39
        Me.TextBoxConvertFilter.Text = "*.pdf"
        '
        'ButtonConvertOK
        '
        Me.ButtonConvertOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonConvertOK.Location = New System.Drawing.Point(257, 311)
        Me.ButtonConvertOK.Name = "ButtonConvertOK"
        Me.ButtonConvertOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonConvertOK.TabIndex = 38
        Me.ButtonConvertOK.Text = "OK"
        '
        'CheckBoxConvertSubfolders
        '
        Me.CheckBoxConvertSubfolders.Location = New System.Drawing.Point(21, 128)
        Me.CheckBoxConvertSubfolders.Name = "CheckBoxConvertSubfolders"
        Me.CheckBoxConvertSubfolders.Size = New System.Drawing.Size(160, 16)
        Me.CheckBoxConvertSubfolders.TabIndex = 37
        Me.CheckBoxConvertSubfolders.Text = "Include Nested Subfolders"
        '
        'ButtonConvertAllFiles2
        '
        Me.ButtonConvertAllFiles2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonConvertAllFiles2.Location = New System.Drawing.Point(21, 103)
        Me.ButtonConvertAllFiles2.Name = "ButtonConvertAllFiles2"
        Me.ButtonConvertAllFiles2.Size = New System.Drawing.Size(160, 24)
        Me.ButtonConvertAllFiles2.TabIndex = 36
        Me.ButtonConvertAllFiles2.Text = "Select All Files in Folder"
        '
        'ButtonConvertSelectedFiles
        '
        Me.ButtonConvertSelectedFiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonConvertSelectedFiles.Location = New System.Drawing.Point(21, 59)
        Me.ButtonConvertSelectedFiles.Name = "ButtonConvertSelectedFiles"
        Me.ButtonConvertSelectedFiles.Size = New System.Drawing.Size(160, 24)
        Me.ButtonConvertSelectedFiles.TabIndex = 35
        Me.ButtonConvertSelectedFiles.Text = "Select Individual File(s)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 345)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(449, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 45
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Label1"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(357, 311)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 22)
        Me.ButtonCancel.TabIndex = 47
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Location = New System.Drawing.Point(357, 9)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(80, 22)
        Me.ButtonHelp.TabIndex = 48
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'CheckBoxDeleteFiles
        '
        Me.CheckBoxDeleteFiles.AutoSize = True
        Me.CheckBoxDeleteFiles.Location = New System.Drawing.Point(21, 275)
        Me.CheckBoxDeleteFiles.Name = "CheckBoxDeleteFiles"
        Me.CheckBoxDeleteFiles.Size = New System.Drawing.Size(191, 30)
        Me.CheckBoxDeleteFiles.TabIndex = 49
        Me.CheckBoxDeleteFiles.Text = "Delete source files after processing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Make sure you have backup)"
        Me.CheckBoxDeleteFiles.UseVisualStyleBackColor = True
        Me.CheckBoxDeleteFiles.Visible = False
        '
        'ButtonErrorLog
        '
        Me.ButtonErrorLog.Enabled = False
        Me.ButtonErrorLog.Location = New System.Drawing.Point(104, 50)
        Me.ButtonErrorLog.Name = "ButtonErrorLog"
        Me.ButtonErrorLog.Size = New System.Drawing.Size(62, 22)
        Me.ButtonErrorLog.TabIndex = 53
        Me.ButtonErrorLog.Text = "Error Log"
        Me.ButtonErrorLog.UseVisualStyleBackColor = True
        '
        'LabelErrors
        '
        Me.LabelErrors.AutoSize = True
        Me.LabelErrors.Enabled = False
        Me.LabelErrors.Location = New System.Drawing.Point(6, 55)
        Me.LabelErrors.Name = "LabelErrors"
        Me.LabelErrors.Size = New System.Drawing.Size(37, 13)
        Me.LabelErrors.TabIndex = 52
        Me.LabelErrors.Text = "Errors:"
        '
        'TextBoxErrors
        '
        Me.TextBoxErrors.Enabled = False
        Me.TextBoxErrors.Location = New System.Drawing.Point(46, 50)
        Me.TextBoxErrors.Name = "TextBoxErrors"
        Me.TextBoxErrors.Size = New System.Drawing.Size(34, 20)
        Me.TextBoxErrors.TabIndex = 51
        Me.TextBoxErrors.Text = "0"
        '
        'CheckBoxErrorList
        '
        Me.CheckBoxErrorList.AutoSize = True
        Me.CheckBoxErrorList.Location = New System.Drawing.Point(6, 16)
        Me.CheckBoxErrorList.Name = "CheckBoxErrorList"
        Me.CheckBoxErrorList.Size = New System.Drawing.Size(160, 30)
        Me.CheckBoxErrorList.TabIndex = 50
        Me.CheckBoxErrorList.Text = "Do not show error messages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Create Error Log"
        Me.CheckBoxErrorList.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxErrorList)
        Me.GroupBox1.Controls.Add(Me.ButtonErrorLog)
        Me.GroupBox1.Controls.Add(Me.LabelErrors)
        Me.GroupBox1.Controls.Add(Me.TextBoxErrors)
        Me.GroupBox1.Location = New System.Drawing.Point(204, 132)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(233, 80)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Error Log"
        '
        'ComboBoxPDFType
        '
        Me.ComboBoxPDFType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPDFType.FormattingEnabled = True
        Me.ComboBoxPDFType.Location = New System.Drawing.Point(204, 235)
        Me.ComboBoxPDFType.Name = "ComboBoxPDFType"
        Me.ComboBoxPDFType.Size = New System.Drawing.Size(233, 21)
        Me.ComboBoxPDFType.TabIndex = 56
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(201, 219)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "PDF Type:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(94, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "or"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(449, 367)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxPDFType)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBoxDeleteFiles)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonFilters)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.ButtonConvertStop)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxConvertFilter)
        Me.Controls.Add(Me.ButtonConvertOK)
        Me.Controls.Add(Me.CheckBoxConvertSubfolders)
        Me.Controls.Add(Me.ButtonConvertAllFiles2)
        Me.Controls.Add(Me.ButtonConvertSelectedFiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox18.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
