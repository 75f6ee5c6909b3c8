<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPDFSplit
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxStartingNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxSeparator = New System.Windows.Forms.ComboBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelNumberFolders = New System.Windows.Forms.Label()
        Me.LabelNumberFiles = New System.Windows.Forms.Label()
        Me.LabelSourceFolder = New System.Windows.Forms.Label()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxFilter = New System.Windows.Forms.TextBox()
        Me.ButtonSelectFolder = New System.Windows.Forms.Button()
        Me.CheckBoxNestedFolders = New System.Windows.Forms.CheckBox()
        Me.ButtonSelectFile = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Location = New System.Drawing.Point(344, 9)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(80, 22)
        Me.ButtonHelp.TabIndex = 59
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(26, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "Label9"
        '
        'ButtonReset
        '
        Me.ButtonReset.Location = New System.Drawing.Point(128, 214)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(51, 20)
        Me.ButtonReset.TabIndex = 56
        Me.ButtonReset.Text = "Reset"
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ComboBoxSeparator)
        Me.GroupBox2.Location = New System.Drawing.Point(269, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(155, 177)
        Me.GroupBox2.TabIndex = 55
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serialized Page Files"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TextBoxStartingNumber)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 71)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(123, 84)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Serial Suffix"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Starting Number"
        '
        'TextBoxStartingNumber
        '
        Me.TextBoxStartingNumber.Location = New System.Drawing.Point(6, 35)
        Me.TextBoxStartingNumber.Name = "TextBoxStartingNumber"
        Me.TextBoxStartingNumber.Size = New System.Drawing.Size(101, 20)
        Me.TextBoxStartingNumber.TabIndex = 36
        Me.TextBoxStartingNumber.Text = "0001"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Optional Serial Separator"
        '
        'ComboBoxSeparator
        '
        Me.ComboBoxSeparator.FormattingEnabled = True
        Me.ComboBoxSeparator.Location = New System.Drawing.Point(17, 44)
        Me.ComboBoxSeparator.Name = "ComboBoxSeparator"
        Me.ComboBoxSeparator.Size = New System.Drawing.Size(123, 21)
        Me.ComboBoxSeparator.TabIndex = 30
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(355, 370)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 22)
        Me.ButtonClose.TabIndex = 54
        Me.ButtonClose.Text = "Cancel"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.LabelNumberFolders)
        Me.GroupBox1.Controls.Add(Me.LabelNumberFiles)
        Me.GroupBox1.Controls.Add(Me.LabelSourceFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 252)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(291, 86)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Source"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Number Folders:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Number of Files:"
        '
        'LabelNumberFolders
        '
        Me.LabelNumberFolders.AutoSize = True
        Me.LabelNumberFolders.Location = New System.Drawing.Point(93, 62)
        Me.LabelNumberFolders.Name = "LabelNumberFolders"
        Me.LabelNumberFolders.Size = New System.Drawing.Size(13, 13)
        Me.LabelNumberFolders.TabIndex = 10
        Me.LabelNumberFolders.Text = "0"
        '
        'LabelNumberFiles
        '
        Me.LabelNumberFiles.AutoSize = True
        Me.LabelNumberFiles.Location = New System.Drawing.Point(93, 39)
        Me.LabelNumberFiles.Name = "LabelNumberFiles"
        Me.LabelNumberFiles.Size = New System.Drawing.Size(13, 13)
        Me.LabelNumberFiles.TabIndex = 9
        Me.LabelNumberFiles.Text = "0"
        '
        'LabelSourceFolder
        '
        Me.LabelSourceFolder.AutoSize = True
        Me.LabelSourceFolder.Location = New System.Drawing.Point(6, 16)
        Me.LabelSourceFolder.Name = "LabelSourceFolder"
        Me.LabelSourceFolder.Size = New System.Drawing.Size(39, 13)
        Me.LabelSourceFolder.TabIndex = 7
        Me.LabelSourceFolder.Text = "Folder:"
        '
        'ButtonStop
        '
        Me.ButtonStop.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(25, 370)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(64, 22)
        Me.ButtonStop.TabIndex = 46
        Me.ButtonStop.Text = "STOP"
        Me.ButtonStop.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(269, 370)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonOK.TabIndex = 45
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 174)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Filter"
        '
        'TextBoxFilter
        '
        Me.TextBoxFilter.Location = New System.Drawing.Point(26, 191)
        Me.TextBoxFilter.Name = "TextBoxFilter"
        Me.TextBoxFilter.Size = New System.Drawing.Size(154, 20)
        Me.TextBoxFilter.TabIndex = 43
        Me.TextBoxFilter.Text = "*.pdf"
        '
        'ButtonSelectFolder
        '
        Me.ButtonSelectFolder.Location = New System.Drawing.Point(25, 110)
        Me.ButtonSelectFolder.Name = "ButtonSelectFolder"
        Me.ButtonSelectFolder.Size = New System.Drawing.Size(154, 29)
        Me.ButtonSelectFolder.TabIndex = 42
        Me.ButtonSelectFolder.Text = "Select Folder"
        Me.ButtonSelectFolder.UseVisualStyleBackColor = True
        '
        'CheckBoxNestedFolders
        '
        Me.CheckBoxNestedFolders.AutoSize = True
        Me.CheckBoxNestedFolders.Location = New System.Drawing.Point(28, 143)
        Me.CheckBoxNestedFolders.Name = "CheckBoxNestedFolders"
        Me.CheckBoxNestedFolders.Size = New System.Drawing.Size(151, 17)
        Me.CheckBoxNestedFolders.TabIndex = 41
        Me.CheckBoxNestedFolders.Text = "Include Nested Subfolders"
        Me.CheckBoxNestedFolders.UseVisualStyleBackColor = True
        '
        'ButtonSelectFile
        '
        Me.ButtonSelectFile.Location = New System.Drawing.Point(26, 58)
        Me.ButtonSelectFile.Name = "ButtonSelectFile"
        Me.ButtonSelectFile.Size = New System.Drawing.Size(154, 30)
        Me.ButtonSelectFile.TabIndex = 40
        Me.ButtonSelectFile.Text = "Select File(s)"
        Me.ButtonSelectFile.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1, Me.ToolStripProgressBar2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 398)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(455, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 60
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(105, 17)
        Me.ToolStripStatusLabel1.Text = "www.pdftools.example"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        Me.ToolStripProgressBar2.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar2.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(90, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "or"
        '
        'FormPDFSplit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 420)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxFilter)
        Me.Controls.Add(Me.ButtonSelectFolder)
        Me.Controls.Add(Me.CheckBoxNestedFolders)
        Me.Controls.Add(Me.ButtonSelectFile)
        Me.Name = "FormPDFSplit"
        Me.Text = "Form1"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxStartingNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelNumberFolders As System.Windows.Forms.Label
    Friend WithEvents LabelNumberFiles As System.Windows.Forms.Label
    Friend WithEvents LabelSourceFolder As System.Windows.Forms.Label
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFilter As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSelectFolder As System.Windows.Forms.Button
    Friend WithEvents CheckBoxNestedFolders As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSelectFile As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripProgressBar2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

End Class
