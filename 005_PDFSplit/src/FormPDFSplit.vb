' Splits each chosen PDF into one new PDF per page, naming every page file after its source (or a
' chosen save name) plus a separator and a running serial number. Paths come from a multi-select
' open dialog or from a folder scan done by getfiles, which may recurse into subfolders. Both
' paths fill the shared filenamearray from index 0 and set nrFiles and nrFolders. ButtonOK_Click
' then walks that array up to the first empty slot and writes pages through serializefilename. The
' split runs on the UI thread, and Application.DoEvents lets a Stop click set the abort flag,
' which is checked between files and between pages.
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports System.IO
Public Class FormPDFSplit
    ''' <summary>
    ''' Holds source paths packed from index 0 with no gaps. The processing loop treats the first
    ''' empty slot as the end of the list.
    ''' </summary>
    Dim filenamearray(999999) As Object
    ''' <summary>
    ''' Number of paths stored in filenamearray. getfiles also uses it as the next free index.
    ''' </summary>
    Dim nrFiles As Integer
    ''' <summary>
    ''' Folder count shown to the user. getfiles adds one for each subfolder it visits during a
    ''' nested scan.
    ''' </summary>
    Dim nrFolders As Integer
    Dim origFolder As String
    ''' <summary>
    ''' Set by ButtonStop_Click and polled inside the split loops. A No answer to an error prompt
    ''' also sets it, which suppresses the completion message.
    ''' </summary>
    Dim abort As Boolean = False
    ''' <summary>
    ''' Source root captured before the split loop. In nested mode this prefix is swapped for the
    ''' destination root to mirror the folder tree.
    ''' </summary>
    Dim sourcefolder As String
    Dim pageImage As Drawing.Bitmap
    Dim applicationname As String
    Dim demoversion As Boolean

    Private Sub FormPDFSplit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        applicationname = "Split Multipage PDF Files"
        Me.Text = applicationname & "  " & Application.ProductVersion.Substring(0, 3)

        ' The order of these items must match the Select Case in ButtonOK_Click, which maps each
        ' index to a separator character.
        ComboBoxSeparator.Items.Clear()
        ComboBoxSeparator.Items.Add("None")
        ComboBoxSeparator.Items.Add("Space ")
        ComboBoxSeparator.Items.Add("Underscore")
        ComboBoxSeparator.Items.Add("Dash")
        ComboBoxSeparator.Items.Add("Period")
        ' Index 2 makes underscore the default separator.
        ComboBoxSeparator.SelectedIndex = 2

        SaveFileDialog1.Filter = "All Files (*.*)|*.*|PDF Files (*.pdf)|*.pdf"
        ' FilterIndex is 1-based, so 2 preselects the PDF filter.
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.DefaultExt = ".pdf"

        Label9.Text = "Always make sure that affected files are safely backed up."


        ' Lets the path label take the form width left over after the page label and the two
        ' progress bars.
        ToolStripStatusLabel1.Width = Me.Width - 312
        ToolStripStatusLabel2.Width = 100
        ToolStripProgressBar1.Width = 100
        ToolStripProgressBar2.Width = 100


        demoversion = True
        Dim appinfo As String = System.Environment.CommandLine
        ' Keeps the text after the first "!". With no "!", IndexOf returns -1, so the start index
        ' becomes 0 and the whole command line is compared.
        appinfo = appinfo.Substring(appinfo.IndexOf("!") + 1)
        ' Only these two markers let the form run. Any other value reaches End, which terminates
        ' the program at once.
        If appinfo = "EX4PrTd" Then
            demoversion = True
            Me.Text &= "  DEMO Version"
        ElseIf appinfo = "EX4PrT" Then
            demoversion = False
        Else
            End
        End If
    End Sub

    Private Sub ButtonSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFile.Click

        OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = ("Select PDF Files.  Select one or more.")

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Application.DoEvents()

            ' Files picked in one dialog come from a single folder, so mirroring is switched off.
            ' If the box was checked, this also raises CheckBoxNestedFolders_CheckedChanged.
            CheckBoxNestedFolders.Checked = False

            If filenamearray.GetUpperBound(0) >= 0 Then Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            ' A new 1,000,000-slot array makes sure no paths from an earlier selection remain
            ' after the new ones.
            filenamearray = New Object(999999) {}

            Dim myfiles() As String
            myfiles = OpenFileDialog1.FileNames
            For icount As Integer = 0 To myfiles.GetUpperBound(0)
                filenamearray(icount) = myfiles(icount)
            Next
            ' Upper bound plus one gives the count, so three selected files (bound 2) give nrFiles
            ' = 3.
            nrFiles = myfiles.GetUpperBound(0) + 1
            nrFolders = 1

            ' The source folder is taken from the directory of the selected file.
            LabelSourceFolder.Text = Path.GetDirectoryName(OpenFileDialog1.FileName)
            ToolTip2.SetToolTip(LabelSourceFolder, LabelSourceFolder.Text)
            LabelNumberFiles.Text = nrFiles
            LabelNumberFolders.Text = nrFolders
            ' Checked before the call to Path.GetDirectoryName so an empty entry is never passed
            ' to it.
            If filenamearray(0) <> "" Then
                FolderBrowserDialog1.SelectedPath = Path.GetDirectoryName(CStr(filenamearray(0)))
                origFolder = Path.GetDirectoryName(CStr(filenamearray(0)))
            End If

            ButtonOK.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Runs the whole split: it validates the selection, picks the output location, resolves the
    ''' serial and separator, then loops over files and pages. Each step can return early if the
    ''' user cancels.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        If demoversion Then
            Dim mymessage As String = "This is a demo version of the PDFSplit utility. Demo versions are for evaluation purposes only and may be used for testing for 30 days only."
            Cursor = Cursors.Default
            MessageBox.Show(mymessage, "Demo Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor = Cursors.WaitCursor
        End If

        Dim filenameA, filenameB, serialsuffix As String
        Dim numb As Integer
        Dim message As String

        Dim outputfilename, inoutfolder, destinationfolder As String


        filenameA = ""
        filenameB = ""

        ' Val reads the counts back from the labels set by the selection handlers. A count of zero
        ' stops here with a prompt to select files.
        If Val(LabelNumberFolders.Text) > 1 Then
            message = ("OK to process " & LabelNumberFiles.Text & " files" & " from " & LabelNumberFolders.Text & " folders?")
        ElseIf Val(LabelNumberFiles.Text) > 0 Then
            message = ("OK to process " & LabelNumberFiles.Text & " files?")
        Else
            MessageBox.Show("First, please select the file(s).  Click on one the file selection buttons. ", "Split PDF Files", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If message <> "" Then
            ' The Yes/No confirmation is shown only when more than one file is queued.
            If Val(LabelNumberFiles.Text) > 1 Then
                If MessageBox.Show(message, "Split PDF Files", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Return
                End If
            End If
        End If

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        abort = False
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar2.Visible = False

        Dim instructions As String = "Select the Destination Folder"
        FolderBrowserDialog1.ShowNewFolderButton = True
        If CheckBoxNestedFolders.Checked Then
            instructions &= vbNewLine & "Subfolders will be created if they don't already exist."
        End If
        ' With several files the user picks a folder and each output keeps its source file name.
        ' With one file the Save dialog name becomes the base name for every page.
        If nrFiles > 1 Then
            FolderBrowserDialog1.Description = instructions
            If FolderBrowserDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return

            destinationfolder = FolderBrowserDialog1.SelectedPath
        Else
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

            filenameA = SaveFileDialog1.FileName
            Dim probeext As String = Path.GetExtension(filenameA)
            ' Adds ".pdf" when no extension was typed, so serializefilename has an extension to
            ' place after the serial.
            If probeext = "" Then filenameA = filenameA & ".pdf"

            destinationfolder = Path.GetDirectoryName(filenameA)
            filenameB = Path.GetFileName(filenameA)
        End If


        ' Digits only, because of the KeyPress filter, and kept as text so leading zeros survive.
        ' An empty box falls back to "00001".
        serialsuffix = TextBoxStartingNumber.Text
        If serialsuffix <> "" Then
            If Not IsNumeric(serialsuffix) Then
                MessageBox.Show("Invalid Starting Serial Suffix.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        Else
            serialsuffix = "00001"
        End If

        ' numb is reused here for the separator index and later holds the page count of each file.
        numb = ComboBoxSeparator.SelectedIndex
        Dim separator As String

        Select Case numb
            Case 0
                separator = ""
            Case 1
                separator = " "
            Case 2
                separator = "_"
            Case 3
                separator = "-"
            Case 4
                separator = "."
            Case Else
                separator = "_"
        End Select

        ' Keeps the chosen root, because in nested mode destinationfolder is rewritten for every
        ' file.
        inoutfolder = destinationfolder
        Application.DoEvents()

        If destinationfolder <> "" Then
            sourcefolder = LabelSourceFolder.Text
            ButtonOK.Enabled = False
            ButtonStop.Enabled = True
            ButtonStop.BackColor = Color.FromArgb(255, 128, 128)
            ' The file progress bar is shown when the array has more than three slots. After a
            ' dialog selection the array still has 1,000,000 slots, while a folder scan trims it
            ' to nrFiles.
            If filenamearray.GetUpperBound(0) > 2 Then ToolStripProgressBar1.Visible = True

            Dim mydoc As O2S.Components.PDF4NET.PDFFile.PDFFile
            Dim mynewdoc As PDFDocument
            ' Runs until the first empty slot, where the Else branch jumps ic to the upper bound
            ' so Next ends the loop.
            For ic As Integer = 0 To filenamearray.GetUpperBound(0)
                If filenamearray(ic) <> "" Then
                    Try
                        filenameA = CStr(filenamearray(ic))
                        ToolStripStatusLabel1.Text = filenameA
                        ' Kept at or below Maximum, which getfiles sets to the scanned file count.
                        If ToolStripProgressBar1.Value < ToolStripProgressBar1.Maximum Then ToolStripProgressBar1.Value += 1
                        ' Pumps messages so a pending Stop click can set abort before the check.
                        ' Answering No clears the flag and continues with this file.
                        Application.DoEvents()
                        If abort Then
                            Cursor = Cursors.Default
                            If MessageBox.Show("OK to abort the process?", "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                ButtonStop.Enabled = False
                                ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel2.Text = ""
                                ToolStripProgressBar1.Visible = False
                                ToolStripProgressBar2.Visible = False

                                ButtonOK.Enabled = True
                                Return
                            Else
                                abort = False
                                Cursor = Cursors.WaitCursor
                            End If
                        End If

                        If CheckBoxNestedFolders.Checked Then

                            ' Mirrors the source tree by swapping the source-folder prefix for the
                            ' chosen destination. sourcefolder must already hold the source
                            ' folder, which is set just before the loop.
                            destinationfolder = Replace(Path.GetDirectoryName(filenameA), sourcefolder, inoutfolder)
                            If Not Directory.Exists(destinationfolder) Then Directory.CreateDirectory(destinationfolder)
                        End If


                        ' filenameB is set only in single-file mode from the Save dialog.
                        ' Otherwise each output is named after its source file.
                        If filenameB = "" Then
                            outputfilename = Path.GetFileName(filenameA)
                        Else
                            outputfilename = filenameB
                        End If
                        outputfilename = destinationfolder & "\" & outputfilename

                        mydoc = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(filenameA)
                        numb = mydoc.PagesCount

                        ' Builds a zero-based range covering every page, so a 5-page file requests
                        ' "0-4".
                        Dim pages As PDFImportedPage() = mydoc.ExtractPages("0-" & numb - 1)


                        ToolStripProgressBar2.Value = 0
                        Application.DoEvents()
                        ' Each extracted page goes into its own new document and is saved under a
                        ' serialized name, and the document is disposed before the next page.
                        For i As Integer = 0 To pages.GetUpperBound(0)
                            If abort Then
                                Cursor = Cursors.Default
                                If MessageBox.Show("OK to abort the process?", "Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    ButtonStop.Enabled = False
                                    ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                                    ToolStripStatusLabel1.Text = ""
                                    ToolStripStatusLabel2.Text = ""
                                    ToolStripProgressBar1.Visible = False
                                    ToolStripProgressBar2.Visible = False
                                    ButtonOK.Enabled = True
                                    ' Releases the loaded source file before the early return,
                                    ' since the normal dispose after the page loop is skipped.
                                    mydoc.Dispose()
                                    Return
                                Else
                                    abort = False
                                    Cursor = Cursors.WaitCursor
                                End If
                            End If


                            If ToolStripProgressBar2.Visible Then ToolStripProgressBar2.Value = i + 1
                            mynewdoc = New PDFDocument()
                            mynewdoc.SerialNumber = "PDF4NET-SERIAL-PLACEHOLDER"
                            mynewdoc.Pages.Add(pages(i))
                            ' Page index i is added to the starting serial. Page 0 uses the serial
                            ' as typed, page 1 the next number, and so on.
                            Dim pagefilename As String = serializefilename(outputfilename, i, serialsuffix, separator)
                            mynewdoc.Save(pagefilename)
                            Application.DoEvents()
                            mynewdoc.Dispose()
                            mynewdoc = Nothing
                            ToolStripStatusLabel2.Text = "Page " & (i + 1)
                        Next

                        Application.DoEvents()

                        mydoc.Dispose()
                        mydoc = Nothing

                    Catch ex As Exception
                        ' Releases both documents so a failed file does not keep them open. The
                        ' user then chooses whether to go on with the next file.
                        If mydoc IsNot Nothing Then mydoc.Dispose()
                        mydoc = Nothing
                        If mynewdoc IsNot Nothing Then mynewdoc.Dispose()
                        mynewdoc = Nothing
                        Cursor = Cursors.Default
                        If MessageBox.Show(ex.Message & vbNewLine & filenameA & vbNewLine & "Do you wish to continue?", "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            abort = True
                            ' Jumping ic to the upper bound makes Next end the file loop after
                            ' this pass. abort stays True so no completion message is shown.
                            ic = filenamearray.GetUpperBound(0)
                        Else
                            Cursor = Cursors.WaitCursor
                        End If
                    End Try
                Else
                    ic = filenamearray.GetUpperBound(0)
                End If
            Next
        End If


        If pageImage IsNot Nothing Then
            pageImage.Dispose()
            pageImage = Nothing
        End If


        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar2.Visible = False

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""


        Cursor = Cursors.Default

        ButtonStop.Enabled = False
        ButtonStop.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)

        ' A Stop confirmed in a loop returns before this point, so the message appears only after
        ' a full run or after errors the user chose to skip.
        If Not abort Then MessageBox.Show("Conversion completed.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ButtonOK.Enabled = True
    End Sub


    ''' <summary>
    ''' Builds folder\name + separator + serial + extension. A "1" is placed before the serial so
    ''' leading zeros survive the numeric addition, and it is stripped again afterwards.
    ''' </summary>
    Function serializefilename(ByVal filename As String, ByVal pg As Integer, ByVal startingserial As String, separator As String) As String
        Dim filenamex As String
        Dim ext As String
        Dim folder As String
        Dim serial As String
        Dim numb As Long

        filenamex = Path.GetFileNameWithoutExtension(filename)
        ext = Path.GetExtension(filename)
        folder = Path.GetDirectoryName(filename)

        ' For example, "00001" with pg 2 gives 100001 + 2 = 100003, which becomes "00003". Past
        ' the last digit it wraps: "99" with pg 1 gives 200, which becomes "00".
        numb = CLng("1" & startingserial) + pg
        serial = numb.ToString.Substring(1)
        ' For example, C:\out\report.pdf with "_" and serial 00003 gives C:\out\report_00003.pdf.
        Return folder & "\" & filenamex & separator & serial & ext

    End Function

    ''' <summary>
    ''' Rebuilds the file list from a chosen folder using the filter text. The nested checkbox state
    ''' at this moment decides whether getfiles recurses.
    ''' </summary>
    Private Sub ButtonSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFolder.Click

        FolderBrowserDialog1.Description = ("Select the Source Folder")
        FolderBrowserDialog1.ShowNewFolderButton = True

        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Application.DoEvents()
            CheckBoxNestedFolders.Enabled = True

            If filenamearray.GetUpperBound(0) >= 0 Then Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
            filenamearray = New Object(999999) {}
            nrFiles = 0
            nrFolders = 0

            Dim filefilter As String
            filefilter = TextBoxFilter.Text.Trim
            ' An empty filter matches every file.
            If filefilter = "" Then filefilter = "*.*"

            If Not CheckBoxNestedFolders.Checked Then
                getfiles(FolderBrowserDialog1.SelectedPath, filefilter, 0)

                LabelSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelSourceFolder, LabelSourceFolder.Text)
                LabelNumberFiles.Text = nrFiles
                LabelNumberFolders.Text = nrFolders
            Else
                getfiles(FolderBrowserDialog1.SelectedPath, filefilter, 1)
                LabelSourceFolder.Text = FolderBrowserDialog1.SelectedPath
                ToolTip2.SetToolTip(LabelSourceFolder, LabelSourceFolder.Text)
                LabelNumberFiles.Text = nrFiles
                ' getfiles counts only the subfolders it visits, so one is added for the root
                ' itself.
                LabelNumberFolders.Text = nrFolders + 1
            End If

            ' Trims the array to exactly nrFiles entries. Sort then orders the paths
            ' alphabetically, which sets the processing order.
            ReDim Preserve filenamearray(nrFiles - 1)
            Application.DoEvents()
            Array.Sort(filenamearray)
            ButtonOK.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Appends matching paths at index nrFiles. In nested mode it lists a folder's own files before
    ''' recursing into each subfolder in turn. Any exception ends the scan of the current folder
    ''' silently, and outer levels continue.
    ''' </summary>
    Sub getfiles(ByVal dir As String, ByVal filter As String, ByVal meth As Integer)
        ' meth=0 for no nested folders; 1 for nested folders.
        Try
            Dim fname, filesName, s As String

            If meth = 0 Then
                For Each fname In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = fname
                    nrFiles += 1
                Next
                nrFolders = 1

            ElseIf meth = 1 Then

                For Each filesName In Directory.GetFiles(dir, filter)
                    filenamearray(nrFiles) = filesName
                    nrFiles += 1
                Next
                For Each s In Directory.GetDirectories(dir)
                    getfiles(s, filter, meth)
                    nrFolders += 1
                Next
            End If

            origFolder = dir
            ' Sets the progress maximum to the running total, so the value left by the outermost
            ' call is the full count.
            ToolStripProgressBar1.Maximum = nrFiles

        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBoxStartingNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxStartingNumber.KeyPress
        ' Allows only digit keys and Backspace, which keeps the starting serial numeric while
        ' typing.
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = Keys.Back) Then
            e.Handled = True
        End If

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
    End Sub


    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

    Private Sub ButtonStop_Click(sender As Object, e As EventArgs) Handles ButtonStop.Click
        ' Only raises the flag. The split loops notice it at their next check, after DoEvents lets
        ' this click be handled.
        abort = True
    End Sub

    Private Sub CheckBoxNestedFolders_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNestedFolders.CheckedChanged
        ' Whether subfolders are scanned is decided when the list is built, so an existing list
        ' does not reflect the new setting until files are selected again.
        If LabelNumberFiles.Text <> "" AndAlso LabelNumberFiles.Text <> "0" Then
            MessageBox.Show("Please select the Files again.", "Nested Subfolders", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ButtonReset_Click(sender As Object, e As EventArgs) Handles ButtonReset.Click
        ' Restores the default filter so folder scans pick up only PDF files.
        TextBoxFilter.Text = "*.pdf"
    End Sub

    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click
        Dim helpform As New FormHelp
        helpform.ShowDialog()
    End Sub


End Class
