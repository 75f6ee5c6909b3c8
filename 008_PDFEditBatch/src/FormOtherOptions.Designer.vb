Partial Public Class FormOtherOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
  If Not (components Is Nothing) Then
   components.Dispose()
  End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelHelp11 As System.Windows.Forms.Label
    Friend WithEvents checkboxLandscape As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents ButtonOtherOK As System.Windows.Forms.Button
    Friend WithEvents TextBoxOtherNumberPages As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxOtherPapersize As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents TextboxSourceFile As System.Windows.Forms.TextBox
    Friend WithEvents LabelHelp12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents ButtonSourceBrowse As System.Windows.Forms.Button
    Friend WithEvents TextBoxOtherNumberPages2 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOtherOK2 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ButtonOtherClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormOtherOptions))
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.LabelHelp11 = New System.Windows.Forms.Label()
        Me.checkboxLandscape = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.ButtonOtherOK = New System.Windows.Forms.Button()
        Me.TextBoxOtherNumberPages = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ComboBoxOtherPapersize = New System.Windows.Forms.ComboBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.TextboxSourceFile = New System.Windows.Forms.TextBox()
        Me.LabelHelp12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ButtonSourceBrowse = New System.Windows.Forms.Button()
        Me.TextBoxOtherNumberPages2 = New System.Windows.Forms.TextBox()
        Me.ButtonOtherOK2 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ButtonOtherClose = New System.Windows.Forms.Button()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.LabelHelp11)
        Me.GroupBox13.Controls.Add(Me.checkboxLandscape)
        Me.GroupBox13.Controls.Add(Me.Label47)
        Me.GroupBox13.Controls.Add(Me.ButtonOtherOK)
        Me.GroupBox13.Controls.Add(Me.TextBoxOtherNumberPages)
        Me.GroupBox13.Controls.Add(Me.Label46)
        Me.GroupBox13.Controls.Add(Me.ComboBoxOtherPapersize)
        Me.GroupBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox13.Location = New System.Drawing.Point(24, 24)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(208, 176)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Create a blank multi-page PDF file "
        '
        'LabelHelp11
        '
        Me.LabelHelp11.Cursor = System.Windows.Forms.Cursors.Help
        Me.LabelHelp11.Image = CType(resources.GetObject("LabelHelp11.Image"), System.Drawing.Image)
        Me.LabelHelp11.Location = New System.Drawing.Point(176, 16)
        Me.LabelHelp11.Name = "LabelHelp11"
        Me.LabelHelp11.Size = New System.Drawing.Size(24, 24)
        Me.LabelHelp11.TabIndex = 23
        '
        'checkboxLandscape
        '
        Me.checkboxLandscape.Location = New System.Drawing.Point(8, 112)
        Me.checkboxLandscape.Name = "checkboxLandscape"
        Me.checkboxLandscape.Size = New System.Drawing.Size(112, 16)
        Me.checkboxLandscape.TabIndex = 6
        Me.checkboxLandscape.Text = "Landscape"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(120, 16)
        Me.Label47.TabIndex = 5
        Me.Label47.Text = "Number of Pages"
        '
        'ButtonOtherOK
        '
        Me.ButtonOtherOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOtherOK.Location = New System.Drawing.Point(8, 144)
        Me.ButtonOtherOK.Name = "ButtonOtherOK"
        Me.ButtonOtherOK.Size = New System.Drawing.Size(80, 20)
        Me.ButtonOtherOK.TabIndex = 4
        Me.ButtonOtherOK.Text = "OK"
        '
        'TextBoxOtherNumberPages
        '
        Me.TextBoxOtherNumberPages.Location = New System.Drawing.Point(8, 88)
        Me.TextBoxOtherNumberPages.Name = "TextBoxOtherNumberPages"
        Me.TextBoxOtherNumberPages.Size = New System.Drawing.Size(96, 20)
        Me.TextBoxOtherNumberPages.TabIndex = 3
        Me.TextBoxOtherNumberPages.Text = ""
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 24)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 16)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "Paper Size"
        '
        'ComboBoxOtherPapersize
        '
        Me.ComboBoxOtherPapersize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOtherPapersize.Location = New System.Drawing.Point(8, 40)
        Me.ComboBoxOtherPapersize.Name = "ComboBoxOtherPapersize"
        Me.ComboBoxOtherPapersize.Size = New System.Drawing.Size(192, 21)
        Me.ComboBoxOtherPapersize.TabIndex = 1
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.TextboxSourceFile)
        Me.GroupBox14.Controls.Add(Me.LabelHelp12)
        Me.GroupBox14.Controls.Add(Me.Label8)
        Me.GroupBox14.Controls.Add(Me.Label49)
        Me.GroupBox14.Controls.Add(Me.ButtonSourceBrowse)
        Me.GroupBox14.Controls.Add(Me.TextBoxOtherNumberPages2)
        Me.GroupBox14.Controls.Add(Me.ButtonOtherOK2)
        Me.GroupBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox14.Location = New System.Drawing.Point(256, 24)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(264, 176)
        Me.GroupBox14.TabIndex = 3
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Create a multi-page PDF file from a PDF template"
        '
        'TextboxSourceFile
        '
        Me.TextboxSourceFile.BackColor = System.Drawing.Color.White
        Me.TextboxSourceFile.Location = New System.Drawing.Point(8, 40)
        Me.TextboxSourceFile.Name = "TextboxSourceFile"
        Me.TextboxSourceFile.ReadOnly = True
        Me.TextboxSourceFile.Size = New System.Drawing.Size(214, 20)
        Me.TextboxSourceFile.TabIndex = 24
        Me.TextboxSourceFile.Text = ""
        '
        'LabelHelp12
        '
        Me.LabelHelp12.Cursor = System.Windows.Forms.Cursors.Help
        Me.LabelHelp12.Image = CType(resources.GetObject("LabelHelp12.Image"), System.Drawing.Image)
        Me.LabelHelp12.Location = New System.Drawing.Point(232, 16)
        Me.LabelHelp12.Name = "LabelHelp12"
        Me.LabelHelp12.Size = New System.Drawing.Size(24, 24)
        Me.LabelHelp12.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Source File (PDF)"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 72)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 16)
        Me.Label49.TabIndex = 4
        Me.Label49.Text = "Number of Pages"
        '
        'ButtonSourceBrowse
        '
        Me.ButtonSourceBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonSourceBrowse.Location = New System.Drawing.Point(224, 40)
        Me.ButtonSourceBrowse.Name = "ButtonSourceBrowse"
        Me.ButtonSourceBrowse.Size = New System.Drawing.Size(24, 20)
        Me.ButtonSourceBrowse.TabIndex = 3
        Me.ButtonSourceBrowse.Text = "..."
        '
        'TextBoxOtherNumberPages2
        '
        Me.TextBoxOtherNumberPages2.Location = New System.Drawing.Point(8, 88)
        Me.TextBoxOtherNumberPages2.Name = "TextBoxOtherNumberPages2"
        Me.TextBoxOtherNumberPages2.Size = New System.Drawing.Size(88, 20)
        Me.TextBoxOtherNumberPages2.TabIndex = 1
        Me.TextBoxOtherNumberPages2.Text = ""
        '
        'ButtonOtherOK2
        '
        Me.ButtonOtherOK2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOtherOK2.Location = New System.Drawing.Point(8, 144)
        Me.ButtonOtherOK2.Name = "ButtonOtherOK2"
        Me.ButtonOtherOK2.Size = New System.Drawing.Size(80, 20)
        Me.ButtonOtherOK2.TabIndex = 0
        Me.ButtonOtherOK2.Text = "OK"
        '
        'ButtonOtherClose
        '
        Me.ButtonOtherClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOtherClose.Location = New System.Drawing.Point(448, 208)
        Me.ButtonOtherClose.Name = "ButtonOtherClose"
        Me.ButtonOtherClose.Size = New System.Drawing.Size(72, 20)
        Me.ButtonOtherClose.TabIndex = 4
        Me.ButtonOtherClose.Text = "Close"
        '
        'FormOtherOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(554, 240)
        Me.Controls.Add(Me.ButtonOtherClose)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox13)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormOtherOptions"
        Me.Text = "Other Options"
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
