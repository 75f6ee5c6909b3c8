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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ButtonSelectFile = New System.Windows.Forms.Button
        Me.CheckBoxNestedFolders = New System.Windows.Forms.CheckBox
        Me.ButtonSelectFolder = New System.Windows.Forms.Button
        Me.TextBoxFilter = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ButtonStop = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar
        Me.ComboBoxGraphicsFormat = New System.Windows.Forms.ComboBox
        Me.ComboBoxTIFFCompression = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBoxResolution = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LabelNumberFolders = New System.Windows.Forms.Label
        Me.LabelNumberFiles = New System.Windows.Forms.Label
        Me.LabelSourceFolder = New System.Windows.Forms.Label
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBoxIncludeSerialAlways = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxStartingNumber = New System.Windows.Forms.TextBox
        Me.CheckBoxSerialize = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxSeparator = New System.Windows.Forms.ComboBox
        Me.ButtonReset = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ButtonHelp = New System.Windows.Forms.Button
        Me.CheckBoxErrorList = New System.Windows.Forms.CheckBox
        Me.TextBoxErrors = New System.Windows.Forms.TextBox
        Me.LabelErrors = New System.Windows.Forms.Label
        Me.ButtonErrorLog = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBoxFitA4 = New System.Windows.Forms.CheckBox
        Me.TextBoxFixedWidth = New System.Windows.Forms.TextBox
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSelectFile
        '
        Me.ButtonSelectFile.Location = New System.Drawing.Point(21, 58)
        Me.ButtonSelectFile.Name = "ButtonSelectFile"
        Me.ButtonSelectFile.Size = New System.Drawing.Size(154, 30)
        Me.ButtonSelectFile.TabIndex = 0
        Me.ButtonSelectFile.Text = "Select File(s)"
        Me.ButtonSelectFile.UseVisualStyleBackColor = True
        '
        'CheckBoxNestedFolders
        '
        Me.CheckBoxNestedFolders.AutoSize = True
        Me.CheckBoxNestedFolders.Location = New System.Drawing.Point(21, 138)
        Me.CheckBoxNestedFolders.Name = "CheckBoxNestedFolders"
        Me.CheckBoxNestedFolders.Size = New System.Drawing.Size(151, 17)
        Me.CheckBoxNestedFolders.TabIndex = 1
        Me.CheckBoxNestedFolders.Text = "Include Nested Subfolders"
        Me.CheckBoxNestedFolders.UseVisualStyleBackColor = True
        '
        'ButtonSelectFolder
        '
        Me.ButtonSelectFolder.Location = New System.Drawing.Point(21, 108)
        Me.ButtonSelectFolder.Name = "ButtonSelectFolder"
        Me.ButtonSelectFolder.Size = New System.Drawing.Size(154, 28)
        Me.ButtonSelectFolder.TabIndex = 2
        Me.ButtonSelectFolder.Text = "Select Folder"
        Me.ButtonSelectFolder.UseVisualStyleBackColor = True
        '
        'TextBoxFilter
        '
        Me.TextBoxFilter.Location = New System.Drawing.Point(21, 191)
        Me.TextBoxFilter.Name = "TextBoxFilter"
        Me.TextBoxFilter.Size = New System.Drawing.Size(154, 20)
        Me.TextBoxFilter.TabIndex = 3
        Me.TextBoxFilter.Text = "*.pdf"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 174)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Filter"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(389, 346)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonStop
        '
        Me.ButtonStop.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(21, 346)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(64, 22)
        Me.ButtonStop.TabIndex = 9
        Me.ButtonStop.Text = "STOP"
        Me.ButtonStop.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1, Me.ToolStripProgressBar2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 377)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(569, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(105, 17)
        Me.ToolStripStatusLabel1.Text = "www.examplevendor.example"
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
        'ComboBoxGraphicsFormat
        '
        Me.ComboBoxGraphicsFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGraphicsFormat.FormattingEnabled = True
        Me.ComboBoxGraphicsFormat.Location = New System.Drawing.Point(209, 67)
        Me.ComboBoxGraphicsFormat.Name = "ComboBoxGraphicsFormat"
        Me.ComboBoxGraphicsFormat.Size = New System.Drawing.Size(164, 21)
        Me.ComboBoxGraphicsFormat.TabIndex = 18
        '
        'ComboBoxTIFFCompression
        '
        Me.ComboBoxTIFFCompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTIFFCompression.FormattingEnabled = True
        Me.ComboBoxTIFFCompression.Location = New System.Drawing.Point(210, 123)
        Me.ComboBoxTIFFCompression.Name = "ComboBoxTIFFCompression"
        Me.ComboBoxTIFFCompression.Size = New System.Drawing.Size(163, 21)
        Me.ComboBoxTIFFCompression.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Tiff Compression"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(207, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Graphics Format"
        '
        'ComboBoxResolution
        '
        Me.ComboBoxResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxResolution.FormattingEnabled = True
        Me.ComboBoxResolution.Location = New System.Drawing.Point(212, 174)
        Me.ComboBoxResolution.Name = "ComboBoxResolution"
        Me.ComboBoxResolution.Size = New System.Drawing.Size(161, 21)
        Me.ComboBoxResolution.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(209, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Resolution"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.LabelNumberFolders)
        Me.GroupBox1.Controls.Add(Me.LabelNumberFiles)
        Me.GroupBox1.Controls.Add(Me.LabelSourceFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(339, 246)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 86)
        Me.GroupBox1.TabIndex = 27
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
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(475, 346)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 22)
        Me.ButtonClose.TabIndex = 28
        Me.ButtonClose.Text = "Cancel"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBoxSerialize)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ComboBoxSeparator)
        Me.GroupBox2.Location = New System.Drawing.Point(400, 54)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(155, 177)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serialized Page Files"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(121, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 18)
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBoxIncludeSerialAlways)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TextBoxStartingNumber)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 81)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(123, 84)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Serial Suffix"
        '
        'CheckBoxIncludeSerialAlways
        '
        Me.CheckBoxIncludeSerialAlways.AutoSize = True
        Me.CheckBoxIncludeSerialAlways.Location = New System.Drawing.Point(6, 61)
        Me.CheckBoxIncludeSerialAlways.Name = "CheckBoxIncludeSerialAlways"
        Me.CheckBoxIncludeSerialAlways.Size = New System.Drawing.Size(97, 17)
        Me.CheckBoxIncludeSerialAlways.TabIndex = 38
        Me.CheckBoxIncludeSerialAlways.Text = "Always Include"
        Me.CheckBoxIncludeSerialAlways.UseVisualStyleBackColor = True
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
        'CheckBoxSerialize
        '
        Me.CheckBoxSerialize.AutoSize = True
        Me.CheckBoxSerialize.Location = New System.Drawing.Point(15, 19)
        Me.CheckBoxSerialize.Name = "CheckBoxSerialize"
        Me.CheckBoxSerialize.Size = New System.Drawing.Size(65, 17)
        Me.CheckBoxSerialize.TabIndex = 34
        Me.CheckBoxSerialize.Text = "Serialize"
        Me.CheckBoxSerialize.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Optional Serial Separator"
        '
        'ComboBoxSeparator
        '
        Me.ComboBoxSeparator.FormattingEnabled = True
        Me.ComboBoxSeparator.Location = New System.Drawing.Point(15, 54)
        Me.ComboBoxSeparator.Name = "ComboBoxSeparator"
        Me.ComboBoxSeparator.Size = New System.Drawing.Size(123, 21)
        Me.ComboBoxSeparator.TabIndex = 30
        '
        'ButtonReset
        '
        Me.ButtonReset.Location = New System.Drawing.Point(123, 214)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(51, 20)
        Me.ButtonReset.TabIndex = 31
        Me.ButtonReset.Text = "Reset"
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Label9"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(300, 104)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(17, 18)
        Me.PictureBox2.TabIndex = 38
        Me.PictureBox2.TabStop = False
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Location = New System.Drawing.Point(475, 9)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(80, 22)
        Me.ButtonHelp.TabIndex = 39
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'CheckBoxErrorList
        '
        Me.CheckBoxErrorList.AutoSize = True
        Me.CheckBoxErrorList.Location = New System.Drawing.Point(10, 20)
        Me.CheckBoxErrorList.Name = "CheckBoxErrorList"
        Me.CheckBoxErrorList.Size = New System.Drawing.Size(160, 30)
        Me.CheckBoxErrorList.TabIndex = 40
        Me.CheckBoxErrorList.Text = "Do not show error messages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Create Error Log"
        Me.CheckBoxErrorList.UseVisualStyleBackColor = True
        '
        'TextBoxErrors
        '
        Me.TextBoxErrors.Enabled = False
        Me.TextBoxErrors.Location = New System.Drawing.Point(50, 58)
        Me.TextBoxErrors.Name = "TextBoxErrors"
        Me.TextBoxErrors.Size = New System.Drawing.Size(34, 20)
        Me.TextBoxErrors.TabIndex = 41
        Me.TextBoxErrors.Text = "0"
        '
        'LabelErrors
        '
        Me.LabelErrors.AutoSize = True
        Me.LabelErrors.Enabled = False
        Me.LabelErrors.Location = New System.Drawing.Point(7, 61)
        Me.LabelErrors.Name = "LabelErrors"
        Me.LabelErrors.Size = New System.Drawing.Size(37, 13)
        Me.LabelErrors.TabIndex = 42
        Me.LabelErrors.Text = "Errors:"
        '
        'ButtonErrorLog
        '
        Me.ButtonErrorLog.Enabled = False
        Me.ButtonErrorLog.Location = New System.Drawing.Point(122, 58)
        Me.ButtonErrorLog.Name = "ButtonErrorLog"
        Me.ButtonErrorLog.Size = New System.Drawing.Size(62, 22)
        Me.ButtonErrorLog.TabIndex = 43
        Me.ButtonErrorLog.Text = "Error Log"
        Me.ButtonErrorLog.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBoxErrorList)
        Me.GroupBox4.Controls.Add(Me.ButtonErrorLog)
        Me.GroupBox4.Controls.Add(Me.TextBoxErrors)
        Me.GroupBox4.Controls.Add(Me.LabelErrors)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 246)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(201, 86)
        Me.GroupBox4.TabIndex = 44
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Error Log"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(91, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "or"
        '
        'CheckBoxFitA4
        '
        Me.CheckBoxFitA4.AutoSize = True
        Me.CheckBoxFitA4.Location = New System.Drawing.Point(212, 202)
        Me.CheckBoxFitA4.Name = "CheckBoxFitA4"
        Me.CheckBoxFitA4.Size = New System.Drawing.Size(123, 17)
        Me.CheckBoxFitA4.TabIndex = 46
        Me.CheckBoxFitA4.Text = "Fixed Width (Inches)"
        Me.CheckBoxFitA4.UseVisualStyleBackColor = True
        '
        'TextBoxFixedWidth
        '
        Me.TextBoxFixedWidth.Enabled = False
        Me.TextBoxFixedWidth.Location = New System.Drawing.Point(338, 200)
        Me.TextBoxFixedWidth.Name = "TextBoxFixedWidth"
        Me.TextBoxFixedWidth.Size = New System.Drawing.Size(35, 20)
        Me.TextBoxFixedWidth.TabIndex = 47
        Me.TextBoxFixedWidth.Text = "8.25"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 399)
        Me.Controls.Add(Me.TextBoxFixedWidth)
        Me.Controls.Add(Me.CheckBoxFitA4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBoxResolution)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBoxTIFFCompression)
        Me.Controls.Add(Me.ComboBoxGraphicsFormat)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxFilter)
        Me.Controls.Add(Me.ButtonSelectFolder)
        Me.Controls.Add(Me.CheckBoxNestedFolders)
        Me.Controls.Add(Me.ButtonSelectFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonSelectFile As System.Windows.Forms.Button
    Friend WithEvents CheckBoxNestedFolders As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSelectFolder As System.Windows.Forms.Button
    Friend WithEvents TextBoxFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ComboBoxGraphicsFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTIFFCompression As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxResolution As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelNumberFolders As System.Windows.Forms.Label
    Friend WithEvents LabelNumberFiles As System.Windows.Forms.Label
    Friend WithEvents LabelSourceFolder As System.Windows.Forms.Label
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxIncludeSerialAlways As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxStartingNumber As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSerialize As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripProgressBar2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents CheckBoxErrorList As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxErrors As System.Windows.Forms.TextBox
    Friend WithEvents LabelErrors As System.Windows.Forms.Label
    Friend WithEvents ButtonErrorLog As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBoxFitA4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxFixedWidth As System.Windows.Forms.TextBox

End Class
