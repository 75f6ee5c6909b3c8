' Converts PDF files into image files. The user picks PDFs through a file dialog or by scanning a
' folder, optionally with its subfolders, and ButtonOK_Click renders each page with PDFRender4NET
' and writes it as TIFF, BMP, PNG, GIF or JPEG. The selection handlers fill the shared
' filenamearray and the nrFiles/nrFolders counts, and ButtonOK_Click then walks that array until
' it reaches the first empty slot. TIFF pages pass through createvimage, which copies the rendered
' Bitmap into the victor.vimage buffer before victor.savetifpage writes it, while other formats
' are saved directly through GDI+. ButtonStop_Click only sets the abort flag, and the conversion
' loop checks that flag between files and pages after Application.DoEvents lets the click through.
Imports System.IO
Imports System.Resources
Imports System.Drawing.Imaging
Imports O2S.Components.PDFRender4NET

Public Class Form1
    ''' <summary>
    ''' Holds the full paths of the selected PDFs, filled from index 0 with no gaps. ButtonOK_Click
    ''' stops at the first empty entry, and ButtonSelectFolder_Click trims the array to exactly
    ''' nrFiles entries after scanning.
    ''' </summary>
    Dim filenamearray(999999) As Object
    ''' <summary>
    ''' Number of paths in filenamearray. While getfiles is appending, it also serves as the next
    ''' free index.
    ''' </summary>
    Dim nrFiles As Integer
    ''' <summary>
    ''' In a nested scan, getfiles counts only subfolders here, and ButtonSelectFolder_Click adds
    ''' one for the root when it shows the count.
    ''' </summary>
    Dim nrFolders As Integer
    Dim origFolder As String
    ''' <summary>
    ''' Set by ButtonStop_Click, or when the user declines to continue after an error. The
    ''' conversion loop reads it before each file and before each page.
    ''' </summary>
    Dim abort As Boolean = False
    Dim inputfilename As String
    ''' <summary>
    ''' The most recently rendered page, shared by ButtonOK_Click and createvimage. It is disposed
    ''' before each new render and again at the end of a run.
    ''' </summary>
    Dim pageImage As Bitmap
    Dim applicationname As String
    Dim demoversion As Boolean
    ''' <summary>
    ''' Holds the "[Per Extension]" item text. Comparing outputformat with it tells ButtonOK_Click
    ''' whether the format has to be inferred.
    ''' </summary>
    Dim anyformat As String
    Dim errorlist As String

    ''' <summary>
    ''' Saves the selected indexes of the format, TIFF compression and resolution lists next to the
    ''' executable so that Form1_Load can restore them. Any failure to write the file is ignored,
    ''' and the form still closes.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Create a resource writer.

        Try
            Dim resXmlFilePath As String = Application.StartupPath & "\SetupPDF2Image.resx"
            Dim writer As New System.Resources.ResXResourceWriter(resXmlFilePath)

            ' Indexes are stored rather than item texts, so they only stay meaningful while
            ' Form1_Load adds the items in the same order.
            writer.AddResource("GraphicsFormat", ComboBoxGraphicsFormat.SelectedIndex)
            writer.AddResource("TiffCompression", ComboBoxTIFFCompression.SelectedIndex)
            writer.AddResource("Resolution", ComboBoxResolution.SelectedIndex)

            ' Close 
            writer.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills the lists with defaults, then overrides them from the saved .resx settings. It also
    ''' sets up the error log path and decides from the command line whether the program runs in
    ''' demo mode, in full mode or not at all.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        applicationname = "PDF-to-Image Conversion"
        Me.Text = applicationname & "  " & Application.ProductVersion.Substring(0, 3)

        ComboBoxSeparator.Items.Clear()
        ComboBoxSeparator.Items.Add("None")
        ComboBoxSeparator.Items.Add("Space ")
        ComboBoxSeparator.Items.Add("Underscore")
        ComboBoxSeparator.Items.Add("Dash")
        ComboBoxSeparator.Items.Add("Period")
        ' Index 2 is Underscore, which ButtonOK_Click maps to "_".
        ComboBoxSeparator.SelectedIndex = 2

        ComboBoxGraphicsFormat.Items.Clear()
        anyformat = "[Per Extension]"
        ComboBoxGraphicsFormat.Items.Add("TIFF")
        ComboBoxGraphicsFormat.Items.Add("BMP")
        ComboBoxGraphicsFormat.Items.Add("PNG")
        ComboBoxGraphicsFormat.Items.Add("GIF")
        ComboBoxGraphicsFormat.Items.Add("JPEG")
        ComboBoxGraphicsFormat.Items.Add(anyformat)
        ' Index 5 is the "[Per Extension]" entry that was just added.
        ComboBoxGraphicsFormat.SelectedIndex = 5    'any format

        ComboBoxTIFFCompression.Items.Clear()
        ComboBoxTIFFCompression.Items.Add("TIFF CCITT4 Black")
        ComboBoxTIFFCompression.Items.Add("TIFF LZW 24-bit Color")
        ComboBoxTIFFCompression.Items.Add("JPEG-Compressed")
        ComboBoxTIFFCompression.SelectedIndex = 1   'TIFF LZW 24-bit Color

        ComboBoxResolution.Items.Clear()
        ComboBoxResolution.Items.Add("50")
        ComboBoxResolution.Items.Add("100")
        ComboBoxResolution.Items.Add("200")
        ComboBoxResolution.Items.Add("300")
        ComboBoxResolution.Items.Add("400")
        ComboBoxResolution.SelectedIndex = 2

        Try
            Dim resXmlFilePath2 As String = Application.StartupPath & "\SetupPDF2Image.resx"
            If File.Exists(resXmlFilePath2) Then
                Dim reader2 As ResXResourceReader = New ResXResourceReader(resXmlFilePath2)
                Dim d2 As DictionaryEntry
                ' Each entry sits in its own Try. A stored index that no longer fits its list
                ' makes SelectedIndex throw, and that skips only this one setting.
                For Each d2 In reader2
                    Try
                        Select Case d2.Key.ToString
                            Case "GraphicsFormat"
                                ComboBoxGraphicsFormat.SelectedIndex = CInt(d2.Value)
                            Case "TiffCompression"
                                ComboBoxTIFFCompression.SelectedIndex = CInt(d2.Value)
                            Case "Resolution"
                                ComboBoxResolution.SelectedIndex = CInt(d2.Value)
                        End Select

                    Catch ex As Exception
                    End Try
                Next
                reader2.Close()
            End If
        Catch ex As Exception
        End Try

        ' A saved index of -1, stored when nothing was selected at closing, would otherwise leave
        ' the list with no selection.
        If ComboBoxResolution.SelectedIndex = -1 Then
            ComboBoxResolution.SelectedIndex = 1    'default 100
        End If
        If ComboBoxTIFFCompression.SelectedIndex = -1 Then
            ComboBoxTIFFCompression.SelectedIndex = 1
        End If

        ' Filter index 1 is "All Files", so whatever extension the user types is kept.
        ' ButtonOK_Click later uses that extension to choose or check the format.
        SaveFileDialog1.Filter = "All Files (*.*)|*.*|TIFF Files (*.tif)|*.tif|BMP Files (*.bmp)|*.bmp|PNG Files (*.png)|*.png|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.AddExtension = True


        Label9.Text = "Always make sure that you have a safe backup of all affected files."

        ' Leaves 312 pixels of the status strip for the second label and the two progress bars,
        ' each 100 pixels wide.
        ToolStripStatusLabel1.Width = Me.Width - 312
        ToolStripStatusLabel2.Width = 100
        ToolStripProgressBar1.Width = 100
        ToolStripProgressBar2.Width = 100

        Dim appdatafile As String
        ' The log folder sits under the user's application data folder and is created on the first
        ' run.
        Dim filepath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\LanroFen"
        If Not Directory.Exists(filepath) Then
            Directory.CreateDirectory(filepath)
        End If
        errorlist = filepath & "\ErrorLog.txt"

        ToolTip1.SetToolTip(Me.ButtonErrorLog, errorlist)

        demoversion = True

        appdatafile = System.Environment.CommandLine
        ' Keeps the text after the first "!" of the command line. With no "!", IndexOf returns -1,
        ' so the whole command line is compared.
        appdatafile = appdatafile.Substring(appdatafile.IndexOf("!") + 1)
        ' Only these two exact tokens are accepted. The first runs demo mode and the second full
        ' mode; anything else ends the application at once through End.
        If appdatafile = "EX4PrTd" Then
            demoversion = True
            Me.Text = Me.Text & "  DEMO Version"
        ElseIf appdatafile = "EX4PrT" Then
            demoversion = False
        Else
            End
        End If

    End Sub

    ''' <summary>
    ''' Lets the user choose one or more PDFs from a single folder and loads them into filenamearray
    ''' from index 0. It also sets the source folder label that the nested-folder path mapping in
    ''' ButtonOK_Click reads.
    ''' </summary>
    Private Sub ButtonSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFile.Click
        ' select file in source folder
        Me.OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        Me.OpenFileDialog1.FilterIndex = 1
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Select PDF Files.  Select one or more."

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Application.DoEvents()

            ' A dialog selection has no nesting. If the box was checked, unchecking it raises
            ' CheckBoxNestedFolders_CheckedChanged, which can show its reselect message while an
            ' earlier selection is still counted.
            CheckBoxNestedFolders.Checked = False ' include nested checkbox 

            If filenamearray.GetUpperBound(0) >= 0 Then
                Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            End If

            ' A fresh array replaces the old one, so entries from an earlier, longer selection
            ' cannot survive behind the new ones.
            filenamearray = New Object(999999) {}
            Dim arr() As String = OpenFileDialog1.FileNames
            Dim j As Integer
            For j = 0 To arr.GetUpperBound(0)
                filenamearray(j) = arr(j)
            Next j

            ' FileNames is zero-based, so three selected files give an upper bound of 2 and an
            ' nrFiles of 3.
            nrFiles = arr.GetUpperBound(0) + 1
            nrFolders = 1
            ' FileName is the first selected file, and all selected files come from the same
            ' folder.
            LabelSourceFolder.Text = Path.GetDirectoryName(OpenFileDialog1.FileName)

            ToolTip2.SetToolTip(Me.LabelSourceFolder, Me.LabelSourceFolder.Text)

            LabelNumberFiles.Text = nrFiles
            LabelNumberFolders.Text = nrFolders

            If filenamearray(0) <> "" Then
                FolderBrowserDialog1.SelectedPath = Path.GetDirectoryName(filenamearray(0))
                origFolder = Path.GetDirectoryName(filenamearray(0))
            End If
            ButtonOK.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Runs the conversion. It confirms the job, then asks for the destination: a folder when there
    ''' are several files, a full file name when there is one. It resolves the output format,
    ''' renders and saves every page of every file, logs or reports errors per file, and honours
    ''' Stop between files and between pages.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim numbpg As Integer
        Dim tmp As String
        Dim tmpfile As String
        Dim tmplow As String
        Dim inputfilen As String
        Dim ok As Integer
        Dim k As Integer
        Dim i As Integer

        Dim newfilename As String
        Dim destfolder As String
        Dim outputformat As String
        Dim serial As String
        Dim seperator As String
        Dim result As O2S.Components.PDFRender4NET.PDFFile
        Dim resolution As Integer
        Dim destroot As String
        Dim sourceroot As String
        Dim compressioncode As Integer
        Dim tmppfd As String


        ' The demo notice appears before any other prompt, every time the button is clicked.
        If demoversion Then
            tmplow = "This is a demo version of the PDF-to-Image utility.  The demo version inserts a demo message on the first page of each output file. Demo versions are for evaluation purposes only."
            Me.Cursor = Cursors.Default
            MessageBox.Show(tmplow, "Demo Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Cursor = Cursors.WaitCursor
        End If

        inputfilen = ""
        newfilename = ""

        TextBoxErrors.Text = 0

        ' The counts come from the labels filled by the selection handlers. Val turns an empty
        ' label into 0, which leads to the "select the file(s)" message.
        If Val(LabelNumberFolders.Text) > 1 Then
            tmplow = "OK to process " & LabelNumberFiles.Text & " files from " & LabelNumberFolders.Text & " folders?"
        ElseIf Val(LabelNumberFiles.Text) > 0 Then
            tmplow = "OK to process " & LabelNumberFiles.Text & " files?"
        Else
            Me.Cursor = Cursors.Default
            MessageBox.Show("First, please select the file(s).  Click on one the file selection buttons. ", "Convert PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If tmplow <> "" Then

            ' Confirmation is asked only for more than one file; a single file goes straight to
            ' the save dialog.
            If Val(LabelNumberFiles.Text) > 1 Then
                If MessageBox.Show(tmplow, "Convert PDF Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        abort = False

        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False

        tmp = "Select the Destination Folder"
        FolderBrowserDialog1.ShowNewFolderButton = True

        If CheckBoxNestedFolders.Checked Then
            tmp = tmp & vbCrLf & "Subfolders will be created if they don't already exist."
        End If

        outputformat = ComboBoxGraphicsFormat.SelectedItem

        ' Several files go into a chosen folder and keep their source names. "[Per Extension]"
        ' then has no typed extension to follow, so it falls back to TIFF.
        If nrFiles > 1 Then
            FolderBrowserDialog1.Description = tmp
            If FolderBrowserDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            destfolder = FolderBrowserDialog1.SelectedPath
            outputformat = ComboBoxGraphicsFormat.SelectedItem
            If outputformat = anyformat Then
                outputformat = "TIFF"
            End If


        Else

            tmplow = ComboBoxGraphicsFormat.SelectedItem
TryFN:
            ' Single-file mode: the name typed in the save dialog becomes the output name. Each
            ' rejected answer jumps back here and reopens the dialog.
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                outputformat = ComboBoxGraphicsFormat.SelectedItem
                tmpfile = SaveFileDialog1.FileName

                Dim fileextension As String = Path.GetExtension(tmpfile).ToUpper
                If fileextension = "" Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Please enter a file extension.", "File Extension", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo TryFN
                Else
                    If outputformat = anyformat Then
                        ' Only these five upper-cased extensions are recognised. For example,
                        ' "page.jpeg" or "page.tiff" end up as TIFF through Case Else.
                        Select Case (fileextension)
                            Case ".TIF"
                                outputformat = "TIFF"
                            Case ".BMP"
                                outputformat = "BMP"
                            Case ".PNG"
                                outputformat = "PNG"
                            Case ".GIF"
                                outputformat = "GIF"
                            Case ".JPG"
                                outputformat = "JPEG"
                            Case Else
                                outputformat = "TIFF"
                        End Select
                    Else

                        ' An explicitly chosen format must match a recognised extension. An
                        ' extension outside the five, such as ".JPEG", is not checked, and the
                        ' file is written in the chosen format under that name.
                        Dim mismatchfileextension As Boolean = False
                        If fileextension = ".BMP" And outputformat <> "BMP" Then
                            mismatchfileextension = True
                        ElseIf fileextension = ".PNG" And outputformat <> "PNG" Then
                            mismatchfileextension = True
                        ElseIf fileextension = ".GIF" And outputformat <> "GIF" Then
                            mismatchfileextension = True
                        ElseIf fileextension = ".TIF" And outputformat <> "TIFF" Then
                            mismatchfileextension = True
                        ElseIf fileextension = ".JPG" And outputformat <> "JPEG" Then
                            mismatchfileextension = True
                        End If
                        If mismatchfileextension Then
                            Me.Cursor = Cursors.Default
                            tmp = "Incorrect file extension. Please change the file extension or select the correct format in the Graphics Format drop-down list.  "
                            MessageBox.Show(tmp, "File Extension", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            GoTo TryFN
                        End If
                    End If

                    ' destfolder and newfilename are set only here. In folder mode newfilename
                    ' stays empty, which later tells the save code to derive names and extensions
                    ' from the source files.
                    destfolder = Path.GetDirectoryName(tmpfile)
                    newfilename = Path.GetFileName(tmpfile)

                End If

            Else
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        End If

        serial = TextBoxStartingNumber.Text
        If serial <> "" Then
            ' An empty box means "00001". Any other text must be numeric, because
            ' serializefilename adds the page index to it as a number.
            If Not IsNumeric(serial) Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Invalid Starting Serial Suffix.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            serial = "00001"
        End If

        ' Maps the separator list (None, Space, Underscore, Dash, Period) to the text placed
        ' between the file stem and the serial. An unexpected index falls back to an underscore.
        Select Case ComboBoxSeparator.SelectedIndex
            Case 0
                seperator = ""
            Case 1
                seperator = " "  'space
            Case 2
                seperator = "_"   'underscore
            Case 3
                seperator = "-"  'dash
            Case 4
                seperator = "."
            Case Else
                seperator = "_"
        End Select

        ' Keeps the destination root, because destfolder is rebuilt for each file when nested folders
        ' are on.
        destroot = destfolder

        Application.DoEvents()

        ' An empty destination skips conversion entirely, but the progress bars, status labels and
        ' buttons are still reset below.
        If destfolder <> "" Then

            sourceroot = LabelSourceFolder.Text

            ButtonOK.Enabled = False
            ButtonStop.Enabled = True
            ButtonStop.BackColor = Color.FromArgb(255, 128, 128)
            ' A dialog selection keeps all 1,000,000 slots, so the overall bar is always shown. A
            ' folder scan trims the array to its file count, so the bar appears only for four or
            ' more files.
            If filenamearray.GetUpperBound(0) > 2 Then
                ToolStripProgressBar1.Visible = True
            End If


            ' Walks the whole array but ends at the first empty entry, since entries are packed
            ' from index 0.
            For k = 0 To filenamearray.GetUpperBound(0)
                If filenamearray(k) <> "" Then
                    Try
                        inputfilen = filenamearray(k)

                        ToolStripStatusLabel1.Text = inputfilen
                        ' Setting Value above Maximum would throw. Only getfiles sets Maximum to a
                        ' file count, so for a dialog selection the bar simply stops once it is
                        ' full.
                        If ToolStripProgressBar1.Value < ToolStripProgressBar1.Maximum Then
                            ToolStripProgressBar1.Value += 1
                        End If
                        ' Processes pending clicks so that a press of Stop can set abort before
                        ' the check below.
                        Application.DoEvents()

                        ' Declining the abort prompt clears the flag and carries on with this
                        ' file. Accepting restores the buttons and leaves without showing the
                        ' completion message.
                        If abort Then
                            Me.Cursor = Cursors.Default
                            tmp = "OK to abort the process?"
                            If MessageBox.Show(tmp, "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                ButtonStop.Enabled = False
                                ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel2.Text = ""
                                ToolStripProgressBar1.Visible = False
                                ToolStripProgressBar2.Visible = False
                                ButtonOK.Enabled = True
                                Exit Sub
                            Else
                                abort = False
                                Me.Cursor = Cursors.WaitCursor
                            End If

                        End If


                        If CheckBoxNestedFolders.Checked Then
                            ' Moves the file's folder from under the source root to under the
                            ' destination root. For example, with source C:\in, destination D:\out
                            ' and file C:\in\a\b.pdf, destfolder becomes D:\out\a.
                            destfolder = Replace(Path.GetDirectoryName(inputfilen), sourceroot, destroot)
                            If Not Directory.Exists(destfolder) Then
                                Directory.CreateDirectory(destfolder)
                            End If
                        End If

                        ' In folder mode the output is named after the source file and still has
                        ' its .pdf extension, which the save code below replaces with the format's
                        ' own.
                        If newfilename = "" Then
                            tmplow = Path.GetFileName(inputfilen)
                        Else
                            tmplow = newfilename
                        End If
                        ' For example, destfolder D:\out and source C:\in\report.pdf give
                        ' D:\out\report.pdf at this stage.
                        tmplow = destfolder & Path.DirectorySeparatorChar & tmplow

                        ' The PDF is opened once per file and disposed after its last page, on
                        ' abort, or in the Catch block.
                        result = PDFFile.Open(inputfilen)
                        result.SerialNumber = "YOUR-PDFRENDER4NET-SERIAL-NUMBER"
                        numbpg = result.PageCount

                        ToolStripProgressBar2.Value = 0
                        ' The page bar is brought in only for documents of more than four pages.
                        ' For shorter ones it keeps whatever visibility it already had.
                        If result.PageCount > 4 Then
                            ToolStripProgressBar2.Maximum = numbpg
                            ToolStripProgressBar2.Visible = True
                            ToolStripProgressBar1.Visible = True
                        End If

                        ' The list items are strings such as "200", and the assignment converts
                        ' them to an integer resolution.
                        resolution = ComboBoxResolution.SelectedItem
                        For i = 0 To numbpg - 1 Step 1
                            ' The same abort prompt as before each file, except that the open PDF
                            ' is disposed before leaving.
                            If abort Then
                                Me.Cursor = Cursors.Default
                                tmp = "OK to abort the process?"
                                If MessageBox.Show(tmp, "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    ButtonStop.Enabled = False
                                    ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                                    ToolStripStatusLabel1.Text = ""
                                    ToolStripStatusLabel2.Text = ""
                                    ToolStripProgressBar1.Visible = False
                                    ToolStripProgressBar2.Visible = False
                                    ButtonOK.Enabled = True
                                    result.Dispose()
                                    Exit Sub
                                Else
                                    abort = False
                                    Me.Cursor = Cursors.WaitCursor
                                End If
                            End If

                            If ToolStripProgressBar2.Visible Then
                                ToolStripProgressBar2.Value = (i + 1)
                            End If

                            ' The previous page's bitmap is released before the next render.
                            If pageImage IsNot Nothing Then pageImage.Dispose()
                            ' Fixed-width mode scales the render so the page comes out the given
                            ' number of inches wide at the chosen resolution. ratiox is the page
                            ' width in inches divided by the target width. A 612-point page (8.5
                            ' in) with a fixed width of 4.25 gives a ratiox of 2, so at 200 the
                            ' page renders at 100 and is 850 pixels wide, which is 4.25 in at 200
                            ' pixels per inch. A fixed width of 1 or less turns scaling off.
                            If CheckBoxFitA4.Checked And Val(TextBoxFixedWidth.Text) > 1 Then
                                Dim psize As PDFSize = result.GetPageSize(i)
                                Dim ratiox As Single = psize.Width / 72 / Val(TextBoxFixedWidth.Text)

                                ' Compression index 0 renders black-and-white pages for TIFF output
                                ' only; other formats keep their colours.
                                If ComboBoxTIFFCompression.SelectedIndex = 0 And outputformat = "TIFF" Then
                                    pageImage = result.GetBWPageImage(i, resolution / ratiox)
                                Else
                                    pageImage = result.GetPageImage(i, resolution / ratiox)
                                End If
                            Else
                                If ComboBoxTIFFCompression.SelectedIndex = 0 And outputformat = "TIFF" Then
                                    pageImage = result.GetBWPageImage(i, resolution)
                                Else
                                    pageImage = result.GetPageImage(i, resolution)
                                End If

                            End If

                            ' In demo mode, a 32-bit ARGB render gets a text banner drawn on its
                            ' first page only. A render in any other pixel format gets no banner,
                            ' but a notice is shown for each of its first three pages.
                            If demoversion Then
                                If pageImage.PixelFormat = Drawing.Imaging.PixelFormat.Format32bppArgb Then
                                    If i = 0 Then
                                        Dim c As String = "Created with DEMO version of PDF COMPLETE by Example Vendor Ltd  www.examplevendor.example"
                                        Dim g As Graphics = Graphics.FromImage(pageImage)
                                        g.DrawString(c, New Font("Arial", 10), Brushes.Black, 0, 0)
                                        g.Dispose()
                                    End If
                                Else
                                    If i <= 2 Then
                                        tmppfd = "This is a demo version of the PDF-to-Image utility.  Press OK to continue."
                                        MessageBox.Show(tmppfd, "DEMO Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If

                            ' Page numbers shown to the user are one-based, while i is zero-based.
                            ToolStripStatusLabel2.Text = "Page " & i + 1

                            If outputformat = "TIFF" Then

                                If newfilename = "" Then
                                    ' Only derived names get the .tif extension; a name typed in
                                    ' the save dialog keeps its own.
                                    tmplow = Path.ChangeExtension(tmplow, ".tif")
                                End If

                                ' The value of compressioncode depends on the compression choice and, for
                                ' index 0, on the rendered pixel format. It is passed to
                                ' savetifpage unchanged.
                                Select Case ComboBoxTIFFCompression.SelectedIndex
                                    Case 0   ' TIFF CCITT4 Black
                                        If pageImage.PixelFormat = Drawing.Imaging.PixelFormat.Format1bppIndexed Then
                                            compressioncode = 84
                                        Else
                                            compressioncode = 81
                                        End If
                                        ' createvimage copies pageImage into victor.vimage at
                                        ' whichever of 1, 8 or 24 bits per pixel matches the
                                        ' render. Each case calls it before saving, so the buffer
                                        ' always holds the current page.
                                        createvimage()
                                    Case 1   ' LZW
                                        createvimage()
                                        compressioncode = 81
                                    Case 2   'JPEG
                                        createvimage()
                                        compressioncode = 86
                                End Select

                                Application.DoEvents()

                                victor.tiffsetxyresolution(resolution, resolution, 2)
                                ' With serialization on, each page gets its own numbered file when
                                ' the PDF has several pages or "always include" is checked.
                                ' Otherwise every page goes to the same tmplow name, which the
                                ' help text in PictureBox1_Click describes as a multipage TIFF.
                                If CheckBoxSerialize.Checked Then
                                    If numbpg > 1 Or CheckBoxIncludeSerialAlways.Checked Then
                                        tmppfd = serializefilename(tmplow, i, serial, seperator)
                                    Else
                                        tmppfd = tmplow
                                    End If

                                    ' The last argument depends only on the PDF's page count, not
                                    ' on whether the name was serialized.
                                    If result.PageCount = 1 Then
                                        ok = victor.savetifpage(tmppfd, victor.vimage, compressioncode, -1)
                                    Else
                                        ok = victor.savetifpage(tmppfd, victor.vimage, compressioncode, 0)
                                    End If
                                Else
                                    If result.PageCount = 1 Then
                                        ok = victor.savetifpage(tmplow, victor.vimage, compressioncode, -1)
                                    Else
                                        ok = victor.savetifpage(tmplow, victor.vimage, compressioncode, 0)
                                    End If
                                End If
                            Else
                                ' Non-TIFF formats hold one page per file, so multi-page PDFs are
                                ' always serialized here, whether or not the serialize box is
                                ' checked.
                                If numbpg > 1 Or CheckBoxIncludeSerialAlways.Checked Then
                                    tmppfd = serializefilename(tmplow, i, serial, seperator)
                                Else
                                    tmppfd = tmplow
                                End If

                                ' The extension is replaced after serializing: report.pdf becomes
                                ' report_00001.pdf and then report_00001.png. A name typed in the
                                ' save dialog keeps the extension it was given.
                                If outputformat = "BMP" Then
                                    If newfilename = "" Then
                                        tmppfd = Path.ChangeExtension(tmppfd, ".bmp")
                                    End If
                                    pageImage.Save(tmppfd, System.Drawing.Imaging.ImageFormat.Bmp)
                                ElseIf outputformat = "PNG" Then
                                    If newfilename = "" Then
                                        tmppfd = Path.ChangeExtension(tmppfd, ".png")
                                    End If
                                    pageImage.Save(tmppfd, System.Drawing.Imaging.ImageFormat.Png)
                                ElseIf outputformat = "GIF" Then
                                    If newfilename = "" Then
                                        tmppfd = Path.ChangeExtension(tmppfd, ".gif")
                                    End If
                                    pageImage.Save(tmppfd, System.Drawing.Imaging.ImageFormat.Gif)
                                ElseIf outputformat = "JPEG" Then
                                    If newfilename = "" Then
                                        tmppfd = Path.ChangeExtension(tmppfd, ".jpg")
                                    End If
                                    pageImage.Save(tmppfd, System.Drawing.Imaging.ImageFormat.Jpeg)
                                End If
                            End If

                        Next

                        result.Dispose()

                    Catch ex As Exception
                        ' Disposes the PDF opened for this file before deciding whether to log the
                        ' error or ask the user.
                        If result IsNot Nothing Then result.Dispose()

                        If CheckBoxErrorList.Checked Then
                            ' FileMode.Append creates the log if it does not exist and adds to its
                            ' end. Each failed file gets one line with the date, the file path and
                            ' the exception message.
                            Dim fs As IO.FileStream = New IO.FileStream(errorlist, IO.FileMode.Append)
                            Dim sw As New IO.StreamWriter(fs)
                            sw.WriteLine(Format(Now, "yyyy-MM-dd") & " PDF2IMG " & inputfilen & "  " & ex.Message)
                            sw.Close()
                            fs.Close()
                            ' The error counter box was reset to 0 at the start of the run.
                            TextBoxErrors.Text = Val(TextBoxErrors.Text) + 1
                        Else
                            Me.Cursor = Cursors.Default
                            tmp = ex.Message & vbCrLf & inputfilen & vbCrLf & "Do you wish to continue?"
                            If MessageBox.Show(tmp, "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                ' Setting k to the last index makes the For loop finish after this
                                ' pass, and abort keeps the completion message from appearing.
                                abort = True
                                k = filenamearray.GetUpperBound(0)
                            Else
                                Me.Cursor = Cursors.WaitCursor
                            End If

                        End If


                    End Try

                Else
                    ' The first empty entry marks the end of the list, so the loop is ended here.
                    k = filenamearray.GetUpperBound(0)
                End If
            Next
        End If

        ' Releases the TIFF buffer left over from the last TIFF page. A non-zero buffwidth is the
        ' same "allocated" test that createvimage uses before freeing.
        If victor.vimage.buffwidth <> 0 Then
            victor.freeimage(victor.vimage)
        End If

        ' Disposes the last rendered page and clears the field, so the next run starts with
        ' nothing left to dispose.
        If pageImage IsNot Nothing Then
            pageImage.Dispose()
            pageImage = Nothing
        End If

        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        Me.Cursor = Cursors.Default

        ButtonStop.Enabled = False
        ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

        ' abort can only be true here when the user stopped through an error prompt; an accepted
        ' Stop prompt has already left through Exit Sub.
        If abort = False Then
            MessageBox.Show("Conversion completed.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ButtonOK.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds a page file name by appending the separator and a zero-padded serial to the stem.
    ''' Prefixing "1" keeps the leading zeros: with "00001" and page index 2, CLng("100001") + 2 is
    ''' 100003, and dropping the first digit gives "00003". So D:\out\report.tif becomes
    ''' D:\out\report_00003.tif with an underscore separator. The suffix keeps the width of the
    ''' starting text, so "99999" with index 1 gives 200000 and the suffix "00000".
    ''' </summary>
    Function serializefilename(ByVal filename As String, ByVal pg As Integer, ByVal startingserial As String, ByVal separator As String) As String
        Dim l As Long
        Dim filesuffix As Object
        Dim filestem As String
        Dim fileextension As String
        Dim filedir As String

        filestem = Path.GetFileNameWithoutExtension(filename)
        fileextension = Path.GetExtension(filename)
        filedir = Path.GetDirectoryName(filename)

        l = CLng("1" & startingserial) + pg
        ' Dropping the first character removes the prefixed "1", or the digit it has grown into.
        filesuffix = l.ToString.Substring(1)
        Return filedir & Path.DirectorySeparatorChar & filestem & separator & filesuffix & fileextension

    End Function

    ''' <summary>
    ''' Scans a chosen folder, optionally with all its subfolders, for files matching the filter
    ''' text and loads them sorted into filenamearray.
    ''' </summary>
    Private Sub ButtonSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFolder.Click
        ' Select a folder from which you want the files to be processed.

        Dim filter As String

        FolderBrowserDialog1.Description = "Select the Source Folder"
        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Application.DoEvents()
            CheckBoxNestedFolders.Enabled = True
            If filenamearray.GetUpperBound(0) >= 0 Then
                Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            End If
            filenamearray = New Object(999999) {}
            nrFiles = 0
            nrFolders = 0
            filter = TextBoxFilter.Text.Trim
            ' An empty filter matches every file, not just PDFs; ButtonReset_Click restores
            ' "*.pdf".
            If filter = "" Then
                filter = "*.*"     ' default filter all files
            End If
            If Not CheckBoxNestedFolders.Checked Then
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 0)
                LabelSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(Me.LabelSourceFolder, LabelSourceFolder.Text)
                LabelNumberFiles.Text = nrFiles
                LabelNumberFolders.Text = nrFolders
            Else  'Nested
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 1)
                LabelSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(Me.LabelSourceFolder, LabelSourceFolder.Text)
                LabelNumberFiles.Text = nrFiles
                ' getfiles counts only subfolders in nested mode, so one is added here for the
                ' selected folder itself.
                LabelNumberFolders.Text = nrFolders + 1
            End If
            ' Trims the array to the files found, so the sort sees no empty entries. If nothing
            ' was found, the array becomes empty, the label shows 0, and ButtonOK_Click asks the
            ' user to select files first.
            ReDim Preserve filenamearray(nrFiles - 1)
            Application.DoEvents()
            ' Sorting puts the paths in string order, which is the order in which they are
            ' converted.
            Array.Sort(filenamearray)

            ButtonOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends the paths of the files in dir that match filter to filenamearray, starting at index
    ''' nrFiles. With meth 1 it also recurses into every subfolder and adds one to nrFolders for
    ''' each. Any exception, such as a folder that cannot be read, ends that call silently and keeps
    ''' the files found so far; a parent call then carries on with its next subfolder.
    ''' </summary>
    Public Sub getfiles(ByVal dir As String, ByVal filter As String, ByVal meth As Integer)
        Dim strFile As String
        Dim strSubdir As String
        Try

            If meth = 0 Then ' just that folder
                For Each strFile In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = strFile
                    nrFiles = nrFiles + 1
                Next
                nrFolders = 1
            ElseIf meth = 1 Then ' nested folders
                For Each strFile In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = strFile
                    nrFiles = nrFiles + 1
                Next

                For Each strSubdir In Directory.GetDirectories(dir)
                    getfiles(strSubdir, filter, meth)
                    nrFolders = nrFolders + 1
                Next
            End If
            ' Each recursive call sets origFolder before returning, so the outermost call sets it
            ' last, leaving the selected folder.
            origFolder = dir
            ' Sets the overall progress bar's maximum to the running file count, so after the scan
            ' it equals the total.
            ToolStripProgressBar1.Maximum = nrFiles

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Copies pageImage into the victor.vimage buffer at 1, 8 or 24 bits per pixel, freeing any
    ''' earlier buffer first. Rows are copied in reverse: source row k2 goes to destination row
    ''' height - k2 - 1. The source is stepped by the Bitmap stride and the destination by
    ''' buffwidth, so only pixel bytes are copied and any row padding is skipped. Any render that is
    ''' neither 1-bit nor 8-bit indexed is locked as 24-bit RGB, which lets GDI+ convert it, for
    ''' example from 32-bit ARGB.
    ''' </summary>
    Public Sub createvimage()
        Dim bmpData As BitmapData
        Dim width As Integer
        Dim widthbytes As Integer
        Dim dstptr As IntPtr
        Dim iptr As IntPtr
        Dim rect As Rectangle
        Dim height As Integer
        Dim k As Integer
        Dim k2 As Integer
        Dim dstrow As Integer
        Dim srcrow As Integer

        width = pageImage.Width
        height = pageImage.Height

        rect = New Rectangle(0, 0, width, height)

        Try
            ' Get the image properties

            If pageImage.PixelFormat = PixelFormat.Format1bppIndexed Then
                bmpData = pageImage.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format1bppIndexed)
                iptr = bmpData.Scan0
                If victor.vimage.buffwidth Then
                    victor.freeimage(victor.vimage)
                End If
                k = victor.allocimage(victor.vimage, width, height, 1)
                widthbytes = bmpData.Stride
                dstptr = victor.vimage.ibuff
                For k2 = 0 To height - 1
                    srcrow = k2 * widthbytes
                    dstrow = (height - k2 - 1) * victor.vimage.buffwidth
                    ' A 1-bit row holds eight pixels per byte, rounded up, so a width of 1700
                    ' needs 213 bytes.
                    victor.CopyData(dstptr + dstrow, iptr + srcrow, (width + 7) \ 8)
                Next
            ElseIf pageImage.PixelFormat = PixelFormat.Format8bppIndexed Then
                bmpData = pageImage.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format8bppIndexed)
                iptr = bmpData.Scan0
                If victor.vimage.buffwidth Then
                    victor.freeimage(victor.vimage)
                End If
                k = victor.allocimage(victor.vimage, width, height, 8)
                widthbytes = bmpData.Stride
                dstptr = victor.vimage.ibuff
                For k2 = 0 To height - 1
                    srcrow = k2 * widthbytes
                    dstrow = (height - k2 - 1) * victor.vimage.buffwidth
                    ' One byte per pixel, so the copied length equals the width.
                    victor.CopyData(dstptr + dstrow, iptr + srcrow, width)
                Next
            Else
                bmpData = pageImage.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
                iptr = bmpData.Scan0
                If victor.vimage.buffwidth Then
                    victor.freeimage(victor.vimage)
                End If
                k = victor.allocimage(victor.vimage, width, height, 24)

                widthbytes = bmpData.Stride
                dstptr = victor.vimage.ibuff
                For k2 = 0 To height - 1
                    srcrow = k2 * widthbytes
                    dstrow = (height - k2 - 1) * victor.vimage.buffwidth
                    ' Three bytes per pixel, so a 1700-pixel row copies 5100 bytes.
                    victor.CopyData(dstptr + dstrow, iptr + srcrow, width * 3)
                Next
            End If

            pageImage.UnlockBits(bmpData)

        Catch ex As Exception
            MessageBox.Show("Error CreateVimage", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The bits are released and the error goes on to the caller, which logs it and saves nothing.
            If bmpData IsNot Nothing Then pageImage.UnlockBits(bmpData)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Builds a 1-bit image in victor.vimage from pageImage by way of two temporary buffers. The
    ''' page is copied row-reversed into the 24-bit vimage2, converted into the 8-bit vimage3, then
    ''' into the 1-bit vimage, after which both temporaries are freed. pageImage is disposed right
    ''' after the copy, so the caller must not use that Bitmap again except to replace it.
    ''' </summary>
    Public Sub createvimage_1bit()

        Dim bmpData As BitmapData
        Dim width As Integer
        Dim widthbytes As Integer
        Dim dstptr As IntPtr
        Dim myptr As IntPtr
        Dim iptr As IntPtr
        Dim rect As Rectangle
        Dim height As Integer
        Dim k As Integer
        Dim k2 As Integer
        Dim dstrow As Integer
        Dim srcrow As Integer

        width = pageImage.Width
        height = pageImage.Height

        rect = New Rectangle(0, 0, width, height)

        bmpData = pageImage.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        myptr = bmpData.Scan0
        iptr = myptr

        If victor.vimage2.buffwidth Then
            victor.freeimage(victor.vimage2)
        End If
        k = victor.allocimage(victor.vimage2, width, height, 24)
        widthbytes = bmpData.Stride
        dstptr = victor.vimage2.ibuff
        For k2 = 0 To height - 1
            srcrow = k2 * widthbytes
            dstrow = (height - k2 - 1) * victor.vimage2.buffwidth
            victor.CopyData(dstptr + dstrow, iptr + srcrow, width * 3)
        Next
        pageImage.UnlockBits(bmpData)
        pageImage.Dispose()

        myptr = New IntPtr

        If victor.vimage3.buffwidth Then
            victor.freeimage(victor.vimage3)
        End If
        k = victor.allocimage(victor.vimage3, width, height, 8)
        k = victor.convertrgbtopal(235, victor.vimage2, victor.vimage3)

        If victor.vimage.buffwidth Then
            victor.freeimage(victor.vimage)
        End If
        k = victor.allocimage(victor.vimage, width, height, 1)
        k = victor.convert8bitto1bit(1, victor.vimage3, victor.vimage)

        If victor.vimage3.buffwidth Then
            victor.freeimage(victor.vimage3)
        End If
        If victor.vimage2.buffwidth Then
            victor.freeimage(victor.vimage2)
        End If

    End Sub

    ''' <summary>
    ''' Rejects any key that is not a digit, except Backspace, by marking the key press as handled.
    ''' </summary>
    Private Sub TextBoxStartingNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        abort = True
    End Sub

    ''' <summary>
    ''' The file selection depends on this box, so changing it after files are counted asks the user
    ''' to select them again. The current selection is not cleared.
    ''' </summary>
    Private Sub CheckBoxNestedFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxNestedFolders.CheckedChanged
        If LabelNumberFiles.Text <> "" AndAlso LabelNumberFiles.Text <> "0" Then
            MessageBox.Show("Please select the Files again.", "Nested Subfolders", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim tmp As String

        tmp = "Multipage PDF files can be split into serialized single-page files.  When converting PDF files to TIFF, by default, unless Serialization is specified, multipage PDF files are converted to multipage TIFF files.  " & vbCrLf & vbCrLf
        tmp = tmp & "However, BMP, GIF, PNG and JPEG cannot be multi-page files and these are automatically serialized. " & vbCrLf & vbCrLf & "If serialization is requested, single-page source files are only suffixed with the serial number if the 'Always Include' is checked. "
        tmp = tmp & "Each file resets the starting serial number. "
        MessageBox.Show(tmp, "Serialization", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFilter.Text = "*.pdf"
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        Dim tmp As String

        tmp = "Tiff Compression Selections:"
        tmp = tmp & vbCrLf & vbCrLf
        tmp = tmp & "Tiff Compressions must be specified only TIFF output formats.  Non-TIFF output files are always saved at the respective color-depth of the output format."
        tmp = tmp & vbCrLf & vbCrLf
        tmp = tmp & "TIFF CCITT4 Black' saves all pages as monochrome (black and white).  Color pages are converted to monochrome. "
        tmp = tmp & vbCrLf & vbCrLf
        tmp = tmp & "TIFF LZW 24-bit Color' saves both monochrome and color pages in 24-bit LZW compression.  Color is retained.  Good overall choice but file sizes are large."
        tmp = tmp & vbCrLf & vbCrLf

        MessageBox.Show(tmp, "TIFF Compressions", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim f2 As New FormHelp
        f2.ShowDialog()

    End Sub

    ''' <summary>
    ''' The counter, its label and the log button follow this box, which also decides in
    ''' ButtonOK_Click whether errors are logged or shown in a prompt.
    ''' </summary>
    Private Sub CheckBoxErrorList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxErrorList.CheckedChanged
        Application.DoEvents()
        If CheckBoxErrorList.Checked Then
            TextBoxErrors.Enabled = True
            LabelErrors.Enabled = True
            ButtonErrorLog.Enabled = True
        Else
            TextBoxErrors.Enabled = False
            LabelErrors.Enabled = False
            ButtonErrorLog.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the log through the xdg-open command, with the full path in quotes so a path with
    ''' spaces stays one argument. Any failure to start it is ignored.
    ''' </summary>
    Private Sub ButtonErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonErrorLog.Click
        ' open the error log
        Try
            Dim p As New Process
            p.StartInfo.FileName = "xdg-open"
            p.StartInfo.Arguments = """" & Path.GetFullPath(errorlist) & """"
            p.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Compression applies only to TIFF output, so the list is enabled only for the TIFF entry.
    ''' With "[Per Extension]" it stays disabled even when a .tif name is chosen later, and the
    ''' stored compression index is still used.
    ''' </summary>
    Private Sub ComboBoxGraphicsFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGraphicsFormat.SelectedIndexChanged
        If ComboBoxGraphicsFormat.SelectedIndex = 0 Then
            ComboBoxTIFFCompression.Enabled = True
        Else
            ComboBoxTIFFCompression.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The fixed width box matters only while this box is checked, because ButtonOK_Click tests
    ''' both before scaling.
    ''' </summary>
    Private Sub CheckBoxFitA4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxFitA4.CheckedChanged
        Application.DoEvents()

        If CheckBoxFitA4.Checked Then
            TextBoxFixedWidth.Enabled = True
        Else
            TextBoxFixedWidth.Enabled = False
        End If

    End Sub
End Class
