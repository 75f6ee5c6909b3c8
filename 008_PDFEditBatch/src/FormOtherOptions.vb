''' <summary>
''' Lets the user produce a multi-page PDF in one of two ways and save it through one shared save
''' dialog. The first way builds blank pages from a typed page count, a paper size picked from a
''' combo box that is filled on load, and a landscape check box. The second way takes the first page
''' of a user-picked source PDF and repeats it as many times as asked. Each page-count box filters
''' keystrokes down to digits and Backspace. The source path can be picked with the browse button or
''' by clicking in the path box itself, and two help labels show explanatory message boxes.
''' </summary>
Public Class FormOtherOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The items are added in this order so their indexes match the checks in ButtonOtherOK_Click:
    ''' 0 is Letter, 1 is Legal and 2 is A4. Setting index 0 means a size is always chosen before
    ''' the user can click OK.
    ''' </summary>
    Private Sub FormOtherOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxOtherPapersize.Items.Add("Letter Size")
        ComboBoxOtherPapersize.Items.Add("Legal Size")
        ComboBoxOtherPapersize.Items.Add("A4")
        ComboBoxOtherPapersize.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Builds a blank multi-page PDF from the page count, the paper size and the Landscape box.
    ''' </summary>
    Private Sub ButtonOtherOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOtherOK.Click
        Dim intCounter, intPages As Integer
        Dim Doc As O2S.Components.PDF4NET.PDFDocument
        Dim NewPage As O2S.Components.PDF4NET.PDFPage

        ' Val reads the leading digits of the text and gives 0 for empty or non-numeric text, so a
        ' blank box reaches the check below instead of throwing.
        intPages = Val(TextBoxOtherNumberPages.Text)

        If intPages < 1 Then
            MessageBox.Show("Please enter the number of pages.", "Blank File Creation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBoxOtherNumberPages.Focus()
            Exit Sub
        End If

        Doc = New O2S.Components.PDF4NET.PDFDocument()

        'Add Serial Number Here
        Doc.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"

        'Add Initial Blank Page Before Loop
        NewPage = Doc.AddPage()

        'Create Blank Pages
        For intCounter = 1 To intPages
            'Paper Size (the first page is the one added before the loop)
            If intCounter > 1 Then NewPage = Doc.AddPage
            ' Every page first gets Letter size and is then adjusted, so Letter needs no branch of
            ' its own. Legal changes only the height and keeps the Letter width. Orientation is
            ' set after the size, on each page separately.
            NewPage.Size = O2S.Components.PDF4NET.PDFPageSize.pageLetter
            ' Legal is 8.5 x 14 inches and A4 210 x 297 mm, in points.
            If ComboBoxOtherPapersize.SelectedIndex = 1 Then NewPage.Height = 1008
            ' Both assignments after Then belong to the single-line If, so A4 sets width and
            ' height together, and only when index 2 is chosen.
            If ComboBoxOtherPapersize.SelectedIndex = 2 Then NewPage.Width = 595 : NewPage.Height = 842
            'Landscape 
            If checkboxLandscape.Checked = True Then NewPage.Orientation = O2S.Components.PDF4NET.PDFPageOrientation.Landscape
        Next

        ' Save to a file.
        SaveFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.FilterIndex = 1

        ' If the dialog is cancelled, the document built above is dropped and nothing is written
        ' to disk.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Doc.Save(SaveFileDialog1.FileName)
            MessageBox.Show("Completed.", "Blank File Creation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Builds a document whose pages are all taken from the first page of the chosen source file,
    ''' repeated as many times as the second page-count box asks.
    ''' </summary>
    Private Sub ButtonOtherOK2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOtherOK2.Click
        Dim intCounter, intPages As Integer
        Dim Doc As O2S.Components.PDF4NET.PDFDocument
        Dim PdfFile As O2S.Components.PDF4NET.PDFFile.PDFFile
        Dim NewPage As O2S.Components.PDF4NET.PDFFile.PDFImportedPage

        intPages = Val(TextBoxOtherNumberPages2.Text)

        If intPages < 1 Then
            MessageBox.Show("Please enter the number of pages.", "Blank File Creation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBoxOtherNumberPages2.Focus()
            Exit Sub
        End If

        ' An empty path is rejected before any document is created or any file is opened.
        If TextboxSourceFile.Text = "" Then
            MessageBox.Show("Please select the source file.", "Blank File Creation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Doc = New O2S.Components.PDF4NET.PDFDocument()

        'Add Serial Number Here
        Doc.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"

        'Open the Source File
        PdfFile = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(TextboxSourceFile.Text)

        'Create Pages
        For intCounter = 1 To intPages
            ' Index 0 picks the source's first page, as the browse dialog title says. ExtractPage
            ' is called on every pass, so for 3 pages the first page is imported three times and
            ' each result is added in turn.
            NewPage = PdfFile.ExtractPage(0)
            Doc.Pages.Add(NewPage)
        Next

        ' Save to a file.
        SaveFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.FilterIndex = 1

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Doc.Save(SaveFileDialog1.FileName)
            MessageBox.Show("Completed.", "Blank File Creation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Only fills the path text box; the file itself is not opened until ButtonOtherOK2_Click runs.
    ''' </summary>
    Private Sub ButtonSourceBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSourceBrowse.Click
        OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = False

        OpenFileDialog1.Title = "Select the Source File.  First Page of the File will be used as the Template."

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextboxSourceFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Explains the blank-page path; LabelHelp12 explains the source-file path.
    ''' </summary>
    Private Sub LabelHelp11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHelp11.Click
        Dim strMessage As String

        strMessage = "This option is useful if you need to create a supply of forms, for example pre-numbered barcoded forms. "
        strMessage = strMessage & "The function creates a blank multi-page PDF file.  The created multi-page PDF file can then be run thru the markup function and insert pre-numbered "
        strMessage = strMessage & "barcodes and/or other objects. "
        strMessage = strMessage & "To complete, the created barcoded blank forms can be printed over with a paper printer."

        MessageBox.Show(strMessage, "Create Blank Forms", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub LabelHelp12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHelp12.Click
        Dim strMessage As String

        strMessage = "This option is useful if you need to create a supply of forms, for example pre-numbered barcoded forms. "
        strMessage = strMessage & "The function creates a multi-page file from an existing PDF file "
        strMessage = strMessage & "(first page of the specified PDF source file).  The created multi-page PDF file can then be run thru the markup "
        strMessage = strMessage & "function and insert pre-numbered barcodes and/or other objects. "
        strMessage = strMessage & "To complete, the created barcoded blank forms can be printed over with a paper printer."

        MessageBox.Show(strMessage, "Create Blank Forms", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Opens the same picker as the browse button, so a click in the path box also chooses the
    ''' source file.
    ''' </summary>
    Private Sub TextboxSourceFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextboxSourceFile.Click
        OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = False

        OpenFileDialog1.Title = "Select the Source File.  First Page of the File will be used as the Template."

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextboxSourceFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Digits and Backspace pass through; any other key is marked handled and never reaches the
    ''' box, so typed input stays numeric for Val. The second page-count box below uses the same
    ''' rule.
    ''' </summary>
    Private Sub TextBoxOtherNumberPages_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxOtherNumberPages.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxOtherNumberPages2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxOtherNumberPages2.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without saving anything; each document is built and saved only inside its OK
    ''' handler.
    ''' </summary>
    Private Sub ButtonOtherClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOtherClose.Click
        Me.Close()
    End Sub
End Class
