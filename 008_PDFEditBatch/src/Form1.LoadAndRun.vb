' Sets up a batch PDF markup form and runs the markup over a list of files. Form1_Load reads saved
' defaults from a per-user registry key, fills the option lists, empties or creates a temp folder,
' picks centimetre or inch units, and checks the command line to set DEMOVERSION. The selection
' handler and getfiles fill the shared filenamearray, nrFiles, nrFolders and origfolder. runOK
' reads these, turns the form settings into shared fields, asks for a destination, and calls
' savefile once per file. ButtonEditStop sets abort, which runOK checks before each file; files
' must be selected before runOK will do any work.
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------
        ' should be in Form1_Load procedure
        '------------------------------------

        applicationname = "PDF Markup (Batch Processing) "
        Me.Text = applicationname & " " & System.Windows.Forms.Application.ProductVersion.Substring(0, 3)

        Label1.Text = "Make sure that you have a safe backup of all affected files."

        '---------------------------
        ' get settings in registry
        '---------------------------

        Dim code As String
        Dim c As Color
        Dim stampdefault As String

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The key is opened under HKEY_CURRENT_USER. If it is missing, the block below creates it
        ' one level at a time and then reopens it, so the reads that follow have a key to read
        ' from.
        regKey = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)

        If regKey Is Nothing Then
            Dim softkey As Microsoft.Win32.RegistryKey
            Dim ikey As Microsoft.Win32.RegistryKey
            Dim pdfxkey As Microsoft.Win32.RegistryKey

            softkey = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)

            ikey = softkey.CreateSubKey("Daldanor Inc")
            pdfxkey = ikey.CreateSubKey("PDFX")
            softkey.Close()
            ikey.Close()
            pdfxkey.Close()
            regKey = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
        End If

        ' This value is overwritten by the command-line text before it is ever compared.
        code = regKey.GetValue("Code", "")

        Dim def_pposition As Integer
        Dim def_pangle As Integer
        ' GetValue returns an Object that is converted to Integer on assignment. The default of 1
        ' selects the second entry ("Center" and "Diagonal") in the position and angle lists
        ' filled below.
        def_pposition = regKey.GetValue("WatermarkPosition", 1)
        def_pangle = regKey.GetValue("WatermarkAngle", 1)

        ' Both defaults are semicolon-separated lists, and each entry becomes one combo item
        ' below.
        stampdefault = regKey.GetValue("StampDefault", "Confidential;Draft;Paid;FYI")
        Dim watermarkdefault As String
        watermarkdefault = regKey.GetValue("WatermarkDefault", "Copyright;Draft;Confidential")

        TextBoxBarcodeLeft.Text = regKey.GetValue("BarcodeLeft", "")
        TextBoxBarcodeTop.Text = regKey.GetValue("BarcodeTop", "")
        TextBoxStampLeft.Text = regKey.GetValue("StampLeft", "")
        TextBoxStampTop.Text = regKey.GetValue("StampTop", "")
        ' Centering defaults to True only when no stamp position was saved. A saved StampCentered
        ' value wins in either case.
        If TextBoxStampLeft.Text = "" And TextBoxStampTop.Text = "" Then
            CheckBoxStampCentered.Checked = regKey.GetValue("StampCentered", True)
        Else
            CheckBoxStampCentered.Checked = regKey.GetValue("StampCentered", False)
        End If

        CheckBoxWatermarkUpperCase.Checked = regKey.GetValue("WatermarkUpperCase", False)
        CheckBoxWatermarkOutlineLetters.Checked = regKey.GetValue("WatermarkOutline", False)

        regKey.Close()

        ' Help text for the position fields. Positions are entered in inches or cm and converted
        ' to points in runOK.
        Points_msg = "One Inch equals 72 Points; one cm equals 28 Points.  Please click on the 'Points Calculator' button for easy conversion."
        Points_msg = Points_msg + vbCrLf + vbCrLf + "For bottom-up and right-to-left specifications, use negative numbers.  For example a vertical value of -1 will place the object at the very bottom."

        ComboBoxAnnotationAlignmentDirect.Items.Clear()
        ComboBoxAnnotationAlignmentDirect.Items.Add("Bottom Left")
        ComboBoxAnnotationAlignmentDirect.Items.Add("Bottom Center")
        ComboBoxAnnotationAlignmentDirect.Items.Add("Bottom Right")
        ComboBoxAnnotationAlignmentDirect.Items.Add("Custom")
        ComboBoxAnnotationAlignmentDirect.SelectedIndex = 0

        ComboBoxAnnotationAlignment.Items.Clear()
        ComboBoxAnnotationAlignment.Items.Add("Align Left")
        ComboBoxAnnotationAlignment.Items.Add("Align Center")
        ComboBoxAnnotationAlignment.Items.Add("Align Right")
        ComboBoxAnnotationAlignment.SelectedIndex = 0

        ComboBoxAnnotationFont.Items.Add("Most Common")
        ComboBoxAnnotationFont.Items.Add("Times Roman")
        ComboBoxAnnotationFont.Items.Add("Courier")
        ComboBoxAnnotationFont.SelectedIndex = 0

        Dim watermarklist() As String
        ' Index 0 is always "[None]", so saved entries start at index 1. An empty saved string
        ' still gives one empty item, and a trailing ";" adds an empty entry.
        watermarklist = watermarkdefault.Split(";")
        ComboBoxWatermarks.Items.Clear()
        ComboBoxWatermarks.Items.Add("[None]")
        For i As Integer = 0 To watermarklist.GetUpperBound(0)
            ComboBoxWatermarks.Items.Add(watermarklist(i))
        Next
        ComboBoxWatermarks.SelectedIndex = 0

        Dim stamplist() As String
        stamplist = stampdefault.Split(";")

        ComboBoxStamps.Items.Clear()
        ComboBoxStamps.Items.Add("[None]")
        For i As Integer = 0 To stamplist.GetUpperBound(0)
            ComboBoxStamps.Items.Add(stamplist(i))
        Next
        ComboBoxStamps.SelectedIndex = 0

        ComboBoxBarcodes.Items.Clear()
        ComboBoxBarcodes.Items.Add("Codabar")
        ComboBoxBarcodes.Items.Add("Code11")
        ComboBoxBarcodes.Items.Add("Code128A")
        ComboBoxBarcodes.Items.Add("Code128")
        ComboBoxBarcodes.Items.Add("Code128B")
        ComboBoxBarcodes.Items.Add("Code128C")
        ComboBoxBarcodes.Items.Add("Code25")
        ComboBoxBarcodes.Items.Add("Code25Interleaved")
        ComboBoxBarcodes.Items.Add("Code39")
        ComboBoxBarcodes.Items.Add("Code39Extended")
        ComboBoxBarcodes.Items.Add("Code93")
        ComboBoxBarcodes.Items.Add("Code93Extended")
        ComboBoxBarcodes.Items.Add("EAN128")
        ComboBoxBarcodes.Items.Add("UPCA")
        ComboBoxBarcodes.Items.Add("UPCE")
        ComboBoxBarcodes.Items.Add("MSIPlessey")
        ComboBoxBarcodes.Items.Add("PostNet")

        ' Index 8 is "Code39" in the order above. runOK stores the SelectedIndex rather than the
        ' text, so reordering this list changes which symbology each index means.
        ComboBoxBarcodes.SelectedIndex = 8

        ComboBoxWatermarkPosition.Items.Clear()
        ComboBoxWatermarkPosition.Items.Add("Upper")
        ComboBoxWatermarkPosition.Items.Add("Center")
        ComboBoxWatermarkPosition.Items.Add("Lower")

        ComboBoxWatermarkAngle.Items.Clear()
        ComboBoxWatermarkAngle.Items.Add("Horizontal")
        ComboBoxWatermarkAngle.Items.Add("Diagonal")
        ComboBoxWatermarkAngle.Items.Add("Vertical")

        ' The saved indexes must be 0 to 2. A larger registry value makes SelectedIndex throw
        ' ArgumentOutOfRangeException.
        ComboBoxWatermarkPosition.SelectedIndex = def_pposition
        ComboBoxWatermarkAngle.SelectedIndex = def_pangle

        ComboBoxImageTransparency.Items.Clear()
        ' The items read " 0" through " 90". runOK recomputes the percentage as SelectedIndex *
        ' 10, so the item text is for display only.
        For i As Integer = 0 To 9
            ComboBoxImageTransparency.Items.Add(" " & i * 10)
        Next
        ComboBoxImageTransparency.SelectedIndex = 0

        ' adjust tabs background if form back is light

        c = Me.BackColor
        ' The tab pages are darkened by 24 per channel only when every channel is above 30, so no
        ' channel can go below 7. For example, 240,240,240 becomes 216,216,216.
        If c.R > 30 And c.G > 30 And c.B > 30 Then
            c = Color.FromArgb(255, c.R - 24, c.G - 24, c.B - 24)
            TabPageAnnotation.BackColor = c
            TabPageStamp.BackColor = c
            TabPageImage.BackColor = c
            TabPageBarcode.BackColor = c
            TabPageWatermark.BackColor = c
            TabPageRedaction.BackColor = c
        End If

        ' Leftover files from earlier test runs are deleted here. A file that cannot be deleted is
        ' skipped without any message.
        tempfolder = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "PDFtool", "Tempfiles")

        If System.IO.Directory.Exists(tempfolder) Then
            For Each foundFile As String In System.IO.Directory.GetFiles(tempfolder)
                Try
                    System.IO.File.Delete(foundFile)
                Catch ex As Exception
                End Try
            Next
        Else
            System.IO.Directory.CreateDirectory(tempfolder)
        End If

        ' Every position is converted to points as value * 72 / cm. With metric units, 2.54 cm
        ' gives 72 points; otherwise cm = 1 and entries are read as inches, so 1 gives 72 points.
        If System.Globalization.RegionInfo.CurrentRegion.IsMetric Then
            LabelAnnotationLeft.Text = "Left (cm)"
            LabelAnnotationTop.Text = "Top (cm)"
            LabelStampLeft.Text = "Left (cm)"
            LabelStampTop.Text = "Top (cm)"
            LabelImageLeft.Text = "Left (cm)"
            LabelImageTop.Text = "Top (cm)"
            LabelBarcodeLeft.Text = "Left (cm)"
            LabelBarcodeTop.Text = "Top (cm)"
            LabelRedactionLeft.Text = "Left (cm)"
            LabelRedactionTop.Text = "Top (cm)"
            LabelRedactionWidth.Text = "Width (cm)"
            LabelRedactionHeight.Text = "Height (cm)"
            cm = 2.54
        Else
            cm = 1
        End If

        ToolStripProgressBar1.Width = 100
        ToolStripProgressBar2.Width = 100
        ' The status label takes the form width left over after the two 100-pixel progress bars
        ' and the margins.
        ToolStripStatusLabel1.Width = Me.Width - 212

        '======================
        ' demo version
        '======================

        DEMOVERSION = True
        ' Only the text after the first "!" is kept. With no "!", IndexOf returns -1 and
        ' Substring(0) keeps the whole command line. One string keeps demo mode and tags the
        ' title, the other clears DEMOVERSION, and any other value calls End, which closes the
        ' application.
        code = Environment.CommandLine
        code = code.Substring(code.IndexOf("!") + 1)
        If code = "EX4PrTd" Then
            DEMOVERSION = True
            Me.Text = Me.Text & "  DEMO Version"
        ElseIf code = "EX4PrT" Then
            DEMOVERSION = False

        Else
            End
        End If

    End Sub

    ''' <summary>
    ''' Appends matching files to filenamearray starting at nrFiles, so the caller must reset
    ''' nrFiles and size the array first. With meth 1, it recurses depth-first into each subfolder
    ''' and adds one to nrFolders after each one. Only meth 0 sets nrFolders, so the caller
    ''' initialises it for meth 1. An exception stops the listing at that level but keeps whatever
    ''' files were already added.
    ''' </summary>
    Public Sub getfiles(ByVal dir As String, ByVal filter As String, ByVal meth As Integer)
        '----------------------------------------
        ' meth 0 - folder
        ' meth 1 - subfolders
        '-----------------------------------------
        Try
            If meth = 0 Then
                For Each foundFile As String In System.IO.Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = foundFile
                    nrFiles = nrFiles + 1
                Next
                nrFolders = 1
            ElseIf meth = 1 Then
                For Each foundFile As String In System.IO.Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = foundFile
                    nrFiles = nrFiles + 1
                Next
                For Each foundFolder As String In System.IO.Directory.GetDirectories(dir)
                    getfiles(foundFolder, filter, meth)
                    nrFolders = nrFolders + 1
                Next
            End If
            ' Each recursive call sets origfolder to its own folder, but the outermost call
            ' assigns last, so the top folder is the value that remains.
            origfolder = dir
            ToolStripProgressBar1.Maximum = nrFiles
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ButtonEditStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditStop.Click
        ' runOK checks this flag before each file, so the stop takes effect between files, never
        ' during one.
        abort = True
    End Sub

    Private Sub ButtonEditOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditOK.Click

        ' runOK also serves test runs when testrun is True; here it always does a full run.
        testrun = False
        runOK()

    End Sub

    ''' <summary>
    ''' Checks the selection, builds editmatrix, confirms with the user, and converts each enabled
    ''' feature's controls into shared fields. It then picks a destination and calls savefile per
    ''' file. Every early exit after the OK button is disabled re-enables it.
    ''' </summary>
    Public Sub runOK()
        '------------------------------------------------
        ' actual and test run - same subroutine
        ' if testrun just one file is processed, then opened for display
        '------------------------------------------------
        Dim i As Integer
        incrementserial = 0

        Dim g As Graphics
        Dim rem_gr As System.Drawing.Graphics
        Dim destfilefile, destfolder, destrootfolder As String

        Dim nr_files As Integer

        Dim msgtext As String
        Dim result As Integer

        Dim errors_occurred As Boolean

        Dim arrayorigfolder() As String

        Dim tempstring As String

        destfilefile = "" : destfolder = "" : destrootfolder = ""
        g = Me.CreateGraphics()

        ' Val returns 0 for an empty label, which means nothing is selected yet.
        nr_files = Val(LabelEditNumberFiles.Text)
        If nr_files = 0 Then
            MessageBox.Show("First, please select the file(s).  Click on one the the file selection buttons. ", "Markup PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '---------------------------------
        ' editmatrix generated from checkboxes
        '---------------------------------

        msgtext = createeditmatrix()

        ' createeditmatrix fills editmatrix and returns an error text, or an empty string when the
        ' settings are valid. A non-empty text stops the run before anything is changed.
        If msgtext <> "" Then
            MessageBox.Show(msgtext, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ButtonEditOK.Enabled = False
        '----------------------------
        ' confirm intentions
        '----------------------------
        If testrun = False Then
            msgtext = "Please confirm..." & vbCrLf & vbCrLf
            msgtext = msgtext & "Number of Files: " & Val(LabelEditNumberFiles.Text) & vbCrLf
            msgtext = msgtext & "Number of Folders: " & Val(LabelEditNumberFolders.Text) & vbCrLf & vbCrLf
            msgtext = msgtext & "Markup functions: " & vbCrLf
            ' editmatrix indexes 0 to 7 mean annotation, stamp, image, barcode, watermark,
            ' redaction, notes and encryption. The setting blocks below use the same indexes.
            If editmatrix(0) = True Then
                msgtext = msgtext & "     " & "Annotation" & vbCrLf
            End If
            If editmatrix(1) = True Then
                msgtext = msgtext & "     " & "Stamp" & vbCrLf
            End If
            If editmatrix(2) = True Then
                msgtext = msgtext & "     " & "Image" & vbCrLf
            End If
            If editmatrix(3) = True Then
                msgtext = msgtext & "     " & "Barcode" & vbCrLf
            End If
            If editmatrix(4) = True Then
                msgtext = msgtext & "     " & "Watermark" & vbCrLf
            End If
            If editmatrix(5) = True Then
                msgtext = msgtext & "     " & "Redaction" & vbCrLf
            End If

            If editmatrix(6) = True Then
                msgtext = msgtext & "     " & "Notes" & vbCrLf
            End If
            If editmatrix(7) = True Then
                msgtext = msgtext & "     " & "Encryption" & vbCrLf
            End If

            msgtext = msgtext & vbCrLf
            msgtext = msgtext & "OK to proceed?" & vbCrLf

            result = MessageBox.Show(msgtext, "Markup PDF Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.No Then
                ButtonEditOK.Enabled = True
                Exit Sub
            End If
        End If

        '----------------
        ' redaction
        '----------------
        If editmatrix(5) = True Then

            ' For example, 5 cm gives 5 * 72 / 2.54, about 141.7 points. The redaction bitmap
            ' below is created with these point values as its pixel size.
            redaction_width = Val(TextBoxRedactionWidth.Text) * 72 / cm
            redaction_height = Val(TextBoxRedactionHeight.Text) * 72 / cm

            ' The bitmap from a previous run is disposed before a new one is made.
            If bmp_redaction Is Nothing = False Then
                bmp_redaction.Dispose()
                bmp_redaction = Nothing
            End If
            bmp_redaction = New System.Drawing.Bitmap(redaction_width, redaction_height, Imaging.PixelFormat.Format24bppRgb)
            rem_gr = Graphics.FromImage(bmp_redaction)

            If RadioButtonRedactionWhite.Checked = True Then
                rem_gr.Clear(Color.White)
            ElseIf RadioButtonRedactionHighlightYellow.Checked = True Then
                rem_gr.Clear(Color.Yellow)
            End If
        End If

        '-------------------
        ' watermark
        '-------------------
        If editmatrix(4) = True Then
            watermark_font.Bold = True

            watermark_string = ComboBoxWatermarks.Text
            If CheckBoxWatermarkUpperCase.Checked = True AndAlso watermark_string <> "" Then
                watermark_string = watermark_string.ToUpper
            End If
            ' Index 0 ("Upper") gives 0.33 and index 2 ("Lower") gives 0.67. Anything else,
            ' including "Center", gives 0.5.
            If ComboBoxWatermarkPosition.SelectedIndex = 0 Then
                watermark_location = 0.33
            ElseIf ComboBoxWatermarkPosition.SelectedIndex = 2 Then
                watermark_location = 0.67
            Else
                watermark_location = 0.5
            End If

            ' The angle is in degrees: Horizontal gives 0, Diagonal 45, and anything else 90.
            If ComboBoxWatermarkAngle.SelectedIndex = 0 Then
                watermark_angle = 0
            ElseIf ComboBoxWatermarkAngle.SelectedIndex = 1 Then
                watermark_angle = 45
            Else
                watermark_angle = 90
            End If
        End If
        '---------------------------
        ' stamp
        '---------------------------
        If editmatrix(1) = True Then
            tempstring = ComboBoxStamps.Text
            If tempstring.Trim <> "" And tempstring <> "[None]" Then
                ' A "[d]" placeholder is resolved once, here, before the stamp is built. The stamp
                ' is built once per run, so every file gets the same stamp text.
                If tempstring.IndexOf("[d]") <> -1 Then
                    tempstring = Placeholder(tempstring, "", 0, 0)
                End If
                createstamp(tempstring)
            End If

            stamp_left = Val(TextBoxStampLeft.Text) * 72 / cm
            stamp_top = Val(TextBoxStampTop.Text) * 72 / cm
            stamp_centered = CheckBoxStampCentered.Checked

            ' The values are inverted: checking Large Size gives 2, and leaving it clear gives 3.
            If CheckBoxStampLargeSize.Checked = True Then
                stamp_size = 2
            Else
                stamp_size = 3
            End If
        End If
        '------------------
        ' annotation
        '------------------
        If editmatrix(0) = True Then

            annotation_fontsize = Val(TextBoxAnnotationFontsize.Text)
            annotation_alignmentdirect = ComboBoxAnnotationAlignmentDirect.SelectedIndex
            annotation_alignment = ComboBoxAnnotationAlignment.SelectedIndex
            Dim anncolor As Color
            anncolor = LabelAnnotationColor.ForeColor
            ' The PDF brush copies the RGB channels of the colour label's ForeColor; alpha is
            ' ignored.
            annotation_brush = New O2S.Components.PDF4NET.Graphics.PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFRgbColor(anncolor.R, anncolor.G, anncolor.B)))
            annotation_left = Val(TextBoxAnnotationLeft.Text) * 72 / cm
            annotation_top = Val(TextBoxAnnotationTop.Text) * 72 / cm

            Dim myfontsize As Single
            Dim myfont As System.Drawing.Font

            ' The entered size is scaled by 0.72 for both the measuring font and the PDF font, so
            ' 10 becomes 7.2.
            myfontsize = annotation_fontsize * 0.72
            myfont = Nothing

            ' A GDI font and a PDF face are chosen as a pair, so that the text measured below is
            ' measured in a face close to the one drawn.
            If ComboBoxAnnotationFont.SelectedIndex = 0 Then
                myfont = New System.Drawing.Font("Arial", myfontsize)
                annotation_font = New O2S.Components.PDF4NET.Graphics.Fonts.PDFFont(O2S.Components.PDF4NET.Graphics.Fonts.PDFFontFace.Helvetica, myfontsize)
            ElseIf ComboBoxAnnotationFont.SelectedIndex = 1 Then
                myfont = New System.Drawing.Font("Times New Roman", myfontsize)
                annotation_font = New O2S.Components.PDF4NET.Graphics.Fonts.PDFFont(O2S.Components.PDF4NET.Graphics.Fonts.PDFFontFace.TimesRoman, myfontsize)
            ElseIf ComboBoxAnnotationFont.SelectedIndex = 2 Then
                myfont = New System.Drawing.Font("Courier", myfontsize)
                annotation_font = New O2S.Components.PDF4NET.Graphics.Fonts.PDFFont(O2S.Components.PDF4NET.Graphics.Fonts.PDFFontFace.Courier, myfontsize)
            End If
            annotation_font.Italic = False
            annotation_font.Underline = False
            annotation_font.Bold = False

            If CheckBoxAnnotationBold.Checked = True Then
                annotation_font.Bold = True
            End If
            If CheckBoxAnnotationUnderline.Checked = True Then
                annotation_font.Underline = True
            End If
            If CheckBoxAnnotationItalic.Checked = True Then
                annotation_font.Italic = True
            End If

            Dim p As Integer
            Dim size As SizeF
            Dim sourcetext As String

            sourcetext = Me.TextBoxAnnotationText.Text
            ' CRLF is turned into LF before splitting, so both line-end styles give the same
            ' lines. annotation_nrlines stores the upper bound, so "A" CRLF "B" gives two lines
            ' and a value of 1.
            annotation_text = sourcetext.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            '-------------------------------------
            ' size of annotation
            '-------------------------------------
            annotation_sizemultiline = g.MeasureString(sourcetext, myfont)
            annotation_nrlines = annotation_text.GetUpperBound(0)
            annotation_textheight = 0
            For p = 0 To annotation_text.GetUpperBound(0)
                size = g.MeasureString(annotation_text(p), myfont)
                ' The text height is that of the tallest single line, scaled by 0.925.
                annotation_textheight = Math.Max(annotation_textheight, size.Height * 0.925)
            Next
        End If
        '---------------------------
        ' image 
        '---------------------------
        If editmatrix(2) = True Then

            If image_bmp Is Nothing = False Then
                image_bmp.Dispose()
                image_bmp = Nothing
            End If

            image_bmp = New Bitmap(Me.TextBoxImageFilename.Text)
            ' libgdiplus reads no resolution from BMP and some JPEG files and gives 0 dpi,
            ' where GDI+ gives 96; the ratio below divides by it.
            If image_bmp.HorizontalResolution = 0 Or image_bmp.VerticalResolution = 0 Then image_bmp.SetResolution(96, 96)

            ' This converts image pixels to points. For example, 96 dpi gives 0.75 and 300 dpi
            ' gives 0.24.
            image_ratio = 72 / image_bmp.HorizontalResolution

            image_left = Val(TextBoxImageLeft.Text) * 72 / cm
            image_top = Val(TextBoxImageTop.Text) * 72 / cm

            ' This gives a value from 0 to 90 in steps of 10, matching the list filled at load.
            image_transparency = ComboBoxImageTransparency.SelectedIndex * 10
            If CheckBoxMakeWhiteTransparent.Checked = True Then
                MakeWhiteTransparent(image_bmp)
            End If
        End If
        '-----------------------
        ' barcode
        '-----------------------

        If editmatrix(3) = True Then
            barcode_text = TextBoxBarcodeText.Text
            ' The list index is stored, not the symbology name, so it depends on the list order
            ' set at load.
            barcode_symbology = ComboBoxBarcodes.SelectedIndex

            barcode_left = Val(TextBoxBarcodeLeft.Text) * 72 / cm
            barcode_top = Val(TextBoxBarcodeTop.Text) * 72 / cm
        End If

        ToolStripStatusLabel1.Text = ""
        abort = False
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False

        '--------------------
        ' destination folder
        '--------------------

        If testrun = True Then
            ' The file name joins the whole-day part of the OLE date with the current tick count,
            ' so each test file gets a new name. The temp folder is emptied at the next load.
            destfilefile = System.IO.Path.Combine(tempfolder, CLng(Now.ToOADate()) & CStr(DateTime.Now.Ticks) & ".pdf")
        Else
            If Val(LabelEditNumberFiles.Text) > 1 Then
                FolderBrowserDialog1.ShowNewFolderButton = True

                arrayorigfolder = (filenamearray(0)).Split("\")
                If arrayorigfolder.GetUpperBound(0) = 0 Then
                    destfolder = System.IO.Path.GetPathRoot(filenamearray(0))
                Else
                    For i = 0 To arrayorigfolder.GetUpperBound(0) - 1
                        destfolder = destfolder & arrayorigfolder(i) & "\"
                    Next
                End If

                FolderBrowserDialog1.Description = "Select the Destination Folder"
                ' For several files, the user picks a root folder, and each file's path below
                ' origfolder is rebuilt under that root in the loop. Cancelling re-enables OK and
                ' exits.
                If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    destfolder = FolderBrowserDialog1.SelectedPath
                    destrootfolder = destfolder
                Else
                    ButtonEditOK.Enabled = True
                    Exit Sub
                End If
            Else
                ' For a single file, the user chooses the output name directly, and destfolder
                ' stays empty.
                SaveFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
                SaveFileDialog1.AddExtension = True
                SaveFileDialog1.FilterIndex = 1
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    destfilefile = SaveFileDialog1.FileName
                Else
                    ButtonEditOK.Enabled = True
                    Exit Sub
                End If
            End If
        End If

        '---------------
        ' work starts
        '---------------
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The bar gets one more step than the file count.
        ToolStripProgressBar1.Maximum = nrFiles + 1
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        Application.DoEvents()

        ' The array is far larger than the selection, so the first empty slot ends the loop by
        ' moving i to the upper bound.
        For i = 0 To filenamearray.GetUpperBound(0)
            If filenamearray(i) <> "" Then

                ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1

                ' If the user answers Yes, the run ends here, and the files already written stay
                ' written.
                If abort = True Then
                    Me.Cursor = Cursors.Default

                    ' If the user answers No, abort stays True, so the question
                    ' is asked again before the next file.
                    If MessageBox.Show("OK to abort the process?", "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ButtonEditStop.Enabled = False
                        ButtonEditOK.Enabled = True
                        ToolStripProgressBar1.Visible = False
                        ToolStripProgressBar2.Visible = False
                        ToolStripStatusLabel1.Text = ""
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor

                End If

                ToolStripStatusLabel1.Text = filenamearray(i)
                ' Only multi-file runs reach this block, and they mirror the source tree. For
                ' example, with origfolder /in/, root /out/ and file /in/sub/a.pdf, the output is
                ' /out/sub/a.pdf, and /out/sub is created if missing.
                If destfolder <> "" Then
                    If destrootfolder.EndsWith(System.IO.Path.DirectorySeparatorChar) = False Then
                        destrootfolder = destrootfolder & System.IO.Path.DirectorySeparatorChar
                    End If

                    If origfolder.EndsWith(System.IO.Path.DirectorySeparatorChar) = False Then
                        origfolder = origfolder & System.IO.Path.DirectorySeparatorChar
                    End If

                    destfilefile = filenamearray(i).Replace(origfolder, destrootfolder)

                    destfolder = System.IO.Path.GetDirectoryName(destfilefile)
                    If System.IO.Directory.Exists(destfolder) = False Then
                        System.IO.Directory.CreateDirectory(destfolder)
                        Application.DoEvents()
                    End If
                End If

                ' savefile returns 0 on success. Any other value only marks the run as having
                ' errors for the final message, and the loop goes on.
                result = savefile(filenamearray(i), destfilefile)
                If result = 0 Then
                    ' A test run opens its single output with xdg-open and then ends the loop
                    ' after that first file.
                    If testrun = True Then
                        i = filenamearray.GetUpperBound(0)
                        Dim newproc As New Process
                        newproc.StartInfo.FileName = "xdg-open"
                        newproc.StartInfo.Arguments = """" & destfilefile & """"
                        newproc.Start()
                    End If
                Else
                    errors_occurred = True
                End If
            Else
                i = filenamearray.GetUpperBound(0)
            End If
        Next

        g.Dispose()
        If rem_gr Is Nothing = False Then
            rem_gr.Dispose()
        End If
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False
        ToolStripStatusLabel1.Text = ""
        Me.Cursor = Cursors.Default

        LabelEditSourceFolder.Text = origfolder
        ToolTip2.SetToolTip(LabelEditSourceFolder, LabelEditSourceFolder.Text)
        ' The label is refreshed from nrFiles, which getfiles or the selection handler set.
        LabelEditNumberFiles.Text = nrFiles
        ButtonEditStop.Enabled = False

        ' A test run ends without a completion message.
        If testrun = False Then
            If errors_occurred = False Then
                MessageBox.Show("Operation completed.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Operation completed, except as errors reported.", "Markup PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        ButtonEditOK.Enabled = True

    End Sub

    ''' <summary>
    ''' Replaces the file list with the files picked in the dialog and resets the counts that runOK
    ''' depends on.
    ''' </summary>
    Private Sub ButtonEditSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEditSelected.Click
        Dim filenamearray2() As String
        Dim l As Integer

        OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "Select PDF Files.  Select one or more."

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Application.DoEvents()

            Dim res As String

            If RadioButtonAnnotationPagesCustom.Checked = True Then
                res = InputBox("Select the page or page range, for example  1-3, or 1-2,5, or 1", "Page Selection")
                ' Val reads only the leading number, so "1-3" and "1-2,5" pass as 1. An entry that
                ' does not start with a positive number is rejected before the old selection is
                ' touched.
                If Val(res) < 1 Then
                    MessageBox.Show("Incorrect entry.", "Incorrect Entry", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                TextBoxAnnotationPagesCustom.Text = res
            End If

            CheckBoxEditSubfolders.Checked = False
            If filenamearray.GetUpperBound(0) >= 0 Then Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            ' A new array with 1,000,000 slots replaces the old one. Its unused slots stay empty,
            ' and runOK stops at the first empty one.
            filenamearray = New String(999999) {}

            filenamearray2 = OpenFileDialog1.FileNames
            For l = 0 To filenamearray2.GetUpperBound(0)
                filenamearray(l) = filenamearray2(l)
            Next

            ' A selection from a single dialog always counts as one folder.
            nrFiles = filenamearray2.GetUpperBound(0) + 1
            nrFolders = 1

            LabelEditSourceFolder.Text = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
            ToolTip2.SetToolTip(LabelEditSourceFolder, LabelEditSourceFolder.Text)

            LabelEditNumberFiles.Text = nrFiles
            LabelEditNumberFolders.Text = nrFolders

            If filenamearray(0) <> "" Then
                FolderBrowserDialog1.SelectedPath = System.IO.Path.GetDirectoryName(filenamearray(0))
                ToolTip2.SetToolTip(LabelEditSourceFolder, LabelEditSourceFolder.Text)
                ' origfolder becomes the first file's folder; runOK uses it to map source paths
                ' onto the destination root.
                origfolder = System.IO.Path.GetDirectoryName(filenamearray(0))
            End If

            ButtonEditStop.Enabled = True
            ButtonEditOK.Enabled = True

        End If

    End Sub

End Class
