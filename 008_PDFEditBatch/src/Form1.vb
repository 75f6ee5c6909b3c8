' Declares the controls and shared state of a Windows Forms window that edits PDF files with the
' PDF4NET library. Controls cover folder and file-filter choice, tab pages for annotation, stamp
' and watermark settings, menus, and a status strip with progress bars. The Private fields below
' them hold the settings and counters for a batch run. Being class-level fields, they start as
' zero, False or Nothing and keep their values from one run to the next, so a run must set every
' value it relies on before it begins.
Imports O2S.Components.PDF4NET

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' An IContainer lets the form group non-control components such as the tool tips and the image
    ''' list, so they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods attach to this field's events through Handles clauses; assigning a
    ''' new object to such a field unhooks those handlers from the old object and hooks them to the
    ''' new one.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Uses the older MainMenu and MenuItem classes rather than a MenuStrip, so menu items raise
    ''' Click through MenuItem and are not ToolStrip items.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUndo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemClose As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPaperStock As System.Windows.Forms.MenuItem


    ''' <summary>
    ''' Holds the tab pages for annotation, stamp and watermark settings.
    ''' </summary>
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageAnnotation As System.Windows.Forms.TabPage
    Friend WithEvents LinkLabelPlaceholders As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonAnnotationClear As System.Windows.Forms.Button
    Friend WithEvents CheckBoxAnnotationItalic As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAnnotationUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAnnotationBold As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Holds the custom page text that goes with the custom radio button below.
    ''' </summary>
    Friend WithEvents TextBoxAnnotationPagesCustom As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonAnnotationPagesCustom As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAnnotationAfterPage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAnnotationFirstPage As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' RadioButtons that share one container clear each other when AutoCheck is on, so only one of
    ''' these page choices is checked at a time.
    ''' </summary>
    Friend WithEvents RadioButtonAnnotationAllpages As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAnnotationText As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LabelAnnotationColor As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAnnotationLocation As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAnnotationAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAnnotationTop As System.Windows.Forms.Label
    Friend WithEvents LabelAnnotationLeft As System.Windows.Forms.Label
    Friend WithEvents TextBoxAnnotationTop As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnnotationLeft As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnnotationFontsize As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxAnnotationFont As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxAnnotationAlignmentDirect As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageStamp As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxStampLargeSize As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonStampClear As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxStampCentered As System.Windows.Forms.CheckBox
    Friend WithEvents LabelStampTop As System.Windows.Forms.Label
    Friend WithEvents LabelStampLeft As System.Windows.Forms.Label
    Friend WithEvents TextBoxStampTop As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStampLeft As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxStampPagesCustom As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonStampPagesCustom As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonStampAfterPage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonStampFirstPage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonStampAllpages As System.Windows.Forms.RadioButton
    Friend WithEvents TabPageWatermark As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxWatermarkUpperCase As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWatermarkOutlineLetters As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonTestRun As System.Windows.Forms.Button
    Friend WithEvents ButtonClearTab As System.Windows.Forms.Button
    Friend WithEvents ButtonEditOK As System.Windows.Forms.Button
    Friend WithEvents ButtonEditStop As System.Windows.Forms.Button
    Friend WithEvents ButtonResetFilterEdit As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEditFilter As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEditSubfolders As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonEditFolder As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A ToolStripProgressBar throws ArgumentOutOfRangeException if Value is set outside Minimum to
    ''' Maximum, so any value written to either bar must be kept in that range.
    ''' </summary>
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripProgressBar2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents ComboBoxStamps As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabelSpecialCharacters As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelSpecialcharacters2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelSpecialCharacters3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelSpecialCharacters4 As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonImageCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' A second ToolTip instance, separate from ToolTip1; each keeps its own delay and display
    ''' settings.
    ''' </summary>
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonEditSelected As System.Windows.Forms.Button

#End Region

#Region " Web Form Designer Generated Code "

#Region " Code added "


