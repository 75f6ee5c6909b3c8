' Runs a Windows Forms tool that rewrites existing PDF files as Fast Web View or PDF/A output, one
' file at a time. The user first fills the shared filenamearray, either through a multi-select
' file dialog or by scanning a folder (optionally recursive) with getfiles, which also sets
' nrFiles and nrFolders. ButtonConvertOK_Click then asks for a destination, walks the array until
' the first blank entry, and calls convert2SpecialPDF for each path. The abort flag is set by the
' Stop button and polled between files. Failures are either appended to a log in the roaming
' application-data folder or raised to the user with a choice to continue.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Holds the selected source paths in slots 0 to 999999; the conversion loop treats the first
    ''' empty or Nothing slot as the end of the list.
    ''' </summary>
    Dim filenamearray(999999) As String
    ''' <summary>
    ''' Set by the Stop button; the conversion loop checks it once per file, and the DoEvents calls
    ''' are what let the click run mid-batch.
    ''' </summary>
    Dim abort As Boolean
    ''' <summary>
    ''' nrFiles is also the next free index in filenamearray while getfiles is filling it, so
    ''' callers reset it to 0 before a scan.
    ''' </summary>
    Dim nrFiles, nrFolders As Integer
    Dim origfolder As String
    Dim notes_left, notes_top As Integer
    Dim demoversion As Boolean
    Dim applicationname As String
    ''' <summary>
    ''' errorlist is the full path of the append-only error log, built in Form1_Load.
    ''' </summary>
    Dim inputfilename, errorlist As String
    Private Sub Form1_Load(ByVal sender As Object, _
           ByVal e As System.EventArgs) Handles MyBase.Load
        applicationname = "PDF-to-PDF/A or FastWebView Conversion"
        Me.Text = applicationname & "  " & Application.ProductVersion.Substring(0, 3)
        Label1.Text = "Always make sure that you have a safe backup of all affected files."
        ToolStripStatusLabel1.Width = Me.Width - 212
        ToolStripProgressBar1.Width = 100
        ' Index 0 is a placeholder, which is why the convert handler rejects any SelectedIndex
        ' below 1.
        ComboBoxPDFType.Items.Add("[Select]")
        ComboBoxPDFType.Items.Add("Fast Web View PDF")
        ComboBoxPDFType.Items.Add("PDF/A (Long-term Archive)")
        ComboBoxPDFType.SelectedIndex = 0
        Dim str1, pt, appdatapath As String
        appdatapath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        appdatapath = appdatapath & "\LanroFen"
        If Not (Directory.Exists(appdatapath)) Then  'Does output txt file directory exist?
            Directory.CreateDirectory(appdatapath)
        End If
        errorlist = appdatapath & "\ErrorLog.txt"
        ToolTip1.SetToolTip(ButtonErrorLog, errorlist)
        demoversion = True
        str1 = System.Environment.CommandLine
        ' Takes the text after the first "!" in the command line; with no "!", IndexOf gives -1,
        ' so pt becomes the whole command line and falls through to End.
        pt = str1.Substring(str1.IndexOf("!") + 1)
        ' One marker value starts the program in demo mode, another in full mode, and any other
        ' value ends the program before the form shows.
        If pt = "EX4PrTd" Then
            demoversion = True
            Me.Text = Me.Text & "  DEMO Version"
        ElseIf pt = "EX4PrT" Then
            demoversion = False
        Else
            End
        End If
    End Sub
    Private Sub ButtonConvertSelectedFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertSelectedFiles.Click
        OpenFileDialog1.Filter = "All Files (*.*)|*.*|PDF Files (*.pdf)|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "Select TIFF Files.  Select one or more."
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CheckBoxConvertSubfolders.Checked = False
            ' Clears the previous selection, then reallocates the full-size array, so paths from
            ' an earlier, longer selection cannot remain after the new ones.
            If filenamearray.GetUpperBound(0) >= 0 Then Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            ReDim filenamearray(999999)
            Dim flist() As String = OpenFileDialog1.FileNames
            Dim i As Integer
            For i = 0 To flist.GetUpperBound(0)
                filenamearray(i) = flist(i)
            Next
            ' GetUpperBound is the last index, so three selected files give an upper bound of 2
            ' and nrFiles of 3.
            nrFiles = flist.GetUpperBound(0) + 1
            nrFolders = 1
            Me.LabelConvertSourceFolder.Text = Path.GetDirectoryName(OpenFileDialog1.FileName)
            ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
            Me.LabelConvertNumberFiles.Text = nrFiles
            Me.LabelConvertNumberFolders.Text = nrFolders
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
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Same reset as the file-selection path; the scan below writes from index 0 because
            ' nrFiles is set to 0 first.
            If filenamearray.GetUpperBound(0) >= 0 Then Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            ReDim filenamearray(999999)
            nrFiles = 0
            nrFolders = 0
            Dim filter As String
            filter = TextBoxConvertFilter.Text.Trim
            ' An empty filter box means every file in the folder is collected, not only PDFs.
            If filter = "" Then filter = "*.*"
            If CheckBoxConvertSubfolders.Checked = False Then
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 0)
                LabelConvertSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
                LabelConvertNumberFiles.Text = nrFiles
                LabelConvertNumberFolders.Text = nrFolders
            Else
                getfiles(FolderBrowserDialog1.SelectedPath, filter, 1)
                LabelConvertSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelConvertSourceFolder, LabelConvertSourceFolder.Text)
                LabelConvertNumberFiles.Text = nrFiles
                ' In recursive mode nrFolders counts only subfolders, so 1 is added for the chosen
                ' root; a root with two subfolders shows 3.
                LabelConvertNumberFolders.Text = nrFolders + 1
            End If
            ' Trims the array to exactly the found files; without this, Array.Sort would move the
            ' many Nothing slots to the front and the loop would stop at index 0 with nothing
            ' done. With zero files this leaves an empty array.
            ReDim Preserve filenamearray(nrFiles - 1)
            Application.DoEvents()
            Array.Sort(filenamearray)
            ButtonConvertStop.Enabled = True
            ButtonConvertOK.Enabled = True
        End If
    End Sub
    Private Sub ButtonConvertOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertOK.Click
        Dim resultfolder, errormessage As String
        ' Rejects the "[Select]" placeholder; this also means the later SelectedIndex > 0 tests
        ' are always true inside the loop.
        If Me.ComboBoxPDFType.SelectedIndex < 1 Then
            MessageBox.Show("Please select PDF Type", "Select PDF Type", MessageBoxButtons.OK)
            Exit Sub
        End If
        If demoversion = True And nrFiles > 1 Then
            errormessage = "This is a demo version of the Image-to-PDF utility.  The demo version inserts a demo message at the top of output file.  Demo versions are for evaluation purposes only."
            MessageBox.Show(errormessage, "Demo Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Dim askOverwrite As Boolean
        askOverwrite = False
        Dim answer As String
        ' Counts are read back from the labels with Val, so the folder wording is used only when
        ' more than one folder was scanned.
        If Val(Me.LabelConvertNumberFolders.Text) > 1 Then
            answer = "OK to process " & Me.LabelConvertNumberFiles.Text & " files from " & Me.LabelConvertNumberFolders.Text & " folders?"
        ElseIf Val(Me.LabelConvertNumberFiles.Text) > 0 Then
            answer = "OK to process " & Me.LabelConvertNumberFiles.Text & " files?"
        Else
            MessageBox.Show("First, please select the file(s).  Click on one the the file selection buttons. ", "Edit PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If answer <> "" Then
            ' A single file skips the confirmation prompt; answer is always set by this point
            ' because the empty case already exited.
            If Val(Me.LabelConvertNumberFiles.Text) > 1 Then
                If (MessageBox.Show(answer, _
                "Convert Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question)) = _
                Windows.Forms.DialogResult.No Then Exit Sub
            End If
        End If
        Me.ToolStripStatusLabel1.Text = ""
        abort = False
        ToolStripProgressBar1.Visible = False
        ButtonConvertOK.Enabled = False
        Dim prompt, destfile, tmpfile As String
        prompt = "Select the Destination Folder"
        FolderBrowserDialog1.ShowNewFolderButton = True
        If Me.CheckBoxConvertSubfolders.Checked = True Then
            prompt = prompt & vbCrLf & "Subfolders will be created if they don't already exist."
        End If
        tmpfile = ""
        ' A batch goes to a chosen folder with names derived from the sources; a single file goes
        ' through a save dialog, whose file name is kept in tmpfile to override the derived name
        ' below.
        If nrFiles > 1 Then
            FolderBrowserDialog1.Description = prompt
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                resultfolder = FolderBrowserDialog1.SelectedPath
            Else
                ButtonConvertOK.Enabled = True
                Exit Sub
            End If
        Else
            With SaveFileDialog1
                SaveFileDialog1.Filter = "PDF (*.pdf)|*.pdf"
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.AddExtension = True
                SaveFileDialog1.DefaultExt = ".pdf"
                If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    destfile = .FileName
                    resultfolder = Path.GetDirectoryName(destfile)
                    tmpfile = Path.GetFileName(destfile)
                Else
                    ButtonConvertOK.Enabled = True
                    Exit Sub
                End If
            End With
        End If
        ' Keeps the chosen destination root, because resultfolder is reassigned per file when
        ' mirroring subfolders.
        Dim resultfoldertruncated As String = resultfolder
        If resultfolder <> "" Then
            Me.Cursor = Cursors.WaitCursor
            ' Drops a trailing backslash so the root matches the form GetDirectoryName returns,
            ' which the Replace below depends on.
            Dim origsourcefolder As String = LabelConvertSourceFolder.Text.TrimEnd("\"c)
            ' The progress bar appears only for three or more files; Maximum is one above the
            ' count, so the per-file increments never reach the limit.
            If nrFiles > 2 Then
                ToolStripProgressBar1.Maximum = nrFiles + 1
                ToolStripProgressBar1.Visible = True
                ToolStripProgressBar1.Value = 0
            End If
            Dim i As Integer
            ' Ends early at the first blank entry, which matters for the file-dialog path where
            ' the array keeps its full 1,000,000 slots.
            For i = 0 To filenamearray.GetUpperBound(0)
                If filenamearray(i) <> "" Then
                    inputfilename = filenamearray(i)
                    Application.DoEvents()
                    ' Guards the increment because setting Value above Maximum throws.
                    If ToolStripProgressBar1.Value < ToolStripProgressBar1.Maximum Then
                        ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
                    End If
                    If abort = True Then
                        Me.Cursor = Cursors.Default
                        ' Declining the abort clears the flag and resumes with the current file.
                        If MessageBox.Show("OK to abort the process?", "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ButtonConvertStop.Enabled = False
                            Me.ToolStripStatusLabel1.Text = ""
                            ToolStripProgressBar1.Visible = False
                            ButtonConvertOK.Enabled = True
                            Exit Sub
                        Else
                            abort = False
                            Me.Cursor = Cursors.WaitCursor
                        End If
                    End If
                    If CheckBoxConvertSubfolders.Checked = True Then
                        ' Mirrors the source tree under the destination: with source root C:\In,
                        ' destination D:\Out and file C:\In\A\x.pdf, the output folder becomes
                        ' D:\Out\A, created if missing.
                        resultfolder = Replace(Path.GetDirectoryName(filenamearray(i)), origsourcefolder, resultfoldertruncated)
                        If Not (Directory.Exists(resultfolder)) Then  'Does output txt file directory exist?
                            Directory.CreateDirectory(resultfolder)
                        End If
                    End If
                    ' For a batch the output name is the source name with a .pdf extension, so
                    ' report.PDF becomes report.pdf in resultfolder.
                    If tmpfile = "" Then
                        destfile = Path.GetFileName(inputfilename)
                        destfile = System.IO.Path.ChangeExtension(destfile, ".pdf")
                    Else
                        destfile = tmpfile
                    End If
                    destfile = Path.Combine(resultfolder, destfile)
                    Dim pdfasave As String = ""
                    ' pdfasave now holds the final output path, while destfile becomes a scratch
                    ' path used only when source and output are the same file.
                    If ComboBoxPDFType.SelectedIndex > 0 Then
                        pdfasave = destfile
                        ' GetTempFileName creates an empty file, so it is deleted here to leave
                        ' just a free path for the later save.
                        destfile = System.IO.Path.GetTempFileName()
                        If File.Exists(destfile) Then
                            File.Delete(destfile)
                        End If
                    End If
                    ' Asks once per batch; answering Yes sets askOverwrite, so later existing
                    ' outputs in the same run are overwritten without asking.
                    If File.Exists(pdfasave) And askOverwrite = False Then
                        Me.Cursor = Cursors.Default
                        If MessageBox.Show(pdfasave & " file already exists.  Do you want to overwrite this file and other files in this batch?  ", "Overwrite Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            ToolStripProgressBar1.Visible = False
                            ButtonConvertStop.Enabled = False
                            Me.ToolStripStatusLabel1.Text = ""
                            ButtonConvertOK.Enabled = True
                            Exit Sub
                        Else
                            askOverwrite = True
                            Application.DoEvents()
                        End If
                    End If

                    'Do conversion
                    Try
                        ' In demo mode this notice is shown before every file, not once per batch.
                        If demoversion = True Then
                            Dim trialmessage As String
                            trialmessage = "This is a trial version.  You may use the trial version only for 30 days.  "
                            trialmessage = trialmessage & "After 30 days you must uninstall the program or purchase a license."
                            trialmessage = trialmessage & "Important! Some output files will be marked with a 'DEMO VERSION' annotation at a random position."
                            MessageBox.Show(trialmessage, "Trial Version", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        Application.DoEvents()
                        If ComboBoxPDFType.SelectedIndex > 0 Then
                            Dim success As Boolean = False
                            Dim errorlog As String
                            ' Index 1 maps to the "WEB" mode and index 2 to "PDFA"; the errorlog
                            ' text names the failed mode for the log or message.
                            If ComboBoxPDFType.SelectedIndex = 1 Then   'Fast Web View first
                                success = convert2SpecialPDF(inputfilename, destfile, pdfasave, "WEB")
                                errorlog = "Error converting to Fast Web View"
                            ElseIf ComboBoxPDFType.SelectedIndex = 2 Then   'PDF/A next
                                success = convert2SpecialPDF(inputfilename, destfile, pdfasave, "PDFA")
                                errorlog = "Error converting to PDF/A"
                            End If
                            ' With the error list on, a failure is logged, counted and the batch
                            ' goes on silently; otherwise the user chooses whether to continue or
                            ' stop.
                            If success = False Then
                                If CheckBoxErrorList.Checked = True Then
                                    ' Append mode creates the log file if it does not exist yet;
                                    ' each failure writes one line with the date, the IMG2PDF tag,
                                    ' the input path and the reason.
                                    Dim fsout As New System.IO.FileStream(errorlist, IO.FileMode.Append)
                                    Dim s As New System.IO.StreamWriter(fsout)
                                    Dim logmessage As String
                                    logmessage = Format(Now(), "yyyy-MM-dd") & " IMG2PDF " & inputfilename & "  " & errorlog
                                    s.WriteLine(logmessage)
                                    s.Close()
                                    fsout.Close()
                                    ' The error counter is kept as text, so Val reads it back as a
                                    ' number before adding one.
                                    TextBoxErrors.Text = Val(TextBoxErrors.Text) + 1
                                    Beep()
                                Else
                                    Me.Cursor = Cursors.Default
                                    errormessage = "Error encountered*.  " & errorlog & "  " & inputfilename & " file was not converted to PDF.  " & vbCrLf & " Do you wish to continue?"
                                    If MessageBox.Show(errormessage, "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                                        ButtonConvertStop.Enabled = False
                                        ToolStripProgressBar1.Visible = False
                                        Me.ToolStripStatusLabel1.Text = ""
                                        ButtonConvertOK.Enabled = True
                                        Exit Sub
                                    End If
                                    Me.Cursor = Cursors.WaitCursor
                                End If
                            End If
                        End If

                    Catch ex As System.Exception
                        ' Exceptions not caught inside convert2SpecialPDF, such as a failure
                        ' creating a mirrored folder, take the same log-or-ask route, using the
                        ' exception message as the reason.
                        If CheckBoxErrorList.Checked = True Then
                            Dim fsout As New System.IO.FileStream(errorlist, IO.FileMode.Append)
                            Dim s As New System.IO.StreamWriter(fsout)
                            Dim logmessage As String
                            logmessage = Format(Now(), "yyyy-MM-dd") & " IMG2PDF " & inputfilename & "  " & ex.Message
                            s.WriteLine(logmessage)
                            s.Close()
                            fsout.Close()
                            TextBoxErrors.Text = Val(TextBoxErrors.Text) + 1
                            Beep()
                        Else
                            Me.Cursor = Cursors.Default
                            errormessage = "Error encountered*.  " & ex.Message & "  " & inputfilename & " file was not converted to PDF.  " & vbCrLf & " Do you wish to continue?"
                            If MessageBox.Show(errormessage, "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                                ButtonConvertStop.Enabled = False
                                ToolStripProgressBar1.Visible = False
                                Me.ToolStripStatusLabel1.Text = ""
                                ButtonConvertOK.Enabled = True
                                Exit Sub
                            End If
                            Me.Cursor = Cursors.WaitCursor
                        End If
                    End Try
                    Application.DoEvents()
                Else    'blank filename
                    ' A blank slot marks the end of the list; moving i to the upper bound makes
                    ' Next finish the loop.
                    i = filenamearray.GetUpperBound(0)
                End If
            Next i
        End If
        ToolStripProgressBar1.Visible = False
        Me.ToolStripStatusLabel1.Text = "Done"
        Me.Cursor = Cursors.Default
        ButtonConvertStop.Enabled = False
        ButtonConvertOK.Enabled = True
        MessageBox.Show("Conversion completed.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
    End Sub
    Private Sub CheckBoxConvertSubfolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxConvertSubfolders.CheckedChanged
        ' The file list and counts were built under the previous subfolder setting, so the user is
        ' told to select again whenever some files are already chosen.
        If LabelConvertNumberFiles.Text <> "0" Then
            MessageBox.Show("Please select the Files again.", "Nested Subfolders", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ButtonFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFilters.Click
        ' Sets the filter used by the folder scan so only PDF files are collected.
        Me.TextBoxConvertFilter.Text = "*.pdf"
    End Sub

    Private Sub ButtonConvertStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConvertStop.Click
        abort = True
    End Sub
    ''' <summary>
    ''' Appends matching files to filenamearray starting at nrFiles. meth 0 scans only dir and sets
    ''' nrFolders to 1; meth 1 recurses depth-first, adding each folder's own files before its
    ''' subfolders and one to nrFolders per subfolder. Any exception ends the scan quietly and keeps
    ''' what was collected so far.
    ''' </summary>
    Public Sub getfiles(ByVal dir As String, ByVal filter As String, ByVal meth As Integer)
        Try
            If meth = 0 Then    'just this folder
                Dim file As String
                For Each file In System.IO.Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = file
                    nrFiles = nrFiles + 1
                Next file
                nrFolders = 1
            ElseIf meth = 1 Then    'nested subfolders
                Dim filen As String
                Dim file As String
                Dim subfold As String
                For Each file In System.IO.Directory.GetFiles(dir, filter)
                    filen = file
                    filenamearray(nrFiles) = filen
                    nrFiles = nrFiles + 1
                Next file
                For Each subfold In System.IO.Directory.GetDirectories(dir)
                    ' Recursion shares nrFiles with the caller, so nested files continue the same
                    ' index sequence rather than overwriting earlier entries.
                    getfiles(subfold, filter, meth)
                    nrFolders = nrFolders + 1
                Next subfold
            End If
            origfolder = dir
            ' Runs after each folder, including nested calls, so the final value is the total
            ' count once the top call returns.
            ToolStripProgressBar1.Maximum = nrFiles
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim helpform As New FormHelp
        helpform.ShowDialog()
    End Sub

    Private Sub CheckBoxErrorList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxErrorList.CheckedChanged
        ' Turns the error counter, its label and the log button on or off to follow the checkbox.
        Application.DoEvents()
        If CheckBoxErrorList.Checked = True Then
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
    ''' Opens the log through xdg-open with the program associated with its file type. Errors, such as a log that
    ''' does not exist yet, are ignored.
    ''' </summary>
    Private Sub ButtonErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonErrorLog.Click
        Try
            Dim p As New Process
            p.StartInfo.FileName = "xdg-open"
            ' The path is wrapped in quotes so a path containing spaces reaches xdg-open as one
            ' argument.
            p.StartInfo.Arguments = """" & Path.GetFullPath(errorlist) & """"
            p.Start()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds a new PDF4NET document by copying every page of sourcefile, applies the mode ("PDFA"
    ''' or "WEB") and saves to destfile. When source and output are the same file, it saves to
    ''' destfiletemp and replaces the original only after both documents are disposed. Returns False
    ''' on a missing ICC profile, a failed copy back or any other exception; otherwise True.
    ''' </summary>
    Function convert2SpecialPDF(ByVal sourcefile As String, ByVal destfiletemp As String, ByVal destfile As String, ByVal meth As String) As Boolean
        Dim pdfDoc As O2S.Components.PDF4NET.PDFDocument
        Dim pdfile As O2S.Components.PDF4NET.PDFFile.PDFFile
        Try
            Dim pdfdocsaveoptions As O2S.Components.PDF4NET.PDFDocumentSaveOptions
            Dim pdfimportedpage As O2S.Components.PDF4NET.PDFFile.PDFImportedPage
            Dim opintent As O2S.Components.PDF4NET.PDFOutputIntent
            Dim haveoverwritten As Boolean

            Me.Cursor = Cursors.WaitCursor
            opintent = New O2S.Components.PDF4NET.PDFOutputIntent
            If meth = "PDFA" Then
                Dim fs As FileStream
                Dim rgbiccfilename As String
                Dim iccProfileBytes() As Byte
                Dim colorSpace As O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFICCColorSpace
                ' PDF/A output needs an embedded colour profile; it is read from rgb.icc next to
                ' the executable and the conversion stops with False if it is absent.
                rgbiccfilename = Application.StartupPath & "\rgb.icc"
                If System.IO.File.Exists(rgbiccfilename) = False Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("RGB.ICC file is missing.  The file is required for PDF/A creation; it must be in the same folder as the program file.  Please contact Technical Support.")
                    Return False
                End If
                fs = New FileStream(rgbiccfilename, FileMode.Open, FileAccess.Read)
                ' Sizes the byte array to the profile file's exact length, so a 3,144-byte file
                ' gives indexes 0 to 3143.
                ReDim iccProfileBytes(fs.Length - 1)
                fs.Read(iccProfileBytes, 0, iccProfileBytes.Length)
                fs.Close()
                colorSpace = New O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFICCColorSpace()
                colorSpace.ProfileData = iccProfileBytes
                ' Packages the profile as a PDF/A-1 output intent; it is attached to the document
                ' only after the pages are imported.
                opintent.Type = O2S.Components.PDF4NET.PDFOutputIntentType.GTS_PDFA1
                opintent.Info = "sRGB IEC61966-2.1"
                opintent.OutputConditionIdentifier = "Custom"
                opintent.DestinationOutputProfile = colorSpace
            End If
            pdfDoc = New O2S.Components.PDF4NET.PDFDocument
            pdfDoc.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"
            pdfile = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(sourcefile)
            ' Pages are copied in order from index 0, so the output keeps the source page count
            ' and sequence.
            For i As Integer = 0 To pdfile.PagesCount - 1
                pdfimportedpage = pdfile.ExtractPage(i)
                pdfDoc.Pages.Add(pdfimportedpage)
            Next
            pdfdocsaveoptions = New O2S.Components.PDF4NET.PDFDocumentSaveOptions
            If meth = "PDFA" Then
                pdfDoc.OutputIntents = New O2S.Components.PDF4NET.PDFOutputIntentCollection
                pdfDoc.OutputIntents.Add(opintent)
                ' PDF/A output also needs XMP metadata, so a new metadata object is attached
                ' before saving in the PDFA format.
                pdfDoc.Metadata = New O2S.Components.PDF4NET.PDFXMPMetadata()
                pdfdocsaveoptions.SaveFormat = O2S.Components.PDF4NET.PDFDocumentSaveFormat.PDFA
            End If
            ' Fast Web View is enabled only for the "WEB" mode; the "PDFA" mode saves without it.
            If meth = "WEB" Then
                pdfdocsaveoptions.FastWebView = True
            Else
                pdfdocsaveoptions.FastWebView = False
            End If
            haveoverwritten = False
            ' The comparison ignores case, so C:\A.pdf and c:\a.pdf count as the same file and
            ' take the temporary-save route while the source is still open.
            If sourcefile.ToLower = destfile.ToLower Then
                pdfDoc.Save(destfiletemp, pdfdocsaveoptions)
                haveoverwritten = True
            Else
                pdfDoc.Save(destfile, pdfdocsaveoptions)
            End If
            Application.DoEvents()
            ' Both documents are disposed before any delete or copy, so the source file is
            ' released when it is removed or replaced below.
            pdfDoc.Dispose()
            pdfDoc = Nothing
            pdfile.Dispose()
            pdfile = Nothing
            ' Deleting the source is optional; a failure here only beeps and the conversion still
            ' counts as successful.
            If CheckBoxDeleteFiles.Checked = True Then
                If File.Exists(sourcefile) Then
                    Try
                        File.Delete(sourcefile)
                    Catch ex As Exception
                        Beep()
                    End Try
                End If
            End If
            ' Completes the same-file case: the original is deleted (errors ignored), the
            ' temporary output copied into its place, and the temporary file removed. Only a
            ' failed copy makes the result False.
            If haveoverwritten = True Then
                Try
                    If File.Exists(destfile) Then File.Delete(destfile)
                Catch ex As Exception
                End Try
                Try
                    File.Copy(destfiletemp, destfile)
                Catch ex As Exception
                    Return False
                End Try
                Try
                    File.Delete(destfiletemp)
                Catch ex As Exception
                End Try
            End If
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            ' Either document may still be Nothing if the failure came before it was created,
            ' hence the checks before disposing.
            If pdfDoc IsNot Nothing Then pdfDoc.Dispose()
            If pdfile IsNot Nothing Then pdfile.Dispose()
            Return False
        End Try
    End Function

End Class
