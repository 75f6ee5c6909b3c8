Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuItemClose = New System.Windows.Forms.MenuItem
        Me.MenuEdit = New System.Windows.Forms.MenuItem
        Me.MenuItemUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemCut = New System.Windows.Forms.MenuItem
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem
        Me.MenuItemPaste = New System.Windows.Forms.MenuItem
        Me.MenuOptions = New System.Windows.Forms.MenuItem
        Me.MenuItemPaperStock = New System.Windows.Forms.MenuItem
        Me.MenuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItemHelp = New System.Windows.Forms.MenuItem
        Me.MenuItemAbout = New System.Windows.Forms.MenuItem
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPageAnnotation = New System.Windows.Forms.TabPage
        Me.LinkLabelSpecialCharacters = New System.Windows.Forms.LinkLabel
        Me.LinkLabelPlaceholders = New System.Windows.Forms.LinkLabel
        Me.ButtonAnnotationClear = New System.Windows.Forms.Button
        Me.CheckBoxAnnotationItalic = New System.Windows.Forms.CheckBox
        Me.CheckBoxAnnotationUnderline = New System.Windows.Forms.CheckBox
        Me.CheckBoxAnnotationBold = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TextBoxAnnotationPagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonAnnotationPagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonAnnotationAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonAnnotationFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonAnnotationAllpages = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBoxAnnotationText = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.LabelAnnotationColor = New System.Windows.Forms.Label
        Me.GroupBoxAnnotationLocation = New System.Windows.Forms.GroupBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.ComboBoxAnnotationAlignment = New System.Windows.Forms.ComboBox
        Me.LabelAnnotationTop = New System.Windows.Forms.Label
        Me.LabelAnnotationLeft = New System.Windows.Forms.Label
        Me.TextBoxAnnotationTop = New System.Windows.Forms.TextBox
        Me.TextBoxAnnotationLeft = New System.Windows.Forms.TextBox
        Me.TextBoxAnnotationFontsize = New System.Windows.Forms.TextBox
        Me.ComboBoxAnnotationFont = New System.Windows.Forms.ComboBox
        Me.ComboBoxAnnotationAlignmentDirect = New System.Windows.Forms.ComboBox
        Me.TabPageStamp = New System.Windows.Forms.TabPage
        Me.LinkLabelSpecialcharacters2 = New System.Windows.Forms.LinkLabel
        Me.ComboBoxStamps = New System.Windows.Forms.ComboBox
        Me.CheckBoxStampLargeSize = New System.Windows.Forms.CheckBox
        Me.ButtonStampClear = New System.Windows.Forms.Button
        Me.Label43 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CheckBoxStampCentered = New System.Windows.Forms.CheckBox
        Me.LabelStampTop = New System.Windows.Forms.Label
        Me.LabelStampLeft = New System.Windows.Forms.Label
        Me.TextBoxStampTop = New System.Windows.Forms.TextBox
        Me.TextBoxStampLeft = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.TextBoxStampPagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonStampPagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonStampAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonStampFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonStampAllpages = New System.Windows.Forms.RadioButton
        Me.TabPageWatermark = New System.Windows.Forms.TabPage
        Me.LinkLabelSpecialCharacters3 = New System.Windows.Forms.LinkLabel
        Me.CheckBoxWatermarkUpperCase = New System.Windows.Forms.CheckBox
        Me.CheckBoxWatermarkOutlineLetters = New System.Windows.Forms.CheckBox
        Me.ButtonWatermarkClear = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.ComboBoxWatermarkAngle = New System.Windows.Forms.ComboBox
        Me.ComboBoxWatermarkPosition = New System.Windows.Forms.ComboBox
        Me.ComboBoxWatermarks = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.TextBoxWatermarkPagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonWatermarkPagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonWatermarkAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonWatermarkFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonWatermarkAllpages = New System.Windows.Forms.RadioButton
        Me.TabPageImage = New System.Windows.Forms.TabPage
        Me.ButtonImageCancel = New System.Windows.Forms.Button
        Me.CheckBoxMakeWhiteTransparent = New System.Windows.Forms.CheckBox
        Me.TextBoxImageFilename = New System.Windows.Forms.TextBox
        Me.ButtonImageClear = New System.Windows.Forms.Button
        Me.Label45 = New System.Windows.Forms.Label
        Me.ButtonImageBrowse = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.ComboBoxImageTransparency = New System.Windows.Forms.ComboBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.LabelImageTop = New System.Windows.Forms.Label
        Me.LabelImageLeft = New System.Windows.Forms.Label
        Me.TextBoxImageTop = New System.Windows.Forms.TextBox
        Me.TextBoxImageLeft = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.TextBoxImagePagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonImagePagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonImageAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonImageFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonImageAllpages = New System.Windows.Forms.RadioButton
        Me.TabPageBarcode = New System.Windows.Forms.TabPage
        Me.LinkLabelSpecialCharacters4 = New System.Windows.Forms.LinkLabel
        Me.ButtonBarcodeClear = New System.Windows.Forms.Button
        Me.Label44 = New System.Windows.Forms.Label
        Me.LabelHelp9 = New System.Windows.Forms.Label
        Me.TextBoxBarcodeText = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.ComboBoxBarcodes = New System.Windows.Forms.ComboBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.LabelBarcodeTop = New System.Windows.Forms.Label
        Me.LabelBarcodeLeft = New System.Windows.Forms.Label
        Me.TextBoxBarcodeTop = New System.Windows.Forms.TextBox
        Me.TextBoxBarcodeLeft = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.TextBoxBarcodePagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonBarcodePagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonBarcodeAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonBarcodeFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonBarcodeAllpages = New System.Windows.Forms.RadioButton
        Me.TabPageRedaction = New System.Windows.Forms.TabPage
        Me.RadioButtonRedactionHighlightYellow = New System.Windows.Forms.RadioButton
        Me.ButtonRedactionClear = New System.Windows.Forms.Button
        Me.RadioButtonRedactBlack = New System.Windows.Forms.RadioButton
        Me.RadioButtonRedactionWhite = New System.Windows.Forms.RadioButton
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.LabelRedactionHeight = New System.Windows.Forms.Label
        Me.LabelRedactionWidth = New System.Windows.Forms.Label
        Me.TextBoxRedactionHeight = New System.Windows.Forms.TextBox
        Me.TextBoxRedactionWidth = New System.Windows.Forms.TextBox
        Me.LabelRedactionTop = New System.Windows.Forms.Label
        Me.LabelRedactionLeft = New System.Windows.Forms.Label
        Me.TextBoxRedactionTop = New System.Windows.Forms.TextBox
        Me.TextBoxRedactionLeft = New System.Windows.Forms.TextBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.TextBoxRedactionPagesCustom = New System.Windows.Forms.TextBox
        Me.RadioButtonRedactionPagesCustom = New System.Windows.Forms.RadioButton
        Me.RadioButtonRedactionAfterPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonRedactionFirstPage = New System.Windows.Forms.RadioButton
        Me.RadioButtonRedactionAllpages = New System.Windows.Forms.RadioButton
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.LabelEditNumberFolders = New System.Windows.Forms.Label
        Me.LabelEditNumberFiles = New System.Windows.Forms.Label
        Me.LabelEditSourceFolder = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.ButtonTestRun = New System.Windows.Forms.Button
        Me.ButtonClearTab = New System.Windows.Forms.Button
        Me.ButtonEditOK = New System.Windows.Forms.Button
        Me.ButtonEditStop = New System.Windows.Forms.Button
        Me.ButtonResetFilterEdit = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxEditFilter = New System.Windows.Forms.TextBox
        Me.CheckBoxEditSubfolders = New System.Windows.Forms.CheckBox
        Me.ButtonEditFolder = New System.Windows.Forms.Button
        Me.ButtonEditSelected = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonHelp = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl2.SuspendLayout()
        Me.TabPageAnnotation.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxAnnotationLocation.SuspendLayout()
        Me.TabPageStamp.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageWatermark.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageImage.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageBarcode.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRedaction.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox16.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuEdit, Me.MenuOptions, Me.MenuHelp})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemClose})
        Me.MenuFile.Text = "File"
        '
        'MenuItemClose
        '
        Me.MenuItemClose.Index = 0
        Me.MenuItemClose.Text = "Close"
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 1
        Me.MenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemUndo, Me.MenuItem2, Me.MenuItemCut, Me.MenuItemCopy, Me.MenuItemPaste})
        Me.MenuEdit.Text = "Edit"
        '
        'MenuItemUndo
        '
        Me.MenuItemUndo.Index = 0
        Me.MenuItemUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.MenuItemUndo.Text = "Undo"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItemCut
        '
        Me.MenuItemCut.Index = 2
        Me.MenuItemCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.MenuItemCut.Text = "Cut"
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 3
        Me.MenuItemCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.MenuItemCopy.Text = "Copy"
        '
        'MenuItemPaste
        '
        Me.MenuItemPaste.Index = 4
        Me.MenuItemPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.MenuItemPaste.Text = "Paste"
        '
        'MenuOptions
        '
        Me.MenuOptions.Index = 2
        Me.MenuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemPaperStock})
        Me.MenuOptions.Text = "Options"
        Me.MenuOptions.Visible = False
        '
        'MenuItemPaperStock
        '
        Me.MenuItemPaperStock.Index = 0
        Me.MenuItemPaperStock.Text = "Other Options..."
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 3
        Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemHelp, Me.MenuItemAbout})
        Me.MenuHelp.Text = "Help"
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.Index = 0
        Me.MenuItemHelp.Text = "Help..."
        '
        'MenuItemAbout
        '
        Me.MenuItemAbout.Index = 1
        Me.MenuItemAbout.Text = "About..."
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPageAnnotation)
        Me.TabControl2.Controls.Add(Me.TabPageStamp)
        Me.TabControl2.Controls.Add(Me.TabPageWatermark)
        Me.TabControl2.Controls.Add(Me.TabPageImage)
        Me.TabControl2.Controls.Add(Me.TabPageBarcode)
        Me.TabControl2.Controls.Add(Me.TabPageRedaction)
        Me.TabControl2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TabControl2.Location = New System.Drawing.Point(23, 161)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(574, 256)
        Me.TabControl2.TabIndex = 56
        '
        'TabPageAnnotation
        '
        Me.TabPageAnnotation.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageAnnotation.Controls.Add(Me.LinkLabelSpecialCharacters)
        Me.TabPageAnnotation.Controls.Add(Me.LinkLabelPlaceholders)
        Me.TabPageAnnotation.Controls.Add(Me.ButtonAnnotationClear)
        Me.TabPageAnnotation.Controls.Add(Me.CheckBoxAnnotationItalic)
        Me.TabPageAnnotation.Controls.Add(Me.CheckBoxAnnotationUnderline)
        Me.TabPageAnnotation.Controls.Add(Me.CheckBoxAnnotationBold)
        Me.TabPageAnnotation.Controls.Add(Me.GroupBox4)
        Me.TabPageAnnotation.Controls.Add(Me.Label21)
        Me.TabPageAnnotation.Controls.Add(Me.TextBoxAnnotationText)
        Me.TabPageAnnotation.Controls.Add(Me.Label20)
        Me.TabPageAnnotation.Controls.Add(Me.Label19)
        Me.TabPageAnnotation.Controls.Add(Me.Label18)
        Me.TabPageAnnotation.Controls.Add(Me.Label17)
        Me.TabPageAnnotation.Controls.Add(Me.LabelAnnotationColor)
        Me.TabPageAnnotation.Controls.Add(Me.GroupBoxAnnotationLocation)
        Me.TabPageAnnotation.Controls.Add(Me.TextBoxAnnotationFontsize)
        Me.TabPageAnnotation.Controls.Add(Me.ComboBoxAnnotationFont)
        Me.TabPageAnnotation.Controls.Add(Me.ComboBoxAnnotationAlignmentDirect)
        Me.TabPageAnnotation.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAnnotation.Name = "TabPageAnnotation"
        Me.TabPageAnnotation.Size = New System.Drawing.Size(566, 230)
        Me.TabPageAnnotation.TabIndex = 0
        Me.TabPageAnnotation.Text = "   Annotation   "
        '
        'LinkLabelSpecialCharacters
        '
        Me.LinkLabelSpecialCharacters.AutoSize = True
        Me.LinkLabelSpecialCharacters.Location = New System.Drawing.Point(320, 16)
        Me.LinkLabelSpecialCharacters.Name = "LinkLabelSpecialCharacters"
        Me.LinkLabelSpecialCharacters.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabelSpecialCharacters.TabIndex = 19
        Me.LinkLabelSpecialCharacters.TabStop = True
        Me.LinkLabelSpecialCharacters.Text = "Special Characters"
        '
        'LinkLabelPlaceholders
        '
        Me.LinkLabelPlaceholders.Location = New System.Drawing.Point(88, 16)
        Me.LinkLabelPlaceholders.Name = "LinkLabelPlaceholders"
        Me.LinkLabelPlaceholders.Size = New System.Drawing.Size(88, 16)
        Me.LinkLabelPlaceholders.TabIndex = 18
        Me.LinkLabelPlaceholders.TabStop = True
        Me.LinkLabelPlaceholders.Text = "Placeholders"
        '
        'ButtonAnnotationClear
        '
        Me.ButtonAnnotationClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonAnnotationClear.Location = New System.Drawing.Point(504, 206)
        Me.ButtonAnnotationClear.Name = "ButtonAnnotationClear"
        Me.ButtonAnnotationClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonAnnotationClear.TabIndex = 17
        Me.ButtonAnnotationClear.TabStop = False
        Me.ButtonAnnotationClear.Text = "Clear"
        '
        'CheckBoxAnnotationItalic
        '
        Me.CheckBoxAnnotationItalic.Location = New System.Drawing.Point(336, 176)
        Me.CheckBoxAnnotationItalic.Name = "CheckBoxAnnotationItalic"
        Me.CheckBoxAnnotationItalic.Size = New System.Drawing.Size(64, 16)
        Me.CheckBoxAnnotationItalic.TabIndex = 16
        Me.CheckBoxAnnotationItalic.Text = "Italic"
        '
        'CheckBoxAnnotationUnderline
        '
        Me.CheckBoxAnnotationUnderline.Location = New System.Drawing.Point(336, 152)
        Me.CheckBoxAnnotationUnderline.Name = "CheckBoxAnnotationUnderline"
        Me.CheckBoxAnnotationUnderline.Size = New System.Drawing.Size(72, 16)
        Me.CheckBoxAnnotationUnderline.TabIndex = 15
        Me.CheckBoxAnnotationUnderline.Text = "Underline"
        '
        'CheckBoxAnnotationBold
        '
        Me.CheckBoxAnnotationBold.Location = New System.Drawing.Point(336, 128)
        Me.CheckBoxAnnotationBold.Name = "CheckBoxAnnotationBold"
        Me.CheckBoxAnnotationBold.Size = New System.Drawing.Size(72, 16)
        Me.CheckBoxAnnotationBold.TabIndex = 14
        Me.CheckBoxAnnotationBold.Text = "Bold"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Controls.Add(Me.TextBoxAnnotationPagesCustom)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAnnotationPagesCustom)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAnnotationAfterPage)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAnnotationFirstPage)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAnnotationAllpages)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 104)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Pages to be Edited"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'TextBoxAnnotationPagesCustom
        '
        Me.TextBoxAnnotationPagesCustom.Enabled = False
        Me.TextBoxAnnotationPagesCustom.Location = New System.Drawing.Point(72, 82)
        Me.TextBoxAnnotationPagesCustom.Name = "TextBoxAnnotationPagesCustom"
        Me.TextBoxAnnotationPagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxAnnotationPagesCustom.TabIndex = 9
        Me.TextBoxAnnotationPagesCustom.TabStop = False
        '
        'RadioButtonAnnotationPagesCustom
        '
        Me.RadioButtonAnnotationPagesCustom.Location = New System.Drawing.Point(8, 84)
        Me.RadioButtonAnnotationPagesCustom.Name = "RadioButtonAnnotationPagesCustom"
        Me.RadioButtonAnnotationPagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonAnnotationPagesCustom.TabIndex = 8
        Me.RadioButtonAnnotationPagesCustom.Text = "Custom"
        '
        'RadioButtonAnnotationAfterPage
        '
        Me.RadioButtonAnnotationAfterPage.Location = New System.Drawing.Point(8, 64)
        Me.RadioButtonAnnotationAfterPage.Name = "RadioButtonAnnotationAfterPage"
        Me.RadioButtonAnnotationAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonAnnotationAfterPage.TabIndex = 7
        Me.RadioButtonAnnotationAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonAnnotationFirstPage
        '
        Me.RadioButtonAnnotationFirstPage.Location = New System.Drawing.Point(8, 44)
        Me.RadioButtonAnnotationFirstPage.Name = "RadioButtonAnnotationFirstPage"
        Me.RadioButtonAnnotationFirstPage.Size = New System.Drawing.Size(104, 18)
        Me.RadioButtonAnnotationFirstPage.TabIndex = 6
        Me.RadioButtonAnnotationFirstPage.Text = "First Page Only"
        '
        'RadioButtonAnnotationAllpages
        '
        Me.RadioButtonAnnotationAllpages.Checked = True
        Me.RadioButtonAnnotationAllpages.Location = New System.Drawing.Point(8, 24)
        Me.RadioButtonAnnotationAllpages.Name = "RadioButtonAnnotationAllpages"
        Me.RadioButtonAnnotationAllpages.Size = New System.Drawing.Size(96, 18)
        Me.RadioButtonAnnotationAllpages.TabIndex = 5
        Me.RadioButtonAnnotationAllpages.TabStop = True
        Me.RadioButtonAnnotationAllpages.Text = "All Pages"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(16, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 16)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Text String"
        '
        'TextBoxAnnotationText
        '
        Me.TextBoxAnnotationText.Location = New System.Drawing.Point(16, 32)
        Me.TextBoxAnnotationText.Multiline = True
        Me.TextBoxAnnotationText.Name = "TextBoxAnnotationText"
        Me.TextBoxAnnotationText.Size = New System.Drawing.Size(400, 64)
        Me.TextBoxAnnotationText.TabIndex = 10
        Me.TextBoxAnnotationText.TabStop = False
        Me.TextBoxAnnotationText.WordWrap = False
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(430, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 16)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Location"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(190, 160)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 16)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Font Size"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(190, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 16)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Font Type"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(260, 160)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 16)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Text Color"
        '
        'LabelAnnotationColor
        '
        Me.LabelAnnotationColor.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAnnotationColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelAnnotationColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAnnotationColor.ForeColor = System.Drawing.Color.Black
        Me.LabelAnnotationColor.Location = New System.Drawing.Point(264, 176)
        Me.LabelAnnotationColor.Name = "LabelAnnotationColor"
        Me.LabelAnnotationColor.Size = New System.Drawing.Size(48, 20)
        Me.LabelAnnotationColor.TabIndex = 5
        Me.LabelAnnotationColor.Text = "Color"
        Me.LabelAnnotationColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxAnnotationLocation
        '
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.Label40)
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.ComboBoxAnnotationAlignment)
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.LabelAnnotationTop)
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.LabelAnnotationLeft)
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.TextBoxAnnotationTop)
        Me.GroupBoxAnnotationLocation.Controls.Add(Me.TextBoxAnnotationLeft)
        Me.GroupBoxAnnotationLocation.Enabled = False
        Me.GroupBoxAnnotationLocation.Location = New System.Drawing.Point(418, 58)
        Me.GroupBoxAnnotationLocation.Name = "GroupBoxAnnotationLocation"
        Me.GroupBoxAnnotationLocation.Size = New System.Drawing.Size(112, 142)
        Me.GroupBoxAnnotationLocation.TabIndex = 3
        Me.GroupBoxAnnotationLocation.TabStop = False
        Me.GroupBoxAnnotationLocation.Text = " Custom Location"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 99)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 16)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "Alignment"
        '
        'ComboBoxAnnotationAlignment
        '
        Me.ComboBoxAnnotationAlignment.Location = New System.Drawing.Point(14, 115)
        Me.ComboBoxAnnotationAlignment.Name = "ComboBoxAnnotationAlignment"
        Me.ComboBoxAnnotationAlignment.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxAnnotationAlignment.TabIndex = 5
        '
        'LabelAnnotationTop
        '
        Me.LabelAnnotationTop.Location = New System.Drawing.Point(12, 57)
        Me.LabelAnnotationTop.Name = "LabelAnnotationTop"
        Me.LabelAnnotationTop.Size = New System.Drawing.Size(72, 16)
        Me.LabelAnnotationTop.TabIndex = 3
        Me.LabelAnnotationTop.Text = "Top (Inches)"
        '
        'LabelAnnotationLeft
        '
        Me.LabelAnnotationLeft.Location = New System.Drawing.Point(12, 17)
        Me.LabelAnnotationLeft.Name = "LabelAnnotationLeft"
        Me.LabelAnnotationLeft.Size = New System.Drawing.Size(72, 16)
        Me.LabelAnnotationLeft.TabIndex = 2
        Me.LabelAnnotationLeft.Text = "Left (Inches)"
        '
        'TextBoxAnnotationTop
        '
        Me.TextBoxAnnotationTop.Location = New System.Drawing.Point(14, 73)
        Me.TextBoxAnnotationTop.Name = "TextBoxAnnotationTop"
        Me.TextBoxAnnotationTop.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxAnnotationTop.TabIndex = 1
        Me.TextBoxAnnotationTop.TabStop = False
        '
        'TextBoxAnnotationLeft
        '
        Me.TextBoxAnnotationLeft.Location = New System.Drawing.Point(14, 33)
        Me.TextBoxAnnotationLeft.Name = "TextBoxAnnotationLeft"
        Me.TextBoxAnnotationLeft.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxAnnotationLeft.TabIndex = 0
        Me.TextBoxAnnotationLeft.TabStop = False
        '
        'TextBoxAnnotationFontsize
        '
        Me.TextBoxAnnotationFontsize.Location = New System.Drawing.Point(192, 176)
        Me.TextBoxAnnotationFontsize.Name = "TextBoxAnnotationFontsize"
        Me.TextBoxAnnotationFontsize.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxAnnotationFontsize.TabIndex = 2
        Me.TextBoxAnnotationFontsize.TabStop = False
        Me.TextBoxAnnotationFontsize.Text = "12"
        '
        'ComboBoxAnnotationFont
        '
        Me.ComboBoxAnnotationFont.Location = New System.Drawing.Point(192, 128)
        Me.ComboBoxAnnotationFont.Name = "ComboBoxAnnotationFont"
        Me.ComboBoxAnnotationFont.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxAnnotationFont.TabIndex = 1
        Me.ComboBoxAnnotationFont.TabStop = False
        Me.ComboBoxAnnotationFont.Text = "ComboBox1"
        '
        'ComboBoxAnnotationAlignmentDirect
        '
        Me.ComboBoxAnnotationAlignmentDirect.Location = New System.Drawing.Point(432, 32)
        Me.ComboBoxAnnotationAlignmentDirect.Name = "ComboBoxAnnotationAlignmentDirect"
        Me.ComboBoxAnnotationAlignmentDirect.Size = New System.Drawing.Size(112, 21)
        Me.ComboBoxAnnotationAlignmentDirect.TabIndex = 0
        Me.ComboBoxAnnotationAlignmentDirect.TabStop = False
        '
        'TabPageStamp
        '
        Me.TabPageStamp.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageStamp.Controls.Add(Me.LinkLabelSpecialcharacters2)
        Me.TabPageStamp.Controls.Add(Me.ComboBoxStamps)
        Me.TabPageStamp.Controls.Add(Me.CheckBoxStampLargeSize)
        Me.TabPageStamp.Controls.Add(Me.ButtonStampClear)
        Me.TabPageStamp.Controls.Add(Me.Label43)
        Me.TabPageStamp.Controls.Add(Me.GroupBox8)
        Me.TabPageStamp.Controls.Add(Me.GroupBox5)
        Me.TabPageStamp.Location = New System.Drawing.Point(4, 22)
        Me.TabPageStamp.Name = "TabPageStamp"
        Me.TabPageStamp.Size = New System.Drawing.Size(566, 230)
        Me.TabPageStamp.TabIndex = 1
        Me.TabPageStamp.Text = "   Stamp   "
        Me.TabPageStamp.Visible = False
        '
        'LinkLabelSpecialcharacters2
        '
        Me.LinkLabelSpecialcharacters2.AutoSize = True
        Me.LinkLabelSpecialcharacters2.Location = New System.Drawing.Point(98, 23)
        Me.LinkLabelSpecialcharacters2.Name = "LinkLabelSpecialcharacters2"
        Me.LinkLabelSpecialcharacters2.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabelSpecialcharacters2.TabIndex = 21
        Me.LinkLabelSpecialcharacters2.TabStop = True
        Me.LinkLabelSpecialcharacters2.Text = "Special Characters"
        '
        'ComboBoxStamps
        '
        Me.ComboBoxStamps.FormattingEnabled = True
        Me.ComboBoxStamps.Location = New System.Drawing.Point(21, 39)
        Me.ComboBoxStamps.Name = "ComboBoxStamps"
        Me.ComboBoxStamps.Size = New System.Drawing.Size(173, 21)
        Me.ComboBoxStamps.TabIndex = 20
        '
        'CheckBoxStampLargeSize
        '
        Me.CheckBoxStampLargeSize.Location = New System.Drawing.Point(248, 40)
        Me.CheckBoxStampLargeSize.Name = "CheckBoxStampLargeSize"
        Me.CheckBoxStampLargeSize.Size = New System.Drawing.Size(120, 18)
        Me.CheckBoxStampLargeSize.TabIndex = 19
        Me.CheckBoxStampLargeSize.Text = "Larger Size"
        '
        'ButtonStampClear
        '
        Me.ButtonStampClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonStampClear.Location = New System.Drawing.Point(504, 204)
        Me.ButtonStampClear.Name = "ButtonStampClear"
        Me.ButtonStampClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonStampClear.TabIndex = 18
        Me.ButtonStampClear.TabStop = False
        Me.ButtonStampClear.Text = "Clear"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(18, 24)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 16)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Stamp Text"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CheckBoxStampCentered)
        Me.GroupBox8.Controls.Add(Me.LabelStampTop)
        Me.GroupBox8.Controls.Add(Me.LabelStampLeft)
        Me.GroupBox8.Controls.Add(Me.TextBoxStampTop)
        Me.GroupBox8.Controls.Add(Me.TextBoxStampLeft)
        Me.GroupBox8.Location = New System.Drawing.Point(248, 64)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(128, 136)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Location"
        '
        'CheckBoxStampCentered
        '
        Me.CheckBoxStampCentered.Checked = True
        Me.CheckBoxStampCentered.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStampCentered.Location = New System.Drawing.Point(16, 24)
        Me.CheckBoxStampCentered.Name = "CheckBoxStampCentered"
        Me.CheckBoxStampCentered.Size = New System.Drawing.Size(80, 16)
        Me.CheckBoxStampCentered.TabIndex = 10
        Me.CheckBoxStampCentered.Text = "Centered"
        '
        'LabelStampTop
        '
        Me.LabelStampTop.AutoEllipsis = True
        Me.LabelStampTop.Location = New System.Drawing.Point(14, 88)
        Me.LabelStampTop.Name = "LabelStampTop"
        Me.LabelStampTop.Size = New System.Drawing.Size(88, 16)
        Me.LabelStampTop.TabIndex = 9
        Me.LabelStampTop.Text = "Top (Inches)"
        '
        'LabelStampLeft
        '
        Me.LabelStampLeft.Location = New System.Drawing.Point(14, 48)
        Me.LabelStampLeft.Name = "LabelStampLeft"
        Me.LabelStampLeft.Size = New System.Drawing.Size(72, 16)
        Me.LabelStampLeft.TabIndex = 7
        Me.LabelStampLeft.Text = "Left (Inches)"
        '
        'TextBoxStampTop
        '
        Me.TextBoxStampTop.Location = New System.Drawing.Point(16, 104)
        Me.TextBoxStampTop.Name = "TextBoxStampTop"
        Me.TextBoxStampTop.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxStampTop.TabIndex = 6
        Me.TextBoxStampTop.TabStop = False
        '
        'TextBoxStampLeft
        '
        Me.TextBoxStampLeft.Location = New System.Drawing.Point(16, 64)
        Me.TextBoxStampLeft.Name = "TextBoxStampLeft"
        Me.TextBoxStampLeft.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxStampLeft.TabIndex = 5
        Me.TextBoxStampLeft.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBox3)
        Me.GroupBox5.Controls.Add(Me.TextBoxStampPagesCustom)
        Me.GroupBox5.Controls.Add(Me.RadioButtonStampPagesCustom)
        Me.GroupBox5.Controls.Add(Me.RadioButtonStampAfterPage)
        Me.GroupBox5.Controls.Add(Me.RadioButtonStampFirstPage)
        Me.GroupBox5.Controls.Add(Me.RadioButtonStampAllpages)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Pages to be Edited"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'TextBoxStampPagesCustom
        '
        Me.TextBoxStampPagesCustom.Enabled = False
        Me.TextBoxStampPagesCustom.Location = New System.Drawing.Point(72, 82)
        Me.TextBoxStampPagesCustom.Name = "TextBoxStampPagesCustom"
        Me.TextBoxStampPagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxStampPagesCustom.TabIndex = 9
        Me.TextBoxStampPagesCustom.TabStop = False
        '
        'RadioButtonStampPagesCustom
        '
        Me.RadioButtonStampPagesCustom.Location = New System.Drawing.Point(8, 82)
        Me.RadioButtonStampPagesCustom.Name = "RadioButtonStampPagesCustom"
        Me.RadioButtonStampPagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonStampPagesCustom.TabIndex = 8
        Me.RadioButtonStampPagesCustom.Text = "Custom"
        '
        'RadioButtonStampAfterPage
        '
        Me.RadioButtonStampAfterPage.Location = New System.Drawing.Point(8, 62)
        Me.RadioButtonStampAfterPage.Name = "RadioButtonStampAfterPage"
        Me.RadioButtonStampAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonStampAfterPage.TabIndex = 7
        Me.RadioButtonStampAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonStampFirstPage
        '
        Me.RadioButtonStampFirstPage.Location = New System.Drawing.Point(8, 42)
        Me.RadioButtonStampFirstPage.Name = "RadioButtonStampFirstPage"
        Me.RadioButtonStampFirstPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonStampFirstPage.TabIndex = 6
        Me.RadioButtonStampFirstPage.Text = "First Page Only"
        '
        'RadioButtonStampAllpages
        '
        Me.RadioButtonStampAllpages.Checked = True
        Me.RadioButtonStampAllpages.Location = New System.Drawing.Point(8, 22)
        Me.RadioButtonStampAllpages.Name = "RadioButtonStampAllpages"
        Me.RadioButtonStampAllpages.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonStampAllpages.TabIndex = 5
        Me.RadioButtonStampAllpages.TabStop = True
        Me.RadioButtonStampAllpages.Text = "All Pages"
        '
        'TabPageWatermark
        '
        Me.TabPageWatermark.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageWatermark.Controls.Add(Me.LinkLabelSpecialCharacters3)
        Me.TabPageWatermark.Controls.Add(Me.CheckBoxWatermarkUpperCase)
        Me.TabPageWatermark.Controls.Add(Me.CheckBoxWatermarkOutlineLetters)
        Me.TabPageWatermark.Controls.Add(Me.ButtonWatermarkClear)
        Me.TabPageWatermark.Controls.Add(Me.Label33)
        Me.TabPageWatermark.Controls.Add(Me.Label29)
        Me.TabPageWatermark.Controls.Add(Me.Label26)
        Me.TabPageWatermark.Controls.Add(Me.ComboBoxWatermarkAngle)
        Me.TabPageWatermark.Controls.Add(Me.ComboBoxWatermarkPosition)
        Me.TabPageWatermark.Controls.Add(Me.ComboBoxWatermarks)
        Me.TabPageWatermark.Controls.Add(Me.GroupBox3)
        Me.TabPageWatermark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPageWatermark.Location = New System.Drawing.Point(4, 22)
        Me.TabPageWatermark.Name = "TabPageWatermark"
        Me.TabPageWatermark.Size = New System.Drawing.Size(566, 230)
        Me.TabPageWatermark.TabIndex = 5
        Me.TabPageWatermark.Text = "   Watermark   "
        Me.TabPageWatermark.Visible = False
        '
        'LinkLabelSpecialCharacters3
        '
        Me.LinkLabelSpecialCharacters3.AutoSize = True
        Me.LinkLabelSpecialCharacters3.Location = New System.Drawing.Point(15, 62)
        Me.LinkLabelSpecialCharacters3.Name = "LinkLabelSpecialCharacters3"
        Me.LinkLabelSpecialCharacters3.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabelSpecialCharacters3.TabIndex = 21
        Me.LinkLabelSpecialCharacters3.TabStop = True
        Me.LinkLabelSpecialCharacters3.Text = "Special Characters"
        '
        'CheckBoxWatermarkUpperCase
        '
        Me.CheckBoxWatermarkUpperCase.Location = New System.Drawing.Point(248, 56)
        Me.CheckBoxWatermarkUpperCase.Name = "CheckBoxWatermarkUpperCase"
        Me.CheckBoxWatermarkUpperCase.Size = New System.Drawing.Size(104, 18)
        Me.CheckBoxWatermarkUpperCase.TabIndex = 20
        Me.CheckBoxWatermarkUpperCase.Text = "Upper Case"
        '
        'CheckBoxWatermarkOutlineLetters
        '
        Me.CheckBoxWatermarkOutlineLetters.Location = New System.Drawing.Point(248, 32)
        Me.CheckBoxWatermarkOutlineLetters.Name = "CheckBoxWatermarkOutlineLetters"
        Me.CheckBoxWatermarkOutlineLetters.Size = New System.Drawing.Size(112, 16)
        Me.CheckBoxWatermarkOutlineLetters.TabIndex = 19
        Me.CheckBoxWatermarkOutlineLetters.Text = "Outline Characters"
        '
        'ButtonWatermarkClear
        '
        Me.ButtonWatermarkClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonWatermarkClear.Location = New System.Drawing.Point(504, 204)
        Me.ButtonWatermarkClear.Name = "ButtonWatermarkClear"
        Me.ButtonWatermarkClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonWatermarkClear.TabIndex = 18
        Me.ButtonWatermarkClear.TabStop = False
        Me.ButtonWatermarkClear.Text = "Clear"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(246, 128)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(96, 16)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "Orientation"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(246, 80)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 16)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Position"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(16, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(112, 16)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "Text (Select or Type)"
        '
        'ComboBoxWatermarkAngle
        '
        Me.ComboBoxWatermarkAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWatermarkAngle.Location = New System.Drawing.Point(248, 144)
        Me.ComboBoxWatermarkAngle.Name = "ComboBoxWatermarkAngle"
        Me.ComboBoxWatermarkAngle.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxWatermarkAngle.TabIndex = 4
        Me.ComboBoxWatermarkAngle.TabStop = False
        '
        'ComboBoxWatermarkPosition
        '
        Me.ComboBoxWatermarkPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWatermarkPosition.Location = New System.Drawing.Point(248, 96)
        Me.ComboBoxWatermarkPosition.Name = "ComboBoxWatermarkPosition"
        Me.ComboBoxWatermarkPosition.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxWatermarkPosition.TabIndex = 3
        Me.ComboBoxWatermarkPosition.TabStop = False
        '
        'ComboBoxWatermarks
        '
        Me.ComboBoxWatermarks.Location = New System.Drawing.Point(16, 40)
        Me.ComboBoxWatermarks.Name = "ComboBoxWatermarks"
        Me.ComboBoxWatermarks.Size = New System.Drawing.Size(144, 21)
        Me.ComboBoxWatermarks.TabIndex = 2
        Me.ComboBoxWatermarks.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox4)
        Me.GroupBox3.Controls.Add(Me.TextBoxWatermarkPagesCustom)
        Me.GroupBox3.Controls.Add(Me.RadioButtonWatermarkPagesCustom)
        Me.GroupBox3.Controls.Add(Me.RadioButtonWatermarkAfterPage)
        Me.GroupBox3.Controls.Add(Me.RadioButtonWatermarkFirstPage)
        Me.GroupBox3.Controls.Add(Me.RadioButtonWatermarkAllpages)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pages to be Edited"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox4.TabIndex = 11
        Me.PictureBox4.TabStop = False
        '
        'TextBoxWatermarkPagesCustom
        '
        Me.TextBoxWatermarkPagesCustom.Enabled = False
        Me.TextBoxWatermarkPagesCustom.Location = New System.Drawing.Point(72, 80)
        Me.TextBoxWatermarkPagesCustom.Name = "TextBoxWatermarkPagesCustom"
        Me.TextBoxWatermarkPagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxWatermarkPagesCustom.TabIndex = 9
        Me.TextBoxWatermarkPagesCustom.TabStop = False
        '
        'RadioButtonWatermarkPagesCustom
        '
        Me.RadioButtonWatermarkPagesCustom.Location = New System.Drawing.Point(8, 82)
        Me.RadioButtonWatermarkPagesCustom.Name = "RadioButtonWatermarkPagesCustom"
        Me.RadioButtonWatermarkPagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonWatermarkPagesCustom.TabIndex = 8
        Me.RadioButtonWatermarkPagesCustom.Text = "Custom"
        '
        'RadioButtonWatermarkAfterPage
        '
        Me.RadioButtonWatermarkAfterPage.Location = New System.Drawing.Point(8, 62)
        Me.RadioButtonWatermarkAfterPage.Name = "RadioButtonWatermarkAfterPage"
        Me.RadioButtonWatermarkAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonWatermarkAfterPage.TabIndex = 7
        Me.RadioButtonWatermarkAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonWatermarkFirstPage
        '
        Me.RadioButtonWatermarkFirstPage.Location = New System.Drawing.Point(8, 42)
        Me.RadioButtonWatermarkFirstPage.Name = "RadioButtonWatermarkFirstPage"
        Me.RadioButtonWatermarkFirstPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonWatermarkFirstPage.TabIndex = 6
        Me.RadioButtonWatermarkFirstPage.Text = "First Page Only"
        '
        'RadioButtonWatermarkAllpages
        '
        Me.RadioButtonWatermarkAllpages.Checked = True
        Me.RadioButtonWatermarkAllpages.Location = New System.Drawing.Point(8, 22)
        Me.RadioButtonWatermarkAllpages.Name = "RadioButtonWatermarkAllpages"
        Me.RadioButtonWatermarkAllpages.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonWatermarkAllpages.TabIndex = 5
        Me.RadioButtonWatermarkAllpages.TabStop = True
        Me.RadioButtonWatermarkAllpages.Text = "All Pages"
        '
        'TabPageImage
        '
        Me.TabPageImage.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageImage.Controls.Add(Me.ButtonImageCancel)
        Me.TabPageImage.Controls.Add(Me.CheckBoxMakeWhiteTransparent)
        Me.TabPageImage.Controls.Add(Me.TextBoxImageFilename)
        Me.TabPageImage.Controls.Add(Me.ButtonImageClear)
        Me.TabPageImage.Controls.Add(Me.Label45)
        Me.TabPageImage.Controls.Add(Me.ButtonImageBrowse)
        Me.TabPageImage.Controls.Add(Me.Label34)
        Me.TabPageImage.Controls.Add(Me.ComboBoxImageTransparency)
        Me.TabPageImage.Controls.Add(Me.GroupBox7)
        Me.TabPageImage.Controls.Add(Me.GroupBox1)
        Me.TabPageImage.Location = New System.Drawing.Point(4, 22)
        Me.TabPageImage.Name = "TabPageImage"
        Me.TabPageImage.Size = New System.Drawing.Size(566, 230)
        Me.TabPageImage.TabIndex = 6
        Me.TabPageImage.Text = "   Image   "
        Me.TabPageImage.Visible = False
        '
        'ButtonImageCancel
        '
        Me.ButtonImageCancel.Location = New System.Drawing.Point(376, 40)
        Me.ButtonImageCancel.Name = "ButtonImageCancel"
        Me.ButtonImageCancel.Size = New System.Drawing.Size(56, 20)
        Me.ButtonImageCancel.TabIndex = 21
        Me.ButtonImageCancel.Text = "Cancel"
        Me.ButtonImageCancel.UseVisualStyleBackColor = True
        '
        'CheckBoxMakeWhiteTransparent
        '
        Me.CheckBoxMakeWhiteTransparent.Location = New System.Drawing.Point(404, 136)
        Me.CheckBoxMakeWhiteTransparent.Name = "CheckBoxMakeWhiteTransparent"
        Me.CheckBoxMakeWhiteTransparent.Size = New System.Drawing.Size(144, 32)
        Me.CheckBoxMakeWhiteTransparent.TabIndex = 20
        Me.CheckBoxMakeWhiteTransparent.Text = "Make White Color Transparent"
        '
        'TextBoxImageFilename
        '
        Me.TextBoxImageFilename.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TextBoxImageFilename.Location = New System.Drawing.Point(16, 40)
        Me.TextBoxImageFilename.Name = "TextBoxImageFilename"
        Me.TextBoxImageFilename.ReadOnly = True
        Me.TextBoxImageFilename.Size = New System.Drawing.Size(326, 20)
        Me.TextBoxImageFilename.TabIndex = 19
        '
        'ButtonImageClear
        '
        Me.ButtonImageClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonImageClear.Location = New System.Drawing.Point(504, 204)
        Me.ButtonImageClear.Name = "ButtonImageClear"
        Me.ButtonImageClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonImageClear.TabIndex = 18
        Me.ButtonImageClear.TabStop = False
        Me.ButtonImageClear.Text = "Clear"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(402, 88)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(88, 16)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "Transparency"
        '
        'ButtonImageBrowse
        '
        Me.ButtonImageBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonImageBrowse.Location = New System.Drawing.Point(344, 40)
        Me.ButtonImageBrowse.Name = "ButtonImageBrowse"
        Me.ButtonImageBrowse.Size = New System.Drawing.Size(28, 20)
        Me.ButtonImageBrowse.TabIndex = 5
        Me.ButtonImageBrowse.TabStop = False
        Me.ButtonImageBrowse.Text = "..."
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(16, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(144, 16)
        Me.Label34.TabIndex = 4
        Me.Label34.Text = "Image File Name"
        '
        'ComboBoxImageTransparency
        '
        Me.ComboBoxImageTransparency.Location = New System.Drawing.Point(404, 104)
        Me.ComboBoxImageTransparency.Name = "ComboBoxImageTransparency"
        Me.ComboBoxImageTransparency.Size = New System.Drawing.Size(104, 21)
        Me.ComboBoxImageTransparency.TabIndex = 2
        Me.ComboBoxImageTransparency.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.LabelImageTop)
        Me.GroupBox7.Controls.Add(Me.LabelImageLeft)
        Me.GroupBox7.Controls.Add(Me.TextBoxImageTop)
        Me.GroupBox7.Controls.Add(Me.TextBoxImageLeft)
        Me.GroupBox7.Location = New System.Drawing.Point(248, 88)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(128, 112)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Location"
        '
        'LabelImageTop
        '
        Me.LabelImageTop.Location = New System.Drawing.Point(14, 64)
        Me.LabelImageTop.Name = "LabelImageTop"
        Me.LabelImageTop.Size = New System.Drawing.Size(88, 16)
        Me.LabelImageTop.TabIndex = 9
        Me.LabelImageTop.Text = "Top (Inches)"
        '
        'LabelImageLeft
        '
        Me.LabelImageLeft.Location = New System.Drawing.Point(14, 24)
        Me.LabelImageLeft.Name = "LabelImageLeft"
        Me.LabelImageLeft.Size = New System.Drawing.Size(72, 16)
        Me.LabelImageLeft.TabIndex = 7
        Me.LabelImageLeft.Text = "Left (Inches)"
        '
        'TextBoxImageTop
        '
        Me.TextBoxImageTop.Location = New System.Drawing.Point(16, 80)
        Me.TextBoxImageTop.Name = "TextBoxImageTop"
        Me.TextBoxImageTop.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxImageTop.TabIndex = 6
        Me.TextBoxImageTop.TabStop = False
        '
        'TextBoxImageLeft
        '
        Me.TextBoxImageLeft.Location = New System.Drawing.Point(16, 40)
        Me.TextBoxImageLeft.Name = "TextBoxImageLeft"
        Me.TextBoxImageLeft.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxImageLeft.TabIndex = 5
        Me.TextBoxImageLeft.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox5)
        Me.GroupBox1.Controls.Add(Me.TextBoxImagePagesCustom)
        Me.GroupBox1.Controls.Add(Me.RadioButtonImagePagesCustom)
        Me.GroupBox1.Controls.Add(Me.RadioButtonImageAfterPage)
        Me.GroupBox1.Controls.Add(Me.RadioButtonImageFirstPage)
        Me.GroupBox1.Controls.Add(Me.RadioButtonImageAllpages)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pages to be Edited"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox5.TabIndex = 11
        Me.PictureBox5.TabStop = False
        '
        'TextBoxImagePagesCustom
        '
        Me.TextBoxImagePagesCustom.Enabled = False
        Me.TextBoxImagePagesCustom.Location = New System.Drawing.Point(72, 80)
        Me.TextBoxImagePagesCustom.Name = "TextBoxImagePagesCustom"
        Me.TextBoxImagePagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxImagePagesCustom.TabIndex = 9
        Me.TextBoxImagePagesCustom.TabStop = False
        '
        'RadioButtonImagePagesCustom
        '
        Me.RadioButtonImagePagesCustom.Location = New System.Drawing.Point(8, 82)
        Me.RadioButtonImagePagesCustom.Name = "RadioButtonImagePagesCustom"
        Me.RadioButtonImagePagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonImagePagesCustom.TabIndex = 8
        Me.RadioButtonImagePagesCustom.Text = "Custom"
        '
        'RadioButtonImageAfterPage
        '
        Me.RadioButtonImageAfterPage.Location = New System.Drawing.Point(8, 62)
        Me.RadioButtonImageAfterPage.Name = "RadioButtonImageAfterPage"
        Me.RadioButtonImageAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonImageAfterPage.TabIndex = 7
        Me.RadioButtonImageAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonImageFirstPage
        '
        Me.RadioButtonImageFirstPage.Location = New System.Drawing.Point(8, 42)
        Me.RadioButtonImageFirstPage.Name = "RadioButtonImageFirstPage"
        Me.RadioButtonImageFirstPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonImageFirstPage.TabIndex = 6
        Me.RadioButtonImageFirstPage.Text = "First Page Only"
        '
        'RadioButtonImageAllpages
        '
        Me.RadioButtonImageAllpages.Checked = True
        Me.RadioButtonImageAllpages.Location = New System.Drawing.Point(8, 22)
        Me.RadioButtonImageAllpages.Name = "RadioButtonImageAllpages"
        Me.RadioButtonImageAllpages.Size = New System.Drawing.Size(112, 18)
        Me.RadioButtonImageAllpages.TabIndex = 5
        Me.RadioButtonImageAllpages.TabStop = True
        Me.RadioButtonImageAllpages.Text = "All Pages"
        '
        'TabPageBarcode
        '
        Me.TabPageBarcode.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageBarcode.Controls.Add(Me.LinkLabelSpecialCharacters4)
        Me.TabPageBarcode.Controls.Add(Me.ButtonBarcodeClear)
        Me.TabPageBarcode.Controls.Add(Me.Label44)
        Me.TabPageBarcode.Controls.Add(Me.LabelHelp9)
        Me.TabPageBarcode.Controls.Add(Me.TextBoxBarcodeText)
        Me.TabPageBarcode.Controls.Add(Me.Label32)
        Me.TabPageBarcode.Controls.Add(Me.ComboBoxBarcodes)
        Me.TabPageBarcode.Controls.Add(Me.GroupBox10)
        Me.TabPageBarcode.Controls.Add(Me.GroupBox6)
        Me.TabPageBarcode.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBarcode.Name = "TabPageBarcode"
        Me.TabPageBarcode.Size = New System.Drawing.Size(566, 230)
        Me.TabPageBarcode.TabIndex = 3
        Me.TabPageBarcode.Text = "   Barcode   "
        Me.TabPageBarcode.Visible = False
        '
        'LinkLabelSpecialCharacters4
        '
        Me.LinkLabelSpecialCharacters4.AutoSize = True
        Me.LinkLabelSpecialCharacters4.Location = New System.Drawing.Point(249, 63)
        Me.LinkLabelSpecialCharacters4.Name = "LinkLabelSpecialCharacters4"
        Me.LinkLabelSpecialCharacters4.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabelSpecialCharacters4.TabIndex = 19
        Me.LinkLabelSpecialCharacters4.TabStop = True
        Me.LinkLabelSpecialCharacters4.Text = "Special Characters"
        '
        'ButtonBarcodeClear
        '
        Me.ButtonBarcodeClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonBarcodeClear.Location = New System.Drawing.Point(504, 204)
        Me.ButtonBarcodeClear.Name = "ButtonBarcodeClear"
        Me.ButtonBarcodeClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonBarcodeClear.TabIndex = 18
        Me.ButtonBarcodeClear.TabStop = False
        Me.ButtonBarcodeClear.Text = "Clear"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(246, 24)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 16)
        Me.Label44.TabIndex = 10
        Me.Label44.Text = "Barcode Text"
        '
        'LabelHelp9
        '
        Me.LabelHelp9.Cursor = System.Windows.Forms.Cursors.Help
        Me.LabelHelp9.Image = CType(resources.GetObject("LabelHelp9.Image"), System.Drawing.Image)
        Me.LabelHelp9.Location = New System.Drawing.Point(320, 16)
        Me.LabelHelp9.Name = "LabelHelp9"
        Me.LabelHelp9.Size = New System.Drawing.Size(24, 24)
        Me.LabelHelp9.TabIndex = 9
        '
        'TextBoxBarcodeText
        '
        Me.TextBoxBarcodeText.Location = New System.Drawing.Point(248, 40)
        Me.TextBoxBarcodeText.Name = "TextBoxBarcodeText"
        Me.TextBoxBarcodeText.Size = New System.Drawing.Size(128, 20)
        Me.TextBoxBarcodeText.TabIndex = 4
        Me.TextBoxBarcodeText.TabStop = False
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(16, 24)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 16)
        Me.Label32.TabIndex = 3
        Me.Label32.Text = "Symbology"
        '
        'ComboBoxBarcodes
        '
        Me.ComboBoxBarcodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBarcodes.Location = New System.Drawing.Point(16, 40)
        Me.ComboBoxBarcodes.Name = "ComboBoxBarcodes"
        Me.ComboBoxBarcodes.Size = New System.Drawing.Size(168, 21)
        Me.ComboBoxBarcodes.TabIndex = 2
        Me.ComboBoxBarcodes.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.LabelBarcodeTop)
        Me.GroupBox10.Controls.Add(Me.LabelBarcodeLeft)
        Me.GroupBox10.Controls.Add(Me.TextBoxBarcodeTop)
        Me.GroupBox10.Controls.Add(Me.TextBoxBarcodeLeft)
        Me.GroupBox10.Location = New System.Drawing.Point(248, 88)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(128, 112)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Location"
        '
        'LabelBarcodeTop
        '
        Me.LabelBarcodeTop.Location = New System.Drawing.Point(8, 64)
        Me.LabelBarcodeTop.Name = "LabelBarcodeTop"
        Me.LabelBarcodeTop.Size = New System.Drawing.Size(72, 16)
        Me.LabelBarcodeTop.TabIndex = 9
        Me.LabelBarcodeTop.Text = "Top (Inches)"
        '
        'LabelBarcodeLeft
        '
        Me.LabelBarcodeLeft.Location = New System.Drawing.Point(8, 24)
        Me.LabelBarcodeLeft.Name = "LabelBarcodeLeft"
        Me.LabelBarcodeLeft.Size = New System.Drawing.Size(72, 16)
        Me.LabelBarcodeLeft.TabIndex = 7
        Me.LabelBarcodeLeft.Text = "Left (Inches)"
        '
        'TextBoxBarcodeTop
        '
        Me.TextBoxBarcodeTop.Location = New System.Drawing.Point(10, 80)
        Me.TextBoxBarcodeTop.Name = "TextBoxBarcodeTop"
        Me.TextBoxBarcodeTop.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxBarcodeTop.TabIndex = 6
        Me.TextBoxBarcodeTop.TabStop = False
        '
        'TextBoxBarcodeLeft
        '
        Me.TextBoxBarcodeLeft.Location = New System.Drawing.Point(10, 40)
        Me.TextBoxBarcodeLeft.Name = "TextBoxBarcodeLeft"
        Me.TextBoxBarcodeLeft.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxBarcodeLeft.TabIndex = 5
        Me.TextBoxBarcodeLeft.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.PictureBox6)
        Me.GroupBox6.Controls.Add(Me.TextBoxBarcodePagesCustom)
        Me.GroupBox6.Controls.Add(Me.RadioButtonBarcodePagesCustom)
        Me.GroupBox6.Controls.Add(Me.RadioButtonBarcodeAfterPage)
        Me.GroupBox6.Controls.Add(Me.RadioButtonBarcodeFirstPage)
        Me.GroupBox6.Controls.Add(Me.RadioButtonBarcodeAllpages)
        Me.GroupBox6.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pages to be Edited"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox6.TabIndex = 11
        Me.PictureBox6.TabStop = False
        '
        'TextBoxBarcodePagesCustom
        '
        Me.TextBoxBarcodePagesCustom.Enabled = False
        Me.TextBoxBarcodePagesCustom.Location = New System.Drawing.Point(72, 80)
        Me.TextBoxBarcodePagesCustom.Name = "TextBoxBarcodePagesCustom"
        Me.TextBoxBarcodePagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxBarcodePagesCustom.TabIndex = 9
        Me.TextBoxBarcodePagesCustom.TabStop = False
        '
        'RadioButtonBarcodePagesCustom
        '
        Me.RadioButtonBarcodePagesCustom.Location = New System.Drawing.Point(8, 82)
        Me.RadioButtonBarcodePagesCustom.Name = "RadioButtonBarcodePagesCustom"
        Me.RadioButtonBarcodePagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonBarcodePagesCustom.TabIndex = 8
        Me.RadioButtonBarcodePagesCustom.Text = "Custom"
        '
        'RadioButtonBarcodeAfterPage
        '
        Me.RadioButtonBarcodeAfterPage.Location = New System.Drawing.Point(8, 62)
        Me.RadioButtonBarcodeAfterPage.Name = "RadioButtonBarcodeAfterPage"
        Me.RadioButtonBarcodeAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonBarcodeAfterPage.TabIndex = 7
        Me.RadioButtonBarcodeAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonBarcodeFirstPage
        '
        Me.RadioButtonBarcodeFirstPage.Location = New System.Drawing.Point(8, 42)
        Me.RadioButtonBarcodeFirstPage.Name = "RadioButtonBarcodeFirstPage"
        Me.RadioButtonBarcodeFirstPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonBarcodeFirstPage.TabIndex = 6
        Me.RadioButtonBarcodeFirstPage.Text = "First Page Only"
        '
        'RadioButtonBarcodeAllpages
        '
        Me.RadioButtonBarcodeAllpages.Checked = True
        Me.RadioButtonBarcodeAllpages.Location = New System.Drawing.Point(8, 22)
        Me.RadioButtonBarcodeAllpages.Name = "RadioButtonBarcodeAllpages"
        Me.RadioButtonBarcodeAllpages.Size = New System.Drawing.Size(120, 18)
        Me.RadioButtonBarcodeAllpages.TabIndex = 5
        Me.RadioButtonBarcodeAllpages.TabStop = True
        Me.RadioButtonBarcodeAllpages.Text = "All Pages"
        '
        'TabPageRedaction
        '
        Me.TabPageRedaction.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageRedaction.Controls.Add(Me.RadioButtonRedactionHighlightYellow)
        Me.TabPageRedaction.Controls.Add(Me.ButtonRedactionClear)
        Me.TabPageRedaction.Controls.Add(Me.RadioButtonRedactBlack)
        Me.TabPageRedaction.Controls.Add(Me.RadioButtonRedactionWhite)
        Me.TabPageRedaction.Controls.Add(Me.GroupBox12)
        Me.TabPageRedaction.Controls.Add(Me.GroupBox11)
        Me.TabPageRedaction.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRedaction.Name = "TabPageRedaction"
        Me.TabPageRedaction.Size = New System.Drawing.Size(566, 230)
        Me.TabPageRedaction.TabIndex = 7
        Me.TabPageRedaction.Text = "   Redaction/Highlighting   "
        Me.TabPageRedaction.Visible = False
        '
        'RadioButtonRedactionHighlightYellow
        '
        Me.RadioButtonRedactionHighlightYellow.Location = New System.Drawing.Point(24, 60)
        Me.RadioButtonRedactionHighlightYellow.Name = "RadioButtonRedactionHighlightYellow"
        Me.RadioButtonRedactionHighlightYellow.Size = New System.Drawing.Size(136, 20)
        Me.RadioButtonRedactionHighlightYellow.TabIndex = 19
        Me.RadioButtonRedactionHighlightYellow.Text = "Highlight in Yellow"
        '
        'ButtonRedactionClear
        '
        Me.ButtonRedactionClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonRedactionClear.Location = New System.Drawing.Point(504, 204)
        Me.ButtonRedactionClear.Name = "ButtonRedactionClear"
        Me.ButtonRedactionClear.Size = New System.Drawing.Size(56, 20)
        Me.ButtonRedactionClear.TabIndex = 18
        Me.ButtonRedactionClear.TabStop = False
        Me.ButtonRedactionClear.Text = "Clear"
        '
        'RadioButtonRedactBlack
        '
        Me.RadioButtonRedactBlack.Location = New System.Drawing.Point(24, 38)
        Me.RadioButtonRedactBlack.Name = "RadioButtonRedactBlack"
        Me.RadioButtonRedactBlack.Size = New System.Drawing.Size(160, 16)
        Me.RadioButtonRedactBlack.TabIndex = 4
        Me.RadioButtonRedactBlack.Text = "Redact Black (black-out)"
        '
        'RadioButtonRedactionWhite
        '
        Me.RadioButtonRedactionWhite.Checked = True
        Me.RadioButtonRedactionWhite.Location = New System.Drawing.Point(24, 16)
        Me.RadioButtonRedactionWhite.Name = "RadioButtonRedactionWhite"
        Me.RadioButtonRedactionWhite.Size = New System.Drawing.Size(168, 16)
        Me.RadioButtonRedactionWhite.TabIndex = 3
        Me.RadioButtonRedactionWhite.TabStop = True
        Me.RadioButtonRedactionWhite.Text = "Redact White (white-out)"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.LabelRedactionHeight)
        Me.GroupBox12.Controls.Add(Me.LabelRedactionWidth)
        Me.GroupBox12.Controls.Add(Me.TextBoxRedactionHeight)
        Me.GroupBox12.Controls.Add(Me.TextBoxRedactionWidth)
        Me.GroupBox12.Controls.Add(Me.LabelRedactionTop)
        Me.GroupBox12.Controls.Add(Me.LabelRedactionLeft)
        Me.GroupBox12.Controls.Add(Me.TextBoxRedactionTop)
        Me.GroupBox12.Controls.Add(Me.TextBoxRedactionLeft)
        Me.GroupBox12.Location = New System.Drawing.Point(240, 88)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(176, 112)
        Me.GroupBox12.TabIndex = 2
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Location"
        '
        'LabelRedactionHeight
        '
        Me.LabelRedactionHeight.Location = New System.Drawing.Point(94, 64)
        Me.LabelRedactionHeight.Name = "LabelRedactionHeight"
        Me.LabelRedactionHeight.Size = New System.Drawing.Size(80, 16)
        Me.LabelRedactionHeight.TabIndex = 13
        Me.LabelRedactionHeight.Text = "Height (Inches)"
        '
        'LabelRedactionWidth
        '
        Me.LabelRedactionWidth.Location = New System.Drawing.Point(94, 24)
        Me.LabelRedactionWidth.Name = "LabelRedactionWidth"
        Me.LabelRedactionWidth.Size = New System.Drawing.Size(80, 16)
        Me.LabelRedactionWidth.TabIndex = 12
        Me.LabelRedactionWidth.Text = "Width (Inches)"
        '
        'TextBoxRedactionHeight
        '
        Me.TextBoxRedactionHeight.Location = New System.Drawing.Point(96, 80)
        Me.TextBoxRedactionHeight.Name = "TextBoxRedactionHeight"
        Me.TextBoxRedactionHeight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxRedactionHeight.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxRedactionHeight.TabIndex = 11
        Me.TextBoxRedactionHeight.TabStop = False
        '
        'TextBoxRedactionWidth
        '
        Me.TextBoxRedactionWidth.Location = New System.Drawing.Point(96, 40)
        Me.TextBoxRedactionWidth.Name = "TextBoxRedactionWidth"
        Me.TextBoxRedactionWidth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxRedactionWidth.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxRedactionWidth.TabIndex = 10
        Me.TextBoxRedactionWidth.TabStop = False
        '
        'LabelRedactionTop
        '
        Me.LabelRedactionTop.Location = New System.Drawing.Point(4, 64)
        Me.LabelRedactionTop.Name = "LabelRedactionTop"
        Me.LabelRedactionTop.Size = New System.Drawing.Size(72, 16)
        Me.LabelRedactionTop.TabIndex = 9
        Me.LabelRedactionTop.Text = "Top (Inches)"
        '
        'LabelRedactionLeft
        '
        Me.LabelRedactionLeft.Location = New System.Drawing.Point(4, 24)
        Me.LabelRedactionLeft.Name = "LabelRedactionLeft"
        Me.LabelRedactionLeft.Size = New System.Drawing.Size(72, 16)
        Me.LabelRedactionLeft.TabIndex = 7
        Me.LabelRedactionLeft.Text = "Left (Inches)"
        '
        'TextBoxRedactionTop
        '
        Me.TextBoxRedactionTop.Location = New System.Drawing.Point(6, 80)
        Me.TextBoxRedactionTop.Name = "TextBoxRedactionTop"
        Me.TextBoxRedactionTop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxRedactionTop.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxRedactionTop.TabIndex = 6
        Me.TextBoxRedactionTop.TabStop = False
        '
        'TextBoxRedactionLeft
        '
        Me.TextBoxRedactionLeft.Location = New System.Drawing.Point(6, 40)
        Me.TextBoxRedactionLeft.Name = "TextBoxRedactionLeft"
        Me.TextBoxRedactionLeft.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxRedactionLeft.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxRedactionLeft.TabIndex = 5
        Me.TextBoxRedactionLeft.TabStop = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.PictureBox7)
        Me.GroupBox11.Controls.Add(Me.TextBoxRedactionPagesCustom)
        Me.GroupBox11.Controls.Add(Me.RadioButtonRedactionPagesCustom)
        Me.GroupBox11.Controls.Add(Me.RadioButtonRedactionAfterPage)
        Me.GroupBox11.Controls.Add(Me.RadioButtonRedactionFirstPage)
        Me.GroupBox11.Controls.Add(Me.RadioButtonRedactionAllpages)
        Me.GroupBox11.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(160, 112)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Pages to be Edited"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(138, 82)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox7.TabIndex = 11
        Me.PictureBox7.TabStop = False
        '
        'TextBoxRedactionPagesCustom
        '
        Me.TextBoxRedactionPagesCustom.Enabled = False
        Me.TextBoxRedactionPagesCustom.Location = New System.Drawing.Point(72, 82)
        Me.TextBoxRedactionPagesCustom.Name = "TextBoxRedactionPagesCustom"
        Me.TextBoxRedactionPagesCustom.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxRedactionPagesCustom.TabIndex = 9
        Me.TextBoxRedactionPagesCustom.TabStop = False
        '
        'RadioButtonRedactionPagesCustom
        '
        Me.RadioButtonRedactionPagesCustom.Location = New System.Drawing.Point(8, 82)
        Me.RadioButtonRedactionPagesCustom.Name = "RadioButtonRedactionPagesCustom"
        Me.RadioButtonRedactionPagesCustom.Size = New System.Drawing.Size(72, 16)
        Me.RadioButtonRedactionPagesCustom.TabIndex = 8
        Me.RadioButtonRedactionPagesCustom.Text = "Custom"
        '
        'RadioButtonRedactionAfterPage
        '
        Me.RadioButtonRedactionAfterPage.Location = New System.Drawing.Point(8, 62)
        Me.RadioButtonRedactionAfterPage.Name = "RadioButtonRedactionAfterPage"
        Me.RadioButtonRedactionAfterPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonRedactionAfterPage.TabIndex = 7
        Me.RadioButtonRedactionAfterPage.Text = "All Pages After Page 1"
        '
        'RadioButtonRedactionFirstPage
        '
        Me.RadioButtonRedactionFirstPage.Location = New System.Drawing.Point(8, 42)
        Me.RadioButtonRedactionFirstPage.Name = "RadioButtonRedactionFirstPage"
        Me.RadioButtonRedactionFirstPage.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonRedactionFirstPage.TabIndex = 6
        Me.RadioButtonRedactionFirstPage.Text = "First Page Only"
        '
        'RadioButtonRedactionAllpages
        '
        Me.RadioButtonRedactionAllpages.Checked = True
        Me.RadioButtonRedactionAllpages.Location = New System.Drawing.Point(8, 22)
        Me.RadioButtonRedactionAllpages.Name = "RadioButtonRedactionAllpages"
        Me.RadioButtonRedactionAllpages.Size = New System.Drawing.Size(136, 18)
        Me.RadioButtonRedactionAllpages.TabIndex = 5
        Me.RadioButtonRedactionAllpages.TabStop = True
        Me.RadioButtonRedactionAllpages.Text = "All Pages"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.LabelEditNumberFolders)
        Me.GroupBox16.Controls.Add(Me.LabelEditNumberFiles)
        Me.GroupBox16.Controls.Add(Me.LabelEditSourceFolder)
        Me.GroupBox16.Controls.Add(Me.Label51)
        Me.GroupBox16.Controls.Add(Me.Label52)
        Me.GroupBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox16.Location = New System.Drawing.Point(363, 54)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(230, 72)
        Me.GroupBox16.TabIndex = 57
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Source"
        '
        'LabelEditNumberFolders
        '
        Me.LabelEditNumberFolders.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelEditNumberFolders.Location = New System.Drawing.Point(96, 48)
        Me.LabelEditNumberFolders.Name = "LabelEditNumberFolders"
        Me.LabelEditNumberFolders.Size = New System.Drawing.Size(40, 16)
        Me.LabelEditNumberFolders.TabIndex = 31
        '
        'LabelEditNumberFiles
        '
        Me.LabelEditNumberFiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelEditNumberFiles.Location = New System.Drawing.Point(96, 32)
        Me.LabelEditNumberFiles.Name = "LabelEditNumberFiles"
        Me.LabelEditNumberFiles.Size = New System.Drawing.Size(40, 16)
        Me.LabelEditNumberFiles.TabIndex = 30
        '
        'LabelEditSourceFolder
        '
        Me.LabelEditSourceFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelEditSourceFolder.Location = New System.Drawing.Point(8, 16)
        Me.LabelEditSourceFolder.Name = "LabelEditSourceFolder"
        Me.LabelEditSourceFolder.Size = New System.Drawing.Size(192, 14)
        Me.LabelEditSourceFolder.TabIndex = 29
        Me.LabelEditSourceFolder.Text = "Folder:"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 48)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(88, 16)
        Me.Label51.TabIndex = 28
        Me.Label51.Text = "Number Folders:"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(8, 32)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(88, 16)
        Me.Label52.TabIndex = 27
        Me.Label52.Text = "Number of Files:"
        '
        'ButtonTestRun
        '
        Me.ButtonTestRun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonTestRun.Location = New System.Drawing.Point(292, 464)
        Me.ButtonTestRun.Name = "ButtonTestRun"
        Me.ButtonTestRun.Size = New System.Drawing.Size(80, 22)
        Me.ButtonTestRun.TabIndex = 61
        Me.ButtonTestRun.Text = "Test Run"
        '
        'ButtonClearTab
        '
        Me.ButtonClearTab.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonClearTab.Location = New System.Drawing.Point(123, 464)
        Me.ButtonClearTab.Name = "ButtonClearTab"
        Me.ButtonClearTab.Size = New System.Drawing.Size(80, 22)
        Me.ButtonClearTab.TabIndex = 60
        Me.ButtonClearTab.Text = "Clear All Tabs"
        '
        'ButtonEditOK
        '
        Me.ButtonEditOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonEditOK.Location = New System.Drawing.Point(431, 464)
        Me.ButtonEditOK.Name = "ButtonEditOK"
        Me.ButtonEditOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonEditOK.TabIndex = 59
        Me.ButtonEditOK.Text = "OK"
        '
        'ButtonEditStop
        '
        Me.ButtonEditStop.Enabled = False
        Me.ButtonEditStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonEditStop.Location = New System.Drawing.Point(27, 464)
        Me.ButtonEditStop.Name = "ButtonEditStop"
        Me.ButtonEditStop.Size = New System.Drawing.Size(80, 22)
        Me.ButtonEditStop.TabIndex = 58
        Me.ButtonEditStop.Text = "Stop"
        '
        'ButtonResetFilterEdit
        '
        Me.ButtonResetFilterEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonResetFilterEdit.Location = New System.Drawing.Point(203, 129)
        Me.ButtonResetFilterEdit.Name = "ButtonResetFilterEdit"
        Me.ButtonResetFilterEdit.Size = New System.Drawing.Size(48, 18)
        Me.ButtonResetFilterEdit.TabIndex = 68
        Me.ButtonResetFilterEdit.Text = "Reset"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(203, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Filter"
        '
        'TextBoxEditFilter
        '
        Me.TextBoxEditFilter.Location = New System.Drawing.Point(203, 105)
        Me.TextBoxEditFilter.Name = "TextBoxEditFilter"
        Me.TextBoxEditFilter.Size = New System.Drawing.Size(136, 20)
        Me.TextBoxEditFilter.TabIndex = 66
        Me.TextBoxEditFilter.Text = "*.pdf"
        '
        'CheckBoxEditSubfolders
        '
        Me.CheckBoxEditSubfolders.Location = New System.Drawing.Point(23, 114)
        Me.CheckBoxEditSubfolders.Name = "CheckBoxEditSubfolders"
        Me.CheckBoxEditSubfolders.Size = New System.Drawing.Size(174, 16)
        Me.CheckBoxEditSubfolders.TabIndex = 65
        Me.CheckBoxEditSubfolders.Text = "Include Nested Subfolders"
        '
        'ButtonEditFolder
        '
        Me.ButtonEditFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonEditFolder.Location = New System.Drawing.Point(23, 89)
        Me.ButtonEditFolder.Name = "ButtonEditFolder"
        Me.ButtonEditFolder.Size = New System.Drawing.Size(144, 24)
        Me.ButtonEditFolder.TabIndex = 64
        Me.ButtonEditFolder.Text = "Select All Files in Folder"
        '
        'ButtonEditSelected
        '
        Me.ButtonEditSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonEditSelected.Location = New System.Drawing.Point(23, 44)
        Me.ButtonEditSelected.Name = "ButtonEditSelected"
        Me.ButtonEditSelected.Size = New System.Drawing.Size(144, 24)
        Me.ButtonEditSelected.TabIndex = 63
        Me.ButtonEditSelected.Text = "Select Individual File(s)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.ToolStripProgressBar2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 494)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(617, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 69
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
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        Me.ToolStripProgressBar2.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Label1"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(517, 464)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 22)
        Me.ButtonCancel.TabIndex = 71
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Location = New System.Drawing.Point(513, 6)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(80, 22)
        Me.ButtonHelp.TabIndex = 72
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(320, 16)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabel1.TabIndex = 19
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Special Characters"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(88, 16)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(88, 16)
        Me.LinkLabel2.TabIndex = 18
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Placeholders"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(504, 206)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 20)
        Me.Button1.TabIndex = 17
        Me.Button1.TabStop = False
        Me.Button1.Text = "Clear"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(336, 176)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(64, 16)
        Me.CheckBox1.TabIndex = 16
        Me.CheckBox1.Text = "Italic"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(336, 152)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox2.TabIndex = 15
        Me.CheckBox2.Text = "Underline"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(336, 128)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox3.TabIndex = 14
        Me.CheckBox3.Text = "Bold"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 112)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pages to be Edited"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(82, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(72, 82)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(64, 20)
        Me.TextBox1.TabIndex = 9
        Me.TextBox1.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(8, 84)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(72, 16)
        Me.RadioButton1.TabIndex = 8
        Me.RadioButton1.Text = "Custom"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(136, 18)
        Me.RadioButton2.TabIndex = 7
        Me.RadioButton2.Text = "All Pages After Page 1"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 44)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(104, 18)
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.Text = "First Page Only"
        '
        'RadioButton4
        '
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(8, 24)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(96, 18)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "All Pages"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Text String"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(16, 32)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(400, 64)
        Me.TextBox2.TabIndex = 10
        Me.TextBox2.TabStop = False
        Me.TextBox2.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(430, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Location"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(190, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Font Size"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(190, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Font Type"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(260, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Text Color"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(264, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Color"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.ComboBox1)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.TextBox3)
        Me.GroupBox9.Controls.Add(Me.TextBox4)
        Me.GroupBox9.Enabled = False
        Me.GroupBox9.Location = New System.Drawing.Point(418, 58)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(112, 142)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = " Custom Location"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Alignment"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(16, 114)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(88, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(14, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Top (Inches)"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Left (Inches)"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(16, 72)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(64, 20)
        Me.TextBox3.TabIndex = 1
        Me.TextBox3.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(16, 32)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(64, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.TabStop = False
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(192, 176)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(48, 20)
        Me.TextBox5.TabIndex = 2
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "12"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(192, 128)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.TabIndex = 1
        Me.ComboBox2.TabStop = False
        Me.ComboBox2.Text = "ComboBox1"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(432, 32)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox3.TabIndex = 0
        Me.ComboBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(82, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "or"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(617, 516)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonResetFilterEdit)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxEditFilter)
        Me.Controls.Add(Me.CheckBoxEditSubfolders)
        Me.Controls.Add(Me.ButtonEditFolder)
        Me.Controls.Add(Me.ButtonEditSelected)
        Me.Controls.Add(Me.ButtonTestRun)
        Me.Controls.Add(Me.ButtonClearTab)
        Me.Controls.Add(Me.ButtonEditOK)
        Me.Controls.Add(Me.ButtonEditStop)
        Me.Controls.Add(Me.GroupBox16)
        Me.Controls.Add(Me.TabControl2)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.TabControl2.ResumeLayout(False)
        Me.TabPageAnnotation.ResumeLayout(False)
        Me.TabPageAnnotation.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxAnnotationLocation.ResumeLayout(False)
        Me.GroupBoxAnnotationLocation.PerformLayout()
        Me.TabPageStamp.ResumeLayout(False)
        Me.TabPageStamp.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageWatermark.ResumeLayout(False)
        Me.TabPageWatermark.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageImage.ResumeLayout(False)
        Me.TabPageImage.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageBarcode.ResumeLayout(False)
        Me.TabPageBarcode.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRedaction.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
