' Converts image files (TIFF, BMP, GIF, PNG, JPEG) into PDF files, one PDF per input image and one
' PDF page per image frame. The two selection handlers fill the shared filenamearray and the
' nrFiles and nrFolders counters, and set the labels that ButtonConvertOK_Click reads back before
' it converts. ButtonConvertOK_Click walks that list and writes each page through PDF4NET. When
' GDI+ cannot open a TIFF, it first re-saves the file through the victor routines. For Fast Web
' View or PDF/A it hands a temporary PDF to convert2SpecialPDF. The Stop button only sets the
' abort flag, which the loop polls between files, and failures are either appended to a log file
' or put to the user as a continue-or-stop question.
Imports System.IO
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.Graphics.ColorSpaces
Imports O2S.Components.PDF4NET.Graphics.Shapes

Partial Public Class Form1
    ''' <summary>
    ''' Shared list of input paths with 1,000,000 slots (indexes 0 to 999999). It is filled from
    ''' index 0 without gaps, and the conversion loop stops at the first empty slot, so the entries
    ''' must stay contiguous.
    ''' </summary>
    Dim filenamearray(999999) As String
    Dim abort As Boolean
    ''' <summary>
    ''' nrFiles is the number of filled slots and the next free index for getfiles. nrFolders is
    ''' shown in the folder-count label, which the OK handler reads back.
    ''' </summary>
    Dim nrFiles, nrFolders As Integer
    ''' <summary>
    ''' Source root set by the selection handlers and getfiles. ButtonConvertOK_Click declares a
    ''' local of the same name, so inside that method it reads the source label instead of this
    ''' field.
    ''' </summary>
    Dim origfolder As String
    Dim notes_left, notes_top As Integer
    ''' <summary>
    ''' When set, the first page of the first converted file gets a trial notice drawn on it and
    ''' shown in a message box.
    ''' </summary>
    Dim demoversion As Boolean
    Dim applicationname As String
    ''' <summary>
    ''' inputfilename is the file being converted at the moment, used in status text and error
    ''' entries. errorlist is the full path of the append-only error log.
    ''' </summary>
    Dim inputfilename, errorlist As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        applicationname = "Image-to-PDF Conversion"
        Text = applicationname & "  " & Application.ProductVersion.Substring(0, 3)
        Label1.Text = "Always make sure that you have a safe backup of all affected files."

        ' Leaves about 212 pixels of the status strip for the two 100-pixel progress bars set just
        ' below.
        ToolStripStatusLabel1.Width = Me.Width - 212
        ToolStripProgressBar1.Width = 100
        ToolStripProgressBar2.Width = 100

        ' Item order matters: the conversion code tests SelectedIndex 0 for plain PDF, 1 for Fast
        ' Web View and 2 for PDF/A.
        ComboBoxPDFType.Items.Add("Standard PDF")
        ComboBoxPDFType.Items.Add("Fast Web View PDF")
        ComboBoxPDFType.Items.Add("PDF/A (Long-term Archive)")
        ComboBoxPDFType.SelectedIndex = 0

        Dim cmd As String
        ' The error log lives in a fixed subfolder of the user's roaming application-data folder,
        ' which is created on first run so that later appends to the log can succeed.
        Dim userapplicationdatafolder As String = _
           System.Environment.GetFolderPath( _
              Environment.SpecialFolder.ApplicationData) _
              & "\LanroFen"
        If Not Directory.Exists(userapplicationdatafolder) Then
            System.IO.Directory.CreateDirectory(userapplicationdatafolder)
        End If
        errorlist = userapplicationdatafolder & "\ErrorLog.txt"

        ToolTip1.SetToolTip(ButtonErrorLog, errorlist)

        demoversion = True
        cmd = Environment.CommandLine
        ' Keeps only the text after the first "!". When there is no "!", IndexOf returns -1 and
        ' Substring(0) keeps the whole command line.
        cmd = cmd.Substring(cmd.IndexOf("!") + 1)
        ' Only two exact tails are accepted, and they choose between trial and full mode. Any
        ' other tail reaches End and stops the program before the form is used.
        If cmd = "EX4PrTd" Then
            demoversion = True
            Text = Text & "  DEMO Version"
        ElseIf cmd = "EX4PrT" Then
            demoversion = False
        Else
            End
        End If

    End Sub

    Private Sub ButtonConvertSelectedFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertSelectedFiles.Click
        ' FilterIndex 3 below selects the third entry, the combined graphics filter.
        OpenFileDialog1.Filter = "All Files (*.*)|*.*|TIFF Files (*.tiff)|*.tif|Graphics Files (TIFF, BMP, GIF, PNG, JPEG)|*.tif;*bmp;*gif;*png;*jpg"
        OpenFileDialog1.FilterIndex = 3
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "Select TIFF Files.  Select one or more."
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Picking individual files is a flat selection, so mirroring of subfolders is switched
            ' off.
            CheckBoxConvertSubfolders.Checked = False
            If (filenamearray.GetUpperBound(0) >= 0) Then
                ' The array is cleared and then reallocated at full size. Stale paths from an
                ' earlier selection cannot survive, and a list trimmed by the folder handler gets
                ' its capacity back.
                Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            End If
            ReDim filenamearray(999999)
            Dim filenames() As String = OpenFileDialog1.FileNames
            Dim index As Integer
            ' Copies the dialog's paths from index 0 onward. The rest of the array stays empty,
            ' which is what ends the conversion loop after the last file.
            For index = 0 To filenames.GetUpperBound(0)
                filenamearray(index) = filenames(index)
            Next
            nrFiles = filenames.GetUpperBound(0) + 1
            nrFolders = 1
            LabelConvertSourceFolder.Text = Path.GetDirectoryName(OpenFileDialog1.FileName)
            ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
            LabelConvertNumberFiles.Text = CStr(nrFiles)
            LabelConvertNumberFolders.Text = CStr(nrFolders)
            ' Uses the first picked file's folder as the folder dialog's start path and as the
            ' source root.
            If filenamearray(0) <> "" Then
                FolderBrowserDialog1.SelectedPath = Path.GetDirectoryName(filenamearray(0))
                origfolder = Path.GetDirectoryName(filenamearray(0))
            End If
            ButtonConvertStop.Enabled = True
            ButtonConvertOK.Enabled = True
        End If
    End Sub

    Private Sub ButtonConvertAllFiles2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertAllFiles2.Click
        FolderBrowserDialog1.Description = "Select the Source Folder"
        FolderBrowserDialog1.ShowNewFolderButton = False
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            If (filenamearray.GetUpperBound(0) >= 0) Then
                Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            End If
            ' Reallocates the full-size array before getfiles fills it from index 0, with both
            ' counters reset to 0.
            ReDim filenamearray(999999)
            nrFiles = 0
            nrFolders = 0
            Dim filter As String = TextBoxConvertFilter.Text.Trim
            ' An empty filter box means every file in the folder.
            If filter = "" Then
                filter = "*.*"
            End If
            ' Mode 0 lists one folder. Mode 1 recurses, and its folder count only covers
            ' subfolders, so 1 is added for the root when the label is shown.
            If CheckBoxConvertSubfolders.Checked = False Then
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 0)
                LabelConvertSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
                LabelConvertNumberFiles.Text = CStr(nrFiles)
                LabelConvertNumberFolders.Text = CStr(nrFolders)
            Else
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 1)
                LabelConvertSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
                LabelConvertNumberFiles.Text = CStr(nrFiles)
                LabelConvertNumberFolders.Text = CStr(nrFolders + 1)
            End If

            ' Trims the array to exactly nrFiles entries so that Array.Sort orders only real
            ' paths. With 0 files the bound becomes -1 and the array is empty.
            ReDim Preserve filenamearray(nrFiles - 1)
            Application.DoEvents()
            ' Sorting puts files from the same folder next to each other and in name order for
            ' conversion.
            Array.Sort(filenamearray)
            ButtonConvertStop.Enabled = True
            ButtonConvertOK.Enabled = True
        End If
    End Sub


    Private Sub ButtonConvertOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertOK.Click
        Dim meth As String = ""
        Dim Message, destfolder, outfile As String
        Dim overwrite As Boolean
        Dim pdffilename, tempjpegfilename, pdffullfilename, newfile, origfolder As String
        Dim intFile As Integer
        Dim doc As PDFDocument
        Dim stempfile As String
        Dim img As Drawing.Bitmap
        Dim dimension As Drawing.Imaging.FrameDimension
        Dim FrameNo As Integer
        Dim fs As FileStream
        Dim totalFrames As Integer
        Dim p As PDFPage
        Dim intFrame As Integer
        Dim i As Integer
        Dim strtemp As String
        Dim pagenr, nrframes, retcode As Integer
        Dim tiffinfo As victor.TiffData
        Dim FrameNo1 As Integer
        Dim webtext As String
        Dim pdfbrush As O2S.Components.PDF4NET.Graphics.PDFBrush
        Dim pdfFont As O2S.Components.PDF4NET.Graphics.Fonts.PDFFont
        Dim convertAction As String
        Dim convertok As Boolean
        Dim error_entry As String
        Dim f As FileStream
        Dim w As StreamWriter
        Dim fs1 As System.IO.FileStream
        Dim sw As System.IO.StreamWriter
        Dim error_entry1 As String

        ' The file and folder counts come from the labels, not the fields. A single file skips the
        ' confirmation, and with no files the user is told to select some and the method returns.
        If Val(LabelConvertNumberFolders.Text) > 1 Then
            Message = "OK to process " & LabelConvertNumberFiles.Text & " files from " & LabelConvertNumberFolders.Text & " folders?"
        ElseIf Val(LabelConvertNumberFiles.Text) > 0 Then
            Message = "OK to process " & LabelConvertNumberFiles.Text & " files?"
        Else
            MessageBox.Show("First, please select the file(s).  Click on one the the file selection buttons. ", "Edit PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Message <> "" Then
            If Val(LabelConvertNumberFiles.Text) > 1 Then
                If MessageBox.Show(Message, "Convert Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ToolStripStatusLabel1.Text = ""
        abort = False
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False
        ButtonConvertOK.Enabled = False
        Dim Message1 As String = "Select the Destination Folder"
        FolderBrowserDialog1.ShowNewFolderButton = True
        If CheckBoxConvertSubfolders.Checked = True Then
            Message1 = Message1 & vbCrLf & "Subfolders will be created if they don't already exist."
        End If
        ' An empty pdffilename means that output names are derived from the input names. It is set
        ' only on the single-file path below, where the user names the PDF.
        pdffilename = ""
        ' Several files need a destination folder. One file gets a save dialog that sets both the
        ' folder and the exact output name.
        If nrFiles > 1 Then

            FolderBrowserDialog1.Description = Message1
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                destfolder = FolderBrowserDialog1.SelectedPath
            Else
                ButtonConvertOK.Enabled = True
                Exit Sub
            End If

        Else
            SaveFileDialog1.Filter = "All Files (*.*)|*.*|PDF Files (*.pdf)|*.pdf*"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = ".pdf"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                pdffullfilename = SaveFileDialog1.FileName
                destfolder = Path.GetDirectoryName(pdffullfilename)
                pdffilename = Path.GetFileName(pdffullfilename)
            Else
                ButtonConvertOK.Enabled = True
                Exit Sub
            End If
        End If

        ' outfile keeps the chosen destination root, because destfolder is rewritten for each file
        ' when subfolders are mirrored.
        outfile = destfolder
        If destfolder <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            origfolder = LabelConvertSourceFolder.Text
            ' The overall progress bar is shown only for 3 or more files, but its value is still
            ' advanced below, capped at the maximum.
            If nrFiles > 2 Then
                ToolStripProgressBar1.Maximum = nrFiles + 1
                ToolStripProgressBar1.Visible = True
                ToolStripProgressBar1.Value = 0
            End If
            ' Walks the whole array, but the Else branch at the end jumps the index to the upper
            ' bound at the first empty slot. The 1,000,000-slot array left by the file picker
            ' therefore stops right after the last picked file.
            For intFile = 0 To filenamearray.GetUpperBound(0)
                If filenamearray(intFile) <> "" Then
                    inputfilename = filenamearray(intFile)
                    Application.DoEvents()
                    If ToolStripProgressBar1.Value < ToolStripProgressBar1.Maximum Then
                        ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
                    End If
                    ' The Stop button only sets abort. DoEvents above lets that click run, and the
                    ' flag is checked once per file. Answering No clears the flag and conversion
                    ' goes on.
                    If abort = True Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        If MessageBox.Show("OK to abort the process?", "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ButtonConvertStop.Enabled = False
                            ToolStripStatusLabel1.Text = ""
                            ToolStripProgressBar1.Visible = False
                            ToolStripProgressBar2.Visible = False
                            ButtonConvertOK.Enabled = True
                            Exit Sub
                        Else
                            abort = False
                            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        End If
                    End If
                    If CheckBoxConvertSubfolders.Checked = True Then
                        ' Mirrors the source tree by swapping the source root for the destination
                        ' root in the file's folder. For example, source C:\in, file C:\in\a\b.tif
                        ' and destination D:\out give D:\out\a, which is created if it is missing.
                        destfolder = Replace(Path.GetDirectoryName(filenamearray(intFile)), origfolder, outfile)
                        If Not Directory.Exists(destfolder) Then
                            System.IO.Directory.CreateDirectory(destfolder)
                        End If
                    End If
                    ' Derived names keep the input's base name with a .pdf extension, so scan.tif
                    ' becomes scan.pdf in the destination folder.
                    If pdffilename = "" Then
                        newfile = Path.GetFileName(inputfilename)
                        newfile = Path.ChangeExtension(newfile, ".pdf")
                    Else
                        newfile = pdffilename
                    End If
                    newfile = destfolder & "\" & newfile
                    stempfile = ""
                    ' For Fast Web View or PDF/A the pages are first written to a temporary file,
                    ' and stempfile keeps the real target for convert2SpecialPDF. GetTempFileName
                    ' creates an empty file, which is deleted here so that the existence check
                    ' below does not ask about overwriting it.
                    If ComboBoxPDFType.SelectedIndex > 0 Then
                        stempfile = newfile
                        newfile = System.IO.Path.GetTempFileName
                        If System.IO.File.Exists(newfile) Then System.IO.File.Delete(newfile)
                    End If
                    ' overwrite starts False on each click. Once the user accepts overwriting, it
                    ' stays True for the rest of the batch, so the question is asked at most once.
                    ' No stops the whole batch.
                    If System.IO.File.Exists(newfile) And overwrite = False Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        If MessageBox.Show(newfile & " file already exists.  Do you want to overwrite this file and other files in this batch?  ", "Overwrite Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            ToolStripProgressBar1.Visible = False
                            ToolStripProgressBar2.Visible = False
                            ButtonConvertStop.Enabled = False
                            ToolStripStatusLabel1.Text = ""
                            ButtonConvertOK.Enabled = True
                            Exit Sub
                        End If
                        overwrite = True
                        Application.DoEvents()
                    End If

                    ' meth is reset for each file. "VIC" later means the pages must be drawn from
                    ' the temporary re-saved file rather than from the input file.
                    meth = ""
                    Try

                        doc = New PDFDocument
                        doc.SerialNumber = "PDF4NET-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"
                        fs = New FileStream(newfile, FileMode.Create, FileAccess.ReadWrite, FileShare.Read)

                        Try
                            ' GDI+ is tried first. If it throws, the file's first three bytes are
                            ' read to test for a TIFF header ("II*" for little-endian, "MM" for
                            ' big-endian).
                            img = New System.Drawing.Bitmap(inputfilename)
                        Catch ex As Exception
                            Dim fs2 As New FileStream(inputfilename, FileMode.Open, FileAccess.Read)
                            Dim br1 As New BinaryReader(fs2, System.Text.Encoding.ASCII)
                            i = 0
                            strtemp = ""
                            For i = 0 To 2
                                strtemp = strtemp & Chr(br1.Read)
                            Next
                            fs2.Close()
                            br1.Close()
                            ' If the file is not a TIFF, img stays Nothing, so the frame lookup
                            ' after this Try throws and the outer handler logs or reports the
                            ' file.
                            If strtemp = "II*" Or strtemp.StartsWith("MM") Then
                                tempjpegfilename = System.IO.Path.GetTempFileName
                                retcode = victor.tiffgetpageinfo(inputfilename, nrframes, pagenr, 1)
                                ' A single-page TIFF is loaded through victor.vimage, turned into
                                ' a Bitmap from its hBitmap and saved as JPEG to the temporary
                                ' file. The victor image buffer is freed afterwards.
                                If nrframes = 1 Then
                                    retcode = victor.tiffinfopagebyindex(inputfilename, tiffinfo, 0)
                                    retcode = victor.allocimage(victor.vimage, tiffinfo.width, tiffinfo.length, tiffinfo.vbitcount)
                                    retcode = victor.loadtifpagebyindex(inputfilename, victor.vimage, 0)
                                    img = Drawing.Bitmap.FromHbitmap(victor.vimage.hBitmap)
                                    img.Save(tempjpegfilename, System.Drawing.Imaging.ImageFormat.Jpeg)
                                    victor.freeimage(victor.vimage)
                                Else
                                    ' For a multi-page TIFF, each page is loaded in turn and
                                    ' appended to the temporary file. The last argument is -1 for
                                    ' page 0 and 0 for later pages. Any buffer still held
                                    ' (buffwidth not 0) is freed before each allocation and after
                                    ' the loop.
                                    For FrameNo = 0 To nrframes - 1
                                        retcode = victor.tiffinfopagebyindex(inputfilename, tiffinfo, FrameNo)
                                        If victor.vimage.buffwidth <> 0 Then
                                            victor.freeimage(victor.vimage)
                                        End If
                                        retcode = victor.allocimage(victor.vimage, tiffinfo.width, tiffinfo.length, tiffinfo.vbitcount)
                                        retcode = victor.loadtifpagebyindex(inputfilename, victor.vimage, FrameNo)
                                        If FrameNo = 0 Then
                                            retcode = victor.savetifpage(tempjpegfilename, victor.vimage, 81, -1)
                                        Else
                                            retcode = victor.savetifpage(tempjpegfilename, victor.vimage, 81, 0)
                                        End If
                                    Next
                                    If victor.vimage.buffwidth <> 0 Then
                                        victor.freeimage(victor.vimage)
                                    End If
                                    Application.DoEvents()
                                    If Not img Is Nothing Then
                                        img.Dispose()
                                        img = Nothing
                                    End If
                                    ' The re-saved temporary file is reopened with GDI+, so the
                                    ' code below sees an ordinary multi-frame Bitmap.
                                    img = New Drawing.Bitmap(tempjpegfilename)
                                End If
                                Application.DoEvents()
                                meth = "VIC"
                            End If
                        End Try
                        ' Frames are counted along the first frame dimension, which for a
                        ' multi-page TIFF gives its page count. A count below 1 is treated as one
                        ' page.
                        dimension = New System.Drawing.Imaging.FrameDimension(img.FrameDimensionsList(0))
                        totalFrames = img.GetFrameCount(dimension)
                        If totalFrames < 1 Then totalFrames = 1
                        FrameNo = 0
                        intFrame = totalFrames - 1
                        If totalFrames > 1 Then
                            ToolStripStatusLabel1.Text = inputfilename & " (" & totalFrames & " pages)"
                        Else
                            ToolStripStatusLabel1.Text = inputfilename
                        End If
                        ' The per-page bar is shown only for 5 or more pages (intFrame is the last
                        ' frame index, so intFrame > 3 means at least 5 frames).
                        If intFrame > 3 Then
                            ToolStripProgressBar2.Value = 0
                            ToolStripProgressBar2.Maximum = intFrame + 1
                            ToolStripProgressBar2.Visible = True
                            Application.DoEvents()
                        Else
                            ToolStripProgressBar2.Visible = False
                        End If
                        ' Incremental save: BeginSave binds the stream, each page is written with
                        ' SavePage right after it is drawn, and EndSave finishes the file. These
                        ' calls must stay in this order.
                        doc.BeginSave(fs)
                        For FrameNo1 = FrameNo To intFrame
                            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                            Application.DoEvents()
                            If FrameNo1 > 0 Then
                                img.SelectActiveFrame(dimension, FrameNo1)
                            End If
                            ToolStripProgressBar2.Value = FrameNo1
                            ' The active frame decides the width, height and resolution read below
                            ' for this page.
                            img.SelectActiveFrame(dimension, FrameNo1)
                            ' libgdiplus reads no resolution from BMP, some JPEG and TIFF files and
                            ' gives 0 dpi, where GDI+ gives 96; the page size below divides by it.
                            If img.HorizontalResolution = 0 Or img.VerticalResolution = 0 Then img.SetResolution(96, 96)
                            p = doc.AddPage()
                            ' When the two resolutions differ by more than 9 dpi, as on fax scans,
                            ' one axis is stretched to the higher resolution before converting to
                            ' points. For example, 1728 by 1100 pixels at 200 by 100 dpi gives a
                            ' height of 2200 and a page of 622.08 by 792 points.
                            If Math.Abs(img.HorizontalResolution - img.VerticalResolution) > 9 Then
                                'Image pixel dimensions must be expressed using the higher resolution
                                If img.HorizontalResolution > img.VerticalResolution Then
                                    p.Width = img.Width
                                    p.Height = img.Height * img.HorizontalResolution / img.VerticalResolution
                                Else
                                    p.Width = img.Width * img.VerticalResolution / img.HorizontalResolution
                                    p.Height = img.Height
                                End If
                                p.Width = p.Width / Math.Max(img.HorizontalResolution, img.VerticalResolution) * 72
                                p.Height = p.Height / Math.Max(img.HorizontalResolution, img.VerticalResolution) * 72
                            Else
                                ' With square pixels, size in points is pixels divided by dpi
                                ' times 72. For example, 2550 by 3300 pixels at 300 dpi gives 612
                                ' by 792 points (8.5 by 11 inches).
                                p.Width = CType(img.Width / img.HorizontalResolution * 72, Single)
                                p.Height = CType(img.Height / img.VerticalResolution * 72, Single)
                            End If
                            If meth = "VIC" Then
                                ' The image is drawn from a file path with a frame index, so
                                ' multi-page files place the matching page. Files that needed the
                                ' fallback are drawn from the temporary copy.
                                p.Canvas.DrawImage(tempjpegfilename, 0, 0, p.Width, p.Height, 0, PDFKeepAspectRatio.None, FrameNo1)
                            Else
                                p.Canvas.DrawImage(inputfilename, 0, 0, p.Width, p.Height, 0, PDFKeepAspectRatio.None, FrameNo1)
                            End If
                            Application.DoEvents()
                            ' Only the first frame of the first file in trial mode gets the
                            ' notice, drawn in 10-point Helvetica at the page's top-left corner.
                            If demoversion Then
                                If intFile = 0 Then
                                    If FrameNo1 = 0 Then
                                        webtext = "Created with DEMO version of Northwind COMPLETE PDF  www.northwind.example"
                                        MessageBox.Show(webtext, "Trial Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        pdfFont = New O2S.Components.PDF4NET.Graphics.Fonts.PDFFont(PDFFontFace.Helvetica, 10)
                                        pdfbrush = New O2S.Components.PDF4NET.Graphics.PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFRgbColor(0, 0, 0)))
                                        p.Canvas.DrawText(webtext, pdfFont, Nothing, pdfbrush, 0, 0)
                                    End If
                                End If
                            End If
                            doc.SavePage(doc.Pages.Count - 1)
                        Next
                        ' The document is finished and disposed before its stream is closed, and
                        ' the bitmap is released so that the input file can be deleted or
                        ' reopened.
                        doc.EndSave()
                        doc.Dispose()
                        doc = Nothing
                        fs.Close()
                        fs = Nothing
                        img.Dispose()
                        img = Nothing
                        p = Nothing
                        Application.DoEvents()

                        ' Converts the temporary PDF in newfile into the user's target stempfile.
                        ' A False result is handled like an exception: it is logged and counted,
                        ' or the user is asked whether to continue.
                        If ComboBoxPDFType.SelectedIndex > 0 Then
                            convertok = False
                            If ComboBoxPDFType.SelectedIndex = 1 Then
                                convertok = convert2SpecialPDF(newfile, stempfile, "WEB")
                                convertAction = "Error converting to Fast Web View"
                            ElseIf ComboBoxPDFType.SelectedIndex = 2 Then
                                convertok = convert2SpecialPDF(newfile, stempfile, "PDFA")
                                convertAction = "Error converting to PDF/A"
                            End If
                            If convertok = False Then
                                If CheckBoxErrorList.Checked = True Then
                                    f = New FileStream(errorlist, FileMode.Append)
                                    w = New StreamWriter(f)
                                    ' Each log entry is one line: date, the IMG2PDF tag, input
                                    ' path and reason. The errors box counts entries added in this
                                    ' session.
                                    error_entry = Format(Now, "yyyy-MM-dd") & " IMG2PDF " & inputfilename & "  " & convertAction
                                    w.WriteLine(error_entry)
                                    w.Close()
                                    f.Close()
                                    TextBoxErrors.Text = CStr(Val(TextBoxErrors.Text) + 1)
                                    Beep()
                                Else
                                    Me.Cursor = System.Windows.Forms.Cursors.Default
                                    If MessageBox.Show("Error encountered*.  " & convertAction & "  " & inputfilename & " file was not converted to PDF.  " & vbCrLf & " Do you wish to continue?", "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                        ButtonConvertStop.Enabled = False
                                        ToolStripProgressBar1.Visible = False
                                        ToolStripProgressBar2.Visible = False
                                        ToolStripStatusLabel1.Text = ""
                                        ButtonConvertOK.Enabled = True
                                        Exit Sub
                                    Else
                                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                    End If
                                End If
                            End If
                        End If

                        ' Deleting the source happens only after the output was written. Paths
                        ' containing "*" are skipped, and a failed delete is ignored.
                        If CheckBoxDeleteFiles.Checked = True Then
                            Try
                                If inputfilename.IndexOf("*") = -1 Then
                                    System.IO.File.Delete(inputfilename)
                                End If
                            Catch ex1 As Exception
                            End Try
                        End If
                        ToolStripProgressBar2.Visible = False

                    Catch ex2 As Exception
                        ' Releases the document, stream and bitmap of the failed file so that
                        ' their handles are not held while the loop goes on to the next file.
                        If Not doc Is Nothing Then
                            doc.Dispose()
                            doc = Nothing
                        End If
                        If Not fs Is Nothing Then fs.Close() : fs = Nothing
                        If Not img Is Nothing Then img.Dispose() : img = Nothing
                        If CheckBoxErrorList.Checked = True Then
                            fs1 = New FileStream(errorlist, FileMode.Append)
                            sw = New StreamWriter(fs1)
                            error_entry1 = Format(Now, "yyyy-MM-dd") & " IMG2PDF " & inputfilename & "  " & ex2.Message
                            sw.WriteLine(error_entry1)
                            sw.Close()
                            fs1.Close()
                            TextBoxErrors.Text = CStr(Val(TextBoxErrors.Text) + 1)
                            Beep()
                        Else
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            If MessageBox.Show("Error encountered*.  " & ex2.Message & "  " & inputfilename & " file was not converted to PDF.  " & vbCrLf & " Do you wish to continue?", "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                ButtonConvertStop.Enabled = False
                                ToolStripProgressBar1.Visible = False
                                ToolStripProgressBar2.Visible = False
                                ToolStripStatusLabel1.Text = ""
                                ButtonConvertOK.Enabled = True
                                Exit Sub
                            Else
                                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                            End If
                        End If
                    End Try
                    If Not doc Is Nothing Then
                        doc.Dispose()
                        doc = Nothing
                    End If
                    Application.DoEvents()
                Else
                    intFile = filenamearray.GetUpperBound(0)
                End If
                ' Removes the temporary re-saved TIFF or JPEG for each file that needed the
                ' fallback. Errors are ignored.
                If meth = "VIC" Then
                    Try
                        System.IO.File.Delete(tempjpegfilename)
                    Catch ex4 As Exception
                    End Try
                End If
            Next
        End If
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False
        ToolStripStatusLabel1.Text = "Done"
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ButtonConvertStop.Enabled = False
        ButtonConvertOK.Enabled = True
        MessageBox.Show("Conversion completed.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    ''' <summary>
    ''' The file list was built with the earlier subfolder setting, so after any selection a change
    ''' asks the user to select again.
    ''' </summary>
    Private Sub CheckBoxConvertSubfolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxConvertSubfolders.CheckedChanged
        If LabelConvertNumberFiles.Text <> "0" Then
            MessageBox.Show("Please select the Files again.", "Nested Subfolders", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub ButtonFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFilters.Click
        TextBoxConvertFilter.Text = "*.tif"
    End Sub

    Private Sub ButtonConvertStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonConvertStop.Click
        abort = True
    End Sub

    ''' <summary>
    ''' Appends the matching files of dir at filenamearray(nrFiles) and moves nrFiles on. Mode 1
    ''' recurses and adds 1 to nrFolders for each subfolder at every level. For example, a root
    ''' holding A and B, where A holds C, adds 3. Any exception, such as an unreadable folder or a
    ''' full array, ends that call's listing silently, and the entries added so far are kept.
    ''' </summary>
    Public Sub getfiles(ByVal dir As String, ByVal filter As String, ByVal meth As Integer)
        Dim fName, dirName As String
        Try
            If meth = 0 Then
                For Each fName In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = fName
                    nrFiles = nrFiles + 1
                Next
                nrFolders = 1
            ElseIf meth = 1 Then
                For Each fName In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = fName
                    nrFiles = nrFiles + 1
                Next
                For Each dirName In Directory.GetDirectories(dir)
                    getfiles(dirName, filter, meth)
                    nrFolders = nrFolders + 1
                Next
            End If
            ' In recursive mode each inner call sets origfolder to its own folder, but the outer
            ' call runs this line last, so the root wins.
            origfolder = dir
            ToolStripProgressBar1.Maximum = nrFiles

        Catch nn As Exception
        End Try
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim fh As New FormHelp
        fh.ShowDialog()
    End Sub

    Private Sub CheckBoxErrorList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxErrorList.CheckedChanged
        Application.DoEvents()
        ' The error counter, its label and the log button are usable only while errors go to the
        ' log instead of to prompts.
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
    ''' Opens the log through xdg-open with its default handler. Failures, such as a log not yet created,
    ''' are ignored.
    ''' </summary>
    Private Sub ButtonErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonErrorLog.Click
        Try
            Dim p As New Process
            p.StartInfo.FileName = "xdg-open"
            ' The full path is quoted so that a path with spaces reaches xdg-open as a single
            ' argument.
            p.StartInfo.Arguments = """" & Path.GetFullPath(errorlist) & """"
            p.Start()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds sourcefile as PDF/A or Fast Web View into destfile by importing every page into a
    ''' new document. On success it deletes sourcefile. It returns False on any exception and also
    ''' when the ICC profile is missing, in which case the user has already seen a message and the
    ''' caller then reports the file as well.
    ''' </summary>
    Public Function convert2SpecialPDF(ByVal sourcefile As String, ByVal destfile As String, ByVal meth As String) As Boolean
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The per-page bar is set back to 80 percent while converting and set to full when
            ' done.
            If ToolStripProgressBar2.Visible Then ToolStripProgressBar2.Value = CInt(ToolStripProgressBar2.Value * 0.8)
            Dim outputIntent As New PDFOutputIntent
            If meth = "PDFA" Then
                ' PDF/A needs an RGB output intent built from rgb.icc in the program's startup
                ' folder.
                Dim iccfilename As String = Application.StartupPath & "\rgb.icc"
                If Not File.Exists(iccfilename) Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("RGB.ICC file is missing.  The file is required for PDF/A creation; it must be in the same folder as the program file.  Please contact Technical Support.")
                    Return False
                End If
                Dim fs As New FileStream(iccfilename, FileMode.Open, FileAccess.Read)
                ' The upper bound is length minus 1, so the buffer holds the whole profile.
                Dim iccData(CInt(fs.Length) - 1) As Byte
                fs.Read(iccData, 0, iccData.Length)
                fs.Close()
                'Create ICC color space
                Dim iccColorSpace As New PDFICCColorSpace
                iccColorSpace.ProfileData = iccData
                'The document should use a RGB output intent
                outputIntent.Type = PDFOutputIntentType.GTS_PDFA1
                outputIntent.Info = "sRGB IEC61966-2.1"
                outputIntent.OutputConditionIdentifier = "Custom"
                outputIntent.DestinationOutputProfile = iccColorSpace
            End If

            Dim doc As New PDFDocument
            doc.SerialNumber = "PDF4NET-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"
            'Open the PDF file
            Dim sourcepdf As O2S.Components.PDF4NET.PDFFile.PDFFile = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(sourcefile)
            Dim i As Integer
            ' Pages are copied one by one from the source into the new document, so page order is
            ' kept.
            For i = 0 To sourcepdf.PagesCount - 1
                Dim m As O2S.Components.PDF4NET.PDFFile.PDFImportedPage = sourcepdf.ExtractPage(i)
                doc.Pages.Add(m)
            Next
            'Save the document
            Dim save_options As New PDFDocumentSaveOptions
            ' For PDF/A the document gets the output intent, XMP metadata and the PDF/A save
            ' format. Fast Web View is turned on only for "WEB".
            If meth = "PDFA" Then
                'Specify an output intent
                doc.OutputIntents = New PDFOutputIntentCollection
                doc.OutputIntents.Add(outputIntent)
                'Add mandatory metadata
                doc.Metadata = New PDFXMPMetadata
                'Ask to save as PDF/A
                save_options.SaveFormat = PDFDocumentSaveFormat.PDFA
            End If
            If meth = "WEB" Then
                save_options.FastWebView = True
            Else
                save_options.FastWebView = False
            End If
            doc.Save(destfile, save_options)
            doc.Dispose()
            doc = Nothing
            sourcepdf.Dispose()
            sourcepdf = Nothing
            ' sourcefile is the caller's temporary file. Failing to delete it only beeps and still
            ' counts as success.
            If File.Exists(sourcefile) Then
                Try
                    File.Delete(sourcefile)
                Catch ex As Exception
                    Beep()
                End Try
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If ToolStripProgressBar2.Visible Then ToolStripProgressBar2.Value = ToolStripProgressBar2.Maximum
            Application.DoEvents()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