#Region " Declaration of variables  "
    'Declaration of local variables
    'variables for the edit function
    ''' <summary>
    ''' As a form field it keeps its value between runs. A cancel leaves it True until code sets it
    ''' back to False, so it must be cleared before a new run starts.
    ''' </summary>
    Private abort As Boolean                     'if this variable is set to TRUE during the runOK()-function, the function is canceled
    ''' <summary>
    ''' Integer arithmetic in Visual Basic is overflow-checked by default, so a count beyond
    ''' 2,147,483,647 raises OverflowException instead of wrapping.
    ''' </summary>
    Private nrFiles As Integer                   'number of files processed
    ''' <summary>
    ''' Like nrFiles, this starts at 0 and is not reset by its declaration between runs.
    ''' </summary>
    Private nrFolders As Integer

    ''' <summary>
    ''' Nothing until assigned, so code that shows it must handle an unset value.
    ''' </summary>
    Private Points_msg As String                 'The help text on points, cm and negative positions
    ''' <summary>
    ''' Each Bitmap holds unmanaged GDI+ memory, so the field that holds an image owns it. The old
    ''' bitmap should be disposed when the field is pointed at a new one or the form closes.
    ''' </summary>
    Private bmp_stamp As Drawing.Bitmap          'the bitmap which contains the stamp as backgroundimage in the editor
    Private image_bmp As Drawing.Bitmap          'the image which is the image that the user can select 
    Private bmp_redaction As Drawing.Bitmap      'the bitmap which contains the redaction as backgroundimage in the editor
    Private bmp_watermark As Drawing.Bitmap      'the bitmap which contains the watermark as backgroundimage in the editor

    ''' <summary>
    ''' Dim at class level gives a Private field, the same as the declarations around it. Long
    ''' permits serials far past the Integer limit.
    ''' </summary>
    Dim incrementserial As Long                  'contains the number which will give the serial number inside the folder for every file

    ''' <summary>
    ''' False by default, so demo behaviour applies only after code sets it to True.
    ''' </summary>
    Private demoversion As Boolean
    Private applicationname As String

    ''' <summary>
    ''' As a Double, dividing by this while it is 0 gives Infinity or NaN rather than an exception.
    ''' For example, 3 files done out of 12 gives 0.25, but 3 out of 0 gives Infinity.
    ''' </summary>
    Dim amount_total As Double                   'total of files to be batch processed

    ''' <summary>
    ''' Holds a folder path string; Nothing until assigned.
    ''' </summary>
    Private origfolder As String
    'variables for redaction
    ''' <summary>
    ''' One As clause covers all four names, so each is Integer. A fractional value such as 12.5 has
    ''' to be rounded before it is stored here.
    ''' </summary>
    Private redaction_left, redaction_top, redaction_width, redaction_height As Integer
    'variables for watermark
    ''' <summary>
    ''' watermark_location is Single. watermark_angle, declared with the watermark font, is
    ''' Integer, so an angle like 45.5 cannot be kept.
    ''' </summary>
    Private watermark_location As Single
    ''' <summary>
    ''' Nothing until assigned. Len(watermark_string) returns 0 for Nothing, but
    ''' watermark_string.Length would throw NullReferenceException.
    ''' </summary>
    Private watermark_string As String
    'variables for stamp
    Private stamp_left, stamp_top As Integer
    ''' <summary>
    ''' Defaults to False, so the left and top values apply unless this is set.
    ''' </summary>
    Private stamp_centered As Boolean
    ''' <summary>
    ''' An Integer with default 0.
    ''' </summary>
    Private stamp_size As Integer
    'variables for annotation
    Private annotation_fontsize As Single
    ''' <summary>
    ''' Unlike the numeric settings, this reference field has no usable default: it is Nothing until
    ''' a brush is created.
    ''' </summary>
    Private annotation_brush As O2S.Components.PDF4NET.Graphics.PDFBrush
    ''' <summary>
    ''' Integer positions, so a value typed as 10.7 must be converted, and CInt rounds it to 11.
    ''' </summary>
    Private annotation_left, annotation_top As Integer
    ''' <summary>
    ''' A PDF4NET font object, Nothing until created, so annotation text cannot be drawn before it
    ''' is set.
    ''' </summary>
    Private annotation_font As O2S.Components.PDF4NET.Graphics.Fonts.PDFFont
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until assigned. UBound or a For Each over
    ''' it throws until then, and Split of an empty string gives one empty element, not zero.
    ''' </summary>
    Private annotation_text() As String
    ''' <summary>
    ''' SizeF is a structure, so it starts as 0 by 0 and is copied on assignment, never shared.
    ''' </summary>
    Private annotation_sizemultiline As SizeF
    Private annotation_nrlines As Integer
    ''' <summary>
    ''' A Single, so line heights such as 12.5 keep their fraction, unlike the Integer positions.
    ''' </summary>
    Private annotation_textheight As Single
    ''' <summary>
    ''' The two alignment settings are separate Integers, both 0 by default, so an unset value reads
    ''' the same as a choice of the first option.
    ''' </summary>
    Private annotation_alignmentdirect As Integer
    Private annotation_alignment As Integer
    ''' <summary>
    ''' A System.Drawing font kept beside the PDF4NET font. The two are separate objects, so
    ''' changing one does not change the other. This font is also disposable, like the bitmaps.
    ''' </summary>
    Private annotation_font2 As System.Drawing.Font
    'variables for image
    Private image_left, image_top As Integer
    ''' <summary>
    ''' Both are Single and default to 0 until assigned.
    ''' </summary>
    Private image_transparency, image_ratio As Single
    'variables for barcode
    Private barcode_text As String
    ''' <summary>
    ''' An Integer code with default 0, so an unset symbology reads the same as whatever the code 0
    ''' selects.
    ''' </summary>
    Private barcode_symbology As Integer
    Private barcode_left, barcode_top As Integer
    ''' <summary>
    ''' Integer positions for notes, separate from the barcode positions above.
    ''' </summary>
    Private notes_left, notes_top As Integer
    ''' <summary>
    ''' One As clause makes all three Strings, each Nothing until assigned.
    ''' </summary>
    Private notes_text, notes_caption, notes_delete_caption As String
    ''' <summary>
    ''' A folder path; Nothing until set, so path joins using it fail or give a relative path until
    ''' it is assigned.
    ''' </summary>
    Private tempfolder As String
    'other variables
    Dim testrun As Boolean                           'this variable will be set when a testrun over one page of every pdf will be made
#End Region

#End Region


#End Region

End Class
