''' <summary>
''' Main window: lists the PDF files to append and appends them, in list order, into one output
''' PDF. A checked file stops at FormPages, where its pages are selected and re-arranged.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FormPages reads frmView.Visible before any file was viewed, so a viewer exists from the
        ' start; it is shown only by View.
        frmView = New FormViewer
    End Sub

    Private Sub ButtonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            addfiles(OpenFileDialog1.FileNames)
        End If
    End Sub

    ''' <summary>
    ''' Adds the PDF files among files after those already listed. The same file may be listed
    ''' more than once, so pages of several files can be intermixed: each row is its own FileInfo,
    ''' shown as its path, so each copy keeps its own check mark.
    ''' </summary>
    Public Sub addfiles(ByVal files() As String)
        Dim i As Integer
        For i = 0 To files.GetUpperBound(0)
            If File.Exists(files(i)) And LCase(Path.GetExtension(files(i))) = ".pdf" Then
                CheckedListBox1.Items.Add(New FileInfo(files(i)))
            End If
        Next i
    End Sub

    Private Sub CheckedListBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CheckedListBox1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub CheckedListBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CheckedListBox1.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            addfiles(e.Data.GetData(DataFormats.FileDrop))
        End If
    End Sub

    Private Sub ButtonUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUp.Click
        'move file up one position, keeping its check mark
        Dim idx As Integer = CheckedListBox1.SelectedIndex
        Dim val As Object
        Dim checked As Boolean
        If idx > 0 Then
            val = CheckedListBox1.Items(idx)
            checked = CheckedListBox1.GetItemChecked(idx)
            CheckedListBox1.Items.RemoveAt(idx)
            CheckedListBox1.Items.Insert(idx - 1, val)
            CheckedListBox1.SetItemChecked(idx - 1, checked)
            CheckedListBox1.SelectedIndex = idx - 1
        End If
    End Sub

    Private Sub ButtonDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDown.Click
        'move file down one position, keeping its check mark
        Dim idx As Integer = CheckedListBox1.SelectedIndex
        Dim val As Object
        Dim checked As Boolean
        If idx >= 0 And idx < CheckedListBox1.Items.Count - 1 Then
            val = CheckedListBox1.Items(idx)
            checked = CheckedListBox1.GetItemChecked(idx)
            CheckedListBox1.Items.RemoveAt(idx)
            CheckedListBox1.Items.Insert(idx + 1, val)
            CheckedListBox1.SetItemChecked(idx + 1, checked)
            CheckedListBox1.SelectedIndex = idx + 1
        End If
    End Sub

    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        Dim idx As Integer = CheckedListBox1.SelectedIndex
        If idx >= 0 Then
            CheckedListBox1.Items.RemoveAt(idx)
            If idx < CheckedListBox1.Items.Count Then
                CheckedListBox1.SelectedIndex = idx
            Else
                CheckedListBox1.SelectedIndex = CheckedListBox1.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub ButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonView.Click
        'display the selected file
        If CheckedListBox1.SelectedIndex < 0 Then
            MessageBox.Show("Please select a file from the list.", "View File", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            ' A closed viewer can't be shown again, so a new one is built unless one is showing.
            If frmView.Visible = False Then
                frmView = New FormViewer
                frmView.Top = Me.Top
                frmView.Left = Me.Left + Me.Width + 16
            End If
            frmView.AxAcroPDF1.src = CheckedListBox1.SelectedItem.ToString
            frmView.ToolStripStatusLabel1.Text = CheckedListBox1.SelectedItem.ToString
            frmView.Show()
            frmView.BringToFront()
        Catch ex As Exception
            MessageBox.Show("Error. Make sure you have the latest version of the Adobe Reader (free version) installed.", "View PDF File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim frmHelp As New FormHelp
        frmHelp.ShowDialog()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If CheckedListBox1.Items.Count = 0 Then
            MessageBox.Show("Please select the files to append first.", "Append", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            appendfiles(SaveFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Appends the listed files, in list order, into outputfilename (".pdf" is added when the name
    ''' lacks it). A checked file first opens FormPages, and only the pages it leaves in
    ''' pages_array are taken, in that order. Returns False, writing nothing, when FormPages is
    ''' aborted or a file fails.
    ''' </summary>
    Public Function appendfiles(ByVal outputfilename As String) As Boolean
        Dim pdfdoc As PDFDocument
        Dim pdffi As O2S.Components.PDF4NET.PDFFile.PDFFile
        ' The sources stay open until the output is saved, since their pages are copied then.
        Dim sources As New List(Of O2S.Components.PDF4NET.PDFFile.PDFFile)
        Dim i As Integer
        Dim j As Integer

        If LCase(Path.GetExtension(outputfilename)) <> ".pdf" Then outputfilename = outputfilename & ".pdf"

        Cursor = Cursors.WaitCursor
        pdfdoc = New PDFDocument()
        Try
            For i = 0 To CheckedListBox1.Items.Count - 1
                currentfilename = CheckedListBox1.Items(i).ToString
                pdffi = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(currentfilename)
                sources.Add(pdffi)
                nrpages = pdffi.PagesCount

                If CheckedListBox1.GetItemChecked(i) Then
                    ' Stops at a checked file so its pages can be selected and re-arranged.
                    CheckedListBox1.SelectedIndex = i
                    ' An open viewer may show another file; FormPages opens its own on this one.
                    If frmView.Visible Then frmView.Close()
                    frmPages = New FormPages
                    frmPages.Label1.Text = Path.GetFileName(currentfilename)
                    For j = 1 To nrpages
                        frmPages.ListBox2.Items.Add(j)
                    Next j
                    ' Only FormPages' OK clears the Tag, so closing the window otherwise stops the
                    ' run as Abort does.
                    frmPages.Tag = "Cancel"
                    Cursor = Cursors.Default
                    frmPages.ShowDialog()
                    Cursor = Cursors.WaitCursor
                    If frmPages.Tag = "Cancel" Then Return False
                Else
                    ReDim pages_array(nrpages - 1)
                    For j = 0 To nrpages - 1
                        pages_array(j) = j
                    Next j
                End If

                ' pages_array holds zero-based page numbers in the order they are appended; -1
                ' takes no page of this file.
                For j = 0 To pages_array.GetUpperBound(0)
                    If pages_array(j) >= 0 Then pdfdoc.Pages.Add(pdffi.ExtractPage(pages_array(j)))
                Next j
            Next i

            pdfdoc.Save(outputfilename)
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show("Error appending " & currentfilename & ". " & ex.Message, "Append", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            pdfdoc.Dispose()
            For Each pdffi In sources
                pdffi.Dispose()
            Next
            Cursor = Cursors.Default
        End Try

        MessageBox.Show("Done. The files have been appended into " & outputfilename & ".", "Append", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

End Class
