' Holds the parts of the form that turn control settings into work instructions, and the menu and
' edit handlers around them. createpagematrix fills the shared pagesmatrix with one row of page
' flags per markup feature, and createeditmatrix fills editmatrix with one flag per feature that
' has content; both return "" on success or an error message to show. Placeholder expands tokens
' in markup text for one page of one file and advances the shared incrementserial counter on every
' call that expands a serial token. createstamp renders stamp text into the shared bmp_stamp
' bitmap. closeit saves a few settings to the registry and ends the process.
Option Explicit On 

Imports System.IO
Imports O2S.Components.PDF4NET

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders stamptext into a new bmp_stamp: measures the text, sizes the bitmap to the text plus
    ''' 20 by 16 pixels, draws a rounded border and the text, then makes the white background
    ''' transparent. Example: text measuring 300 by 90 gives a 320 by 106 bitmap, stampWidth 308 and
    ''' stampHeight 94, so the right-hand corner arcs span x 308 to 316 and stay inside the bitmap.
    ''' </summary>
    Sub createstamp(ByVal stamptext As String)
        Dim gr As System.Drawing.Graphics
        Dim stampFont As Font
        Dim sz As SizeF
        Dim borderPen As New Pen(Color.DarkBlue, 8)
        Dim stampWidth As Integer
        Dim stampHeight As Integer

        Dim stampPath As New System.Drawing.Drawing2D.GraphicsPath
        Dim temprect As Rectangle
        ' The form's Graphics is used only to measure the text, and it is disposed before gr is
        ' reused on the bitmap.
        gr = CreateGraphics()
        stampFont = New System.Drawing.Font("Impact", 60)
        ' Where Impact is missing (Linux), fontconfig may give a symbol face in its place; a bold
        ' sans-serif face of the same size is taken then.
        If stampFont.Name <> "Impact" Then stampFont = New System.Drawing.Font(FontFamily.GenericSansSerif, 60, FontStyle.Bold)
        sz = gr.MeasureString(stamptext, stampFont)
        ' The previous stamp bitmap is released first, so only one stamp bitmap is held at a time.
        If Not bmp_stamp Is Nothing Then bmp_stamp.Dispose() : bmp_stamp = Nothing
        bmp_stamp = New Bitmap(CInt(sz.Width + 20), CInt(sz.Height + 16), Imaging.PixelFormat.Format24bppRgb)
        gr.Dispose()
        gr = System.Drawing.Graphics.FromImage(bmp_stamp)
        stampWidth = CInt(sz.Width + 8)
        stampHeight = CInt(sz.Height + 4)
        ' A white background is needed because MakeWhiteTransparent below removes exactly this
        ' colour. Anti-aliased edge pixels blended toward white stay opaque.
        gr.Clear(Color.White)

        ' Each corner is a 90-degree arc of an 8 by 8 rectangle. The arcs run clockwise from the
        ' upper-left corner, and CloseAllFigures joins them with straight edges into one rounded
        ' rectangle.
        temprect.Width = 8
        temprect.Height = 8
        temprect.X = 4
        temprect.Y = 4
        stampPath.AddArc(temprect, 180, 90)
        temprect.X = stampWidth
        temprect.Y = 4
        stampPath.AddArc(temprect, 270, 90)
        temprect.X = stampWidth
        temprect.Y = stampHeight
        stampPath.AddArc(temprect, 0, 90)

        temprect.X = 4
        temprect.Y = stampHeight
        stampPath.AddArc(temprect, 90, 90)
        stampPath.CloseAllFigures()


        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawPath(borderPen, stampPath)
        ' The text is drawn at (14, 8), inside the 4-pixel inset border drawn with the 8-pixel
        ' pen.
        gr.DrawString(stamptext, stampFont, New SolidBrush(Color.DarkBlue), 14, 8)
        gr.Dispose()
        stampFont.Dispose() : borderPen.Dispose() : stampPath.Dispose()

        ' bmp_stamp is passed ByRef, so it may come back as a different 32-bit bitmap than the one
        ' drawn above.
        MakeWhiteTransparent(bmp_stamp)
    End Sub

    ''' <summary>
    ''' Makes the pure white pixels of bmp transparent, on a 32-bit ARGB copy when bmp has no alpha
    ''' (Bitmap.MakeTransparent leaves every pixel opaque under libgdiplus).
    ''' </summary>
    Private Sub MakeWhiteTransparent(ByRef bmp As Bitmap)
        ' A 24-bit bitmap such as the one createstamp builds has no alpha channel. Copying it
        ' through the Bitmap(Image) constructor gives a 32-bit ARGB bitmap, and the original is
        ' disposed before the reference is replaced.
        If Not Image.IsAlphaPixelFormat(bmp.PixelFormat) Then
            Dim copy As New Bitmap(bmp)
            bmp.Dispose()
            bmp = copy
        End If
        ' Compares every pixel as an ARGB integer, so only exact opaque white is cleared. The
        ' GetPixel and SetPixel calls grow with the bitmap's area.
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then bmp.SetPixel(x, y, Color.Transparent)
            Next
        Next
    End Sub

    Private Sub ButtonImageBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImageBrowse.Click
        ' The first filter entry is selected by default, so only image files are listed until the
        ' user picks "All Files".
        OpenFileDialog2.Filter = "Image Files (tif,gif,png,jpg,bmp)|*.bmp;*.gif;*.png;*.jpg;*.tif|All Files (*.*)|*.*"
        OpenFileDialog2.FilterIndex = 1
        OpenFileDialog2.Title = "Select Image File. "

        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            TextBoxImageFilename.Text = OpenFileDialog2.FileName
        End If
    End Sub

    ''' <summary>
    ''' The custom page box is editable only while its radio button is checked. createpagematrix
    ''' reads that text only when the custom choice is selected.
    ''' </summary>
    Private Sub RadioButtonAnnotationPagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAnnotationPagesCustom.CheckedChanged
        If RadioButtonAnnotationPagesCustom.Checked Then
            TextBoxAnnotationPagesCustom.Enabled = True
        Else
            TextBoxAnnotationPagesCustom.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonImagePagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonImagePagesCustom.CheckedChanged
        If RadioButtonImagePagesCustom.Checked Then
            TextBoxImagePagesCustom.Enabled = True
        Else
            TextBoxImagePagesCustom.Enabled = False
        End If
    End Sub
    Private Sub RadioButtonStampPagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonStampPagesCustom.CheckedChanged
        If RadioButtonStampPagesCustom.Checked Then
            TextBoxStampPagesCustom.Enabled = True
        Else
            TextBoxStampPagesCustom.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonWatermarkPagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonWatermarkPagesCustom.CheckedChanged
        If RadioButtonWatermarkPagesCustom.Checked Then
            TextBoxWatermarkPagesCustom.Enabled = True
        Else
            TextBoxWatermarkPagesCustom.Enabled = False
        End If
    End Sub
    Private Sub RadioButtonBarcodePagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonBarcodePagesCustom.CheckedChanged
        If RadioButtonBarcodePagesCustom.Checked Then
            TextBoxBarcodePagesCustom.Enabled = True
        Else
            TextBoxBarcodePagesCustom.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonRedactionPagesCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRedactionPagesCustom.CheckedChanged
        If RadioButtonRedactionPagesCustom.Checked Then
            TextBoxRedactionPagesCustom.Enabled = True
        Else
            TextBoxRedactionPagesCustom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills pagesmatrix row k for each k from 0 to 7. The rows are 0 Annotation, 1 Stamp, 2 Image,
    ''' 3 Barcode, 4 Watermark, 5 Redaction and 7 Encryption; row 6 matches no case, so it ends all
    ''' False. On the first bad custom entry it returns a message naming the feature. Rows after
    ''' that one keep whatever they held before, so callers must stop on a non-empty result.
    ''' </summary>
    Function createpagematrix(ByVal nrpages As Integer) As String
        Dim j As Integer
        Dim k, l As Integer
        Dim ii As Integer
        Dim choices(3) As Boolean
        Dim pagetext As String
        Dim pagesel() As String
        Dim lastpage As String
        Dim _start As Integer
        Dim x As Integer
        Dim descr As String

        ' Each row is cleared for pages 0 to nrpages-1 before it is filled, so flags from an
        ' earlier file with more pages are not overwritten here.
        For k = 0 To 7
            For l = 0 To nrpages - 1
                pagesmatrix(k, l) = False
            Next

            For l = 0 To 3
                choices(l) = False
            Next
            pagetext = ""

            descr = ""
            Select Case k
                Case 0
                    choices(0) = RadioButtonAnnotationAllpages.Checked
                    choices(1) = RadioButtonAnnotationFirstPage.Checked
                    choices(2) = RadioButtonAnnotationAfterPage.Checked
                    choices(3) = RadioButtonAnnotationPagesCustom.Checked

                    pagetext = TextBoxAnnotationPagesCustom.Text.Trim
                    descr = "Annotation"
                Case 1
                    choices(0) = RadioButtonStampAllpages.Checked
                    choices(1) = RadioButtonStampFirstPage.Checked
                    choices(2) = RadioButtonStampAfterPage.Checked
                    choices(3) = RadioButtonStampPagesCustom.Checked

                    pagetext = TextBoxStampPagesCustom.Text.Trim
                    descr = "Stamp"
                Case 2
                    choices(0) = RadioButtonImageAllpages.Checked
                    choices(1) = RadioButtonImageFirstPage.Checked
                    choices(2) = RadioButtonImageAfterPage.Checked
                    choices(3) = RadioButtonImagePagesCustom.Checked

                    pagetext = TextBoxImagePagesCustom.Text.Trim
                    descr = "Image"
                Case 3
                    choices(0) = RadioButtonBarcodeAllpages.Checked
                    choices(1) = RadioButtonBarcodeFirstPage.Checked
                    choices(2) = RadioButtonBarcodeAfterPage.Checked
                    choices(3) = RadioButtonBarcodePagesCustom.Checked

                    pagetext = TextBoxBarcodePagesCustom.Text.Trim
                    descr = "Barcode"
                Case 4
                    choices(0) = RadioButtonWatermarkAllpages.Checked
                    choices(1) = RadioButtonWatermarkFirstPage.Checked
                    choices(2) = RadioButtonWatermarkAfterPage.Checked
                    choices(3) = RadioButtonWatermarkPagesCustom.Checked

                    pagetext = TextBoxWatermarkPagesCustom.Text.Trim
                    descr = "Watermark"
                Case 5
                    choices(0) = RadioButtonRedactionAllpages.Checked
                    choices(1) = RadioButtonRedactionFirstPage.Checked
                    choices(2) = RadioButtonRedactionAfterPage.Checked
                    choices(3) = RadioButtonRedactionPagesCustom.Checked

                    pagetext = TextBoxRedactionPagesCustom.Text.Trim
                    descr = "Redaction"
                Case 7
                    choices(0) = False
                    choices(1) = False
                    choices(2) = False
                    choices(3) = False
                    pagetext = ""
                    descr = "Encryption"
            End Select
            ' The choices are tested in order: all pages, first page only, every page after the
            ' first (indexes 1 to nrpages-1, none when nrpages is 1), then a custom list.
            If choices(0) = True Then
                For l = 0 To nrpages - 1
                    pagesmatrix(k, l) = True
                Next
            ElseIf choices(1) = True Then
                pagesmatrix(k, 0) = True
            ElseIf choices(2) = True Then
                For l = 1 To nrpages - 1
                    pagesmatrix(k, l) = True
                Next
            ElseIf choices(3) = True Then
                ' Custom text is comma-separated single pages and ranges, and each entry is
                ' trimmed. Example with nrpages 10: "1, 3-5, 8-?" sets indexes 0, 2, 3, 4, 7, 8
                ' and 9. An empty entry, such as after a trailing comma, gives Val 0 and an error.
                pagesel = pagetext.Split(",")
                For x = 0 To pagesel.GetUpperBound(0)
                    pagesel(x) = pagesel(x).Trim
                    ii = pagesel(x).IndexOf("-")
                    ' ii > 0 requires a digit before the dash, so "-5" goes to the single-page
                    ' branch, where Val gives -5 and an error. Val reads only the leading number,
                    ' so Val("3-5") is 3.
                    If ii > 0 Then
                        _start = Val(pagesel(x))
                        lastpage = pagesel(x).Substring(ii + 1).Trim
                        If lastpage = "?" Then
                            j = nrpages
                        Else
                            j = Val(pagesel(x).Substring(ii + 1))
                        End If
                        ' An end beyond the document or missing ("3-" gives Val 0) is clamped to
                        ' the last page, so "8-20" on 10 pages covers 8 to 10. A reversed range
                        ' such as "5-3", or a start of 0, returns the error marked with "*".
                        If j > nrpages Or j = 0 Then j = nrpages
                        If j >= _start And _start > 0 Then
                            For l = _start To j
                                pagesmatrix(k, l - 1) = True
                            Next
                        Else
                            Return ("Error in page range*.  " & descr)
                        End If
                    Else
                        ' A single page number is converted from one-based to a zero-based column
                        ' index.
                        If Val(pagesel(x)) > 0 Then
                            pagesmatrix(k, Val(pagesel(x)) - 1) = True
                        Else
                            Return ("Error in page range.  " & descr)
                        End If
                    End If
                Next
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sets editmatrix flags 0 to 5 in the same feature order as the pagesmatrix rows, and sets
    ''' editok when any feature has content. The first failed check returns its message, which
    ''' leaves later flags unset. Array.Clear resets the first nine entries on each call, so
    ''' editmatrix must hold at least nine.
    ''' </summary>
    Function createeditmatrix() As String
        Array.Clear(editmatrix, 0, 9)
        Dim editok As Boolean = False
        If TextBoxAnnotationText.Text.Trim <> "" Then
            ' Only alignment index 3 needs explicit Left and Top values; the other alignments are
            ' placed without them.
            If ComboBoxAnnotationAlignmentDirect.SelectedIndex = 3 AndAlso (TextBoxAnnotationLeft.Text.Trim = "" Or TextBoxAnnotationTop.Text.Trim = "") Then
                Return ("Please specify location for Text Annotation.")
            End If
            editmatrix(0) = True
            editok = True
        End If

        ' A stamp counts as chosen unless the combo text is blank or "[None]". A centred stamp
        ' needs no coordinates.
        If ComboBoxStamps.Text.Trim <> "" And ComboBoxStamps.Text <> "[None]" Then
            If CheckBoxStampCentered.Checked = False AndAlso (TextBoxStampLeft.Text.Trim = "" Or TextBoxStampTop.Text.Trim = "") Then
                Return ("Please specify location for Stamp.")
            End If

            editmatrix(1) = True
            editok = True
        End If

        If TextBoxImageFilename.Text.Trim <> "" Then
            If TextBoxImageLeft.Text.Trim = "" Or TextBoxImageTop.Text.Trim = "" Then

                Return ("Please specify location for Image.")
            End If

            editmatrix(2) = True
            editok = True
        End If

        If TextBoxBarcodeText.Text.Trim <> "" Then
            If TextBoxBarcodeLeft.Text.Trim = "" Or TextBoxBarcodeTop.Text.Trim = "" Then

                Return ("Please specify location for Barcode.")
            End If

            editmatrix(3) = True
            editok = True
        End If

        ' "[+" is the serial token that Placeholder expands. This check runs after the annotation,
        ' stamp, image and barcode checks, so a stamp containing it is rejected even if those
        ' checks passed.
        If ComboBoxStamps.Text.IndexOf("[+") <> -1 Then
            Return ("Auto-incrementing option is not available for rubber stamps.")
        End If

        ' Watermark index 0 means no watermark; cleartabs resets the combo to that index.
        If ComboBoxWatermarks.SelectedIndex <> 0 Then
            editmatrix(4) = True
            editok = True
        End If

        ' Redaction is active only when Val parses both width and height as positive. Left and Top
        ' are not required here.
        If Val(TextBoxRedactionWidth.Text) > 0 And Val(TextBoxRedactionHeight.Text) > 0 Then
            editmatrix(5) = True
            editok = True
        End If

        ' A test run and a real run return the same message when no feature is selected.
        If testrun = False Then
            If editok = False Then
                Return ("No markup options have been selected.")
            End If
        Else
            If editok = False Then
                Return ("No markup options have been selected.")

            End If
        End If
        Return ""

    End Function


    ''' <summary>
    ''' Writes the settings to the application's subkey under HKEY_CURRENT_USER, then End stops the
    ''' process at once. The subkey must already exist, because OpenSubKey returns Nothing for a
    ''' missing key. SetValue stores the SelectedIndex integers as DWORDs and the Boolean and text
    ''' values as strings.
    ''' </summary>
    Sub closeit()
        Dim reg As Microsoft.Win32.RegistryKey
        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
        reg.SetValue("WatermarkPosition", ComboBoxWatermarkPosition.SelectedIndex)
        reg.SetValue("WatermarkAngle", ComboBoxWatermarkAngle.SelectedIndex)
        reg.SetValue("BarcodeLeft", TextBoxBarcodeLeft.Text)
        reg.SetValue("BarcodeTop", TextBoxBarcodeTop.Text)
        reg.SetValue("StampLeft", TextBoxStampLeft.Text)
        reg.SetValue("StampTop", TextBoxStampTop.Text)
        reg.SetValue("StampCentered", CheckBoxStampCentered.Checked)
        reg.SetValue("WatermarkUpperCase", CheckBoxWatermarkUpperCase.Checked)
        reg.SetValue("WatermarkOutline", CheckBoxWatermarkOutlineLetters.Checked)
        reg.Close()
        End
    End Sub

    ''' <summary>
    ''' Because closeit ends the process, settings are saved on every close of the window and no
    ''' later close handling runs.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        closeit()
    End Sub
    ''' <summary>
    ''' Expands the tokens in txt for zero-based page p of nrpages in destfile: [p], [pp], [d],
    ''' [di], [f], [ff], [fff] and [+N]. Only the first occurrence of each token is replaced, and
    ''' text without "[" is returned unchanged. Example: "Page [p] of [pp]" with p = 0 and nrpages =
    ''' 5 gives "Page 1 of 5".
    ''' </summary>
    Function Placeholder(ByVal txt As String, ByVal destfile As String, ByVal nrpages As Integer, ByVal p As Integer) As String
        Dim x As Integer
        Dim tempstring As String
        Dim nr As Long

        If txt.IndexOf("[", 0) = -1 Then Return txt
        ' The search is case-insensitive. "[p]" cannot match inside "[pp]", because the character
        ' after "[p" must be "]".
        x = txt.ToLower.IndexOf("[p]", 0)
        Dim oldl, oldr As String
        If x > -1 Then
            oldl = txt.Substring(0, x - 0)
            oldr = txt.Substring(x + 3)
            ' + binds tighter than &, so p + 1 is added before it is joined, giving the one-based
            ' page number.
            txt = oldl & p + 1 & oldr
        End If
        x = txt.ToLower.IndexOf("[pp]", 0)
        If x > -1 Then
            oldl = txt.Substring(0, x - 0)
            oldr = txt.Substring(x + 4)
            txt = oldl & nrpages & oldr
        End If
        x = txt.ToLower.IndexOf("[d]", 0)
        If x > -1 Then
            oldl = txt.Substring(0, x - 0)
            oldr = txt.Substring(x + 3)
            ' The "d" format gives the short date of the current culture.
            txt = oldl & Now.ToString("d") & oldr
        End If
        x = txt.ToLower.IndexOf("[di]", 0)
        Dim di As String
        If x > -1 Then
            oldl = txt.Substring(0, x - 0)
            oldr = txt.Substring(x + 4)
            di = Format(Now, "dd MMM yyyy")
            ' The case-sensitive search makes the date uppercase when an exact "[DI]" appears at
            ' or after the match, so "[di]" gives a mixed-case month name and "[DI]" an uppercase
            ' one.
            If txt.IndexOf("[DI]", x) > -1 Then di = di.ToUpper
            txt = oldl & di & oldr
        End If

        x = txt.ToUpper.IndexOf("[F", 0)
        Dim baseName, fname, fullname As String
        If x > -1 Then
            baseName = System.IO.Path.GetFileNameWithoutExtension(destfile)
            fname = System.IO.Path.GetFileName(destfile)
            fullname = destfile

            ' txt.Substring(x) starts at the first "[f" or "[F", and this case-sensitive search is
            ' true only when an uppercase "[F" appears there or later. In that case all three
            ' names are uppercased.
            If txt.Substring(x).IndexOf("[F", 0) > -1 Then
                fname = fname.ToUpper
                baseName = baseName.ToUpper
                fullname = fullname.ToUpper
            End If

            ' For a destfile of /out/Report.pdf, "[f]" gives Report, "[FF]" gives REPORT.PDF and
            ' "[fff]" gives the full path. The shorter tokens cannot match inside the longer ones
            ' because each needs "]" right after its last F.
            x = txt.ToUpper.IndexOf("[F]", 0)
            If x > -1 Then
                oldl = txt.Substring(0, x - 0)
                oldr = txt.Substring(x + 3)
                txt = oldl & baseName & oldr
            End If
            x = txt.ToUpper.IndexOf("[FF]", 0)
            If x > -1 Then
                oldl = txt.Substring(0, x - 0)
                oldr = txt.Substring(x + 4)
                txt = oldl & fname & oldr
            End If
            x = txt.ToUpper.IndexOf("[FFF]", 0)
            If x > -1 Then
                oldl = txt.Substring(0, x - 0)
                oldr = txt.Substring(x + 5)
                txt = oldl & fullname & oldr
            End If
        End If

        ' Serial token: the digits after "[+" give both the start value and the minimum width.
        ' With incrementserial at 0, "[+0001]" gives "0001", then "0002" on the next call; "[+99]"
        ' gives "99", then "100", since padding never truncates. With no closing "]" the text stays
        ' as it is.
        Dim len1, len2, y As Integer
        Dim increment As Integer
        x = txt.IndexOf("[+", 0)
        ' The closing "]" must appear at least one character after the "[+", so the token has a
        ' digit field to read.
        If x > -1 AndAlso txt.IndexOf("]", Math.Min(x + 3, txt.Length)) > -1 Then
            increment = 1
            oldl = txt.Substring(0, x)
            oldr = txt.Substring(x + 2)
            Dim la As Long
            la = oldr.IndexOf("]", 1)
            tempstring = oldr.Substring(0, la)
            ' Val reads the leading digits of the text after "[+", which gives the start value.
            ' tempstring keeps the digits as written, so its length sets the padding width.
            nr = Val(oldr)
            oldr = oldr.Substring(la + 1)
            len1 = tempstring.Length
            ' incrementserial is a form field and grows by one on each call that expands the
            ' token, so numbering carries on across pages and files that share it.
            nr = incrementserial + nr + increment - 1
            incrementserial = incrementserial + increment
            tempstring = nr.ToString
            len2 = tempstring.Length
            For y = 1 To len1 - len2
                tempstring = "0" & tempstring
            Next
            txt = oldl & tempstring & oldr
        End If

        Return txt
    End Function

    ''' <summary>
    ''' Shows usage help for the [d] token, which Placeholder expands.
    ''' </summary>
    Private Sub Label44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label44.Click
        MessageBox.Show("The text string supports the current date '" & "[d]" & "' placeholder.  For example '" & "Paid [d]" & "' will stamp '" & "Paid 12/31/09" & "'.", "Stamp", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Shows usage help for the [+N] serial token, which Placeholder expands.
    ''' </summary>
    Private Sub LabelHelp9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHelp9.Click
        MessageBox.Show("The text string supports the auto-numbering '" & "[+0001]" & "' placeholder.  For example " & " [+0001]' will stamp incrementing numberts starting with 0001.", "Barcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Lists a fixed set of character codes, then every code from 188 to 255, in a modal picker.
    ''' Chr maps each code through the system's ANSI code page, so the glyphs shown depend on that
    ''' encoding.
    ''' </summary>
    Sub specialcharacters()
        Dim fspecial As New FormSpecialCharacter
        Dim x As Integer

        fspecial.ListBoxChars.Items.Add(Chr(128))
        fspecial.ListBoxChars.Items.Add(Chr(131))
        fspecial.ListBoxChars.Items.Add(Chr(134))
        fspecial.ListBoxChars.Items.Add(Chr(137))
        fspecial.ListBoxChars.Items.Add(Chr(138))
        fspecial.ListBoxChars.Items.Add(Chr(140))
        fspecial.ListBoxChars.Items.Add(Chr(142))
        fspecial.ListBoxChars.Items.Add(Chr(149))
        fspecial.ListBoxChars.Items.Add(Chr(153))
        fspecial.ListBoxChars.Items.Add(Chr(154))
        fspecial.ListBoxChars.Items.Add(Chr(156))
        fspecial.ListBoxChars.Items.Add(Chr(158))
        fspecial.ListBoxChars.Items.Add(Chr(159))
        fspecial.ListBoxChars.Items.Add(Chr(161))
        fspecial.ListBoxChars.Items.Add(Chr(162))
        fspecial.ListBoxChars.Items.Add(Chr(163))
        fspecial.ListBoxChars.Items.Add(Chr(165))
        fspecial.ListBoxChars.Items.Add(Chr(167))
        fspecial.ListBoxChars.Items.Add(Chr(169))
        fspecial.ListBoxChars.Items.Add(Chr(174))
        fspecial.ListBoxChars.Items.Add(Chr(176))
        fspecial.ListBoxChars.Items.Add(Chr(182))
        For x = 188 To 255
            fspecial.ListBoxChars.Items.Add(Chr(x))
        Next

        fspecial.ShowDialog()

    End Sub

    ''' <summary>
    ''' Edit menu items are enabled only for a focused TextBox.
    ''' </summary>
    Private Sub MenuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEdit.Popup
        ' Undo follows the box's own undo state, Cut and Copy need a selection, and Paste needs
        ' text on the clipboard.
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim tb As TextBox
            tb = Me.ActiveControl
            If tb.CanUndo Then
                MenuItemUndo.Enabled = True
            Else
                MenuItemUndo.Enabled = False
            End If
            If tb.SelectedText <> "" Then
                MenuItemCut.Enabled = True
                MenuItemCopy.Enabled = True
            Else
                MenuItemCut.Enabled = False
                MenuItemCopy.Enabled = False
            End If
            If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
                MenuItemPaste.Enabled = True
            Else
                MenuItemPaste.Enabled = False
            End If
        Else
            MenuItemUndo.Enabled = False
            MenuItemCopy.Enabled = False
            MenuItemCut.Enabled = False
            MenuItemPaste.Enabled = False
        End If
    End Sub

    Private Sub MenuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUndo.Click
        Try
            If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Undo()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Any exception is swallowed. For a ComboBox with nothing selected, Clipboard.SetText throws
    ''' on the empty string, so nothing is copied.
    ''' </summary>
    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        Try
            If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Copy()
            If TypeOf Me.ActiveControl Is ComboBox Then Clipboard.SetText(CType(Me.ActiveControl, ComboBox).SelectedText)
        Catch
        End Try
    End Sub

    Private Sub MenuItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCut.Click
        Try
            If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Cut()
            ' The ComboBox selection is cleared only after SetText succeeds, so a failed copy
            ' leaves the text in place.
            If TypeOf Me.ActiveControl Is ComboBox Then
                Clipboard.SetText(CType(Me.ActiveControl, ComboBox).SelectedText)
                CType(Me.ActiveControl, ComboBox).SelectedText = ""
            End If
        Catch
        End Try
    End Sub

    Private Sub MenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPaste.Click
        Try
            If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Paste()
            If TypeOf Me.ActiveControl Is ComboBox Then CType(Me.ActiveControl, ComboBox).SelectedText = Clipboard.GetText()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' If the viewer cannot be started, the exception message is shown instead.
    ''' </summary>
    Private Sub MenuItemHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHelp.Click
        Try
            Dim p As System.Diagnostics.Process = New System.Diagnostics.Process
            ' Opening the PDF relies on xdg-open, the desktop's file association. Close releases only the
            ' process handle and leaves the viewer running.
            p.StartInfo.FileName = "xdg-open"
            p.StartInfo.Arguments = """" & System.IO.Path.Combine(Application.StartupPath, "Help_PDFEditBatch.pdf") & """"
            p.Start()
            p.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the About text from applicationname and the assembly's product version.
    ''' </summary>
    Private Sub MenuItemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAbout.Click
        Dim message As String
        message = applicationname & vbCrLf & "Version " + Application.ProductVersion
        message = message & vbCrLf & vbCrLf & "Copyright 2007-2008 Northwind Ltd.  All Rights Reserved."
        message = message & vbCrLf & "Supplied AS IS without any warranties or liabilities."
        message = message & vbCrLf & vbCrLf & "www.northwind.example"
        MessageBox.Show(message, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub MenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClose.Click
        ' closeit ends the process itself, after saving the settings.
        closeit()
        End
    End Sub

    ''' <summary>
    ''' Only digits and Backspace (character code 8, equal to Keys.Back) get through; any other key
    ''' is marked handled, so it is dropped.
    ''' </summary>
    Private Sub TextBoxOtherNumberPages_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Splits pagerange into number and separator tokens, rewrites each number as zero-based, and
    ''' joins them again. Example with nrpages 5: "1,3-?" becomes "0,2-4", and "9" is clamped to 5
    ''' and becomes "4". Separators and text that is neither a number nor "?" pass through trimmed.
    ''' </summary>
    Function convertpagerangetozerobased(ByVal pagerange As String, ByVal nrpages As Integer) As String
        Dim pos1, pos2, pos3 As Integer
        Dim ii As Integer
        Dim part(999) As String
        Dim rangetext As String
        Dim maxi As Integer

        rangetext = pagerange
        ' Each pass stores the text before the nearest comma or dash and then the separator
        ' itself, using two slots of part. The array has 1000 slots, which bounds the number of
        ' separators.
        Do
            pos2 = rangetext.IndexOf(",")
            pos3 = rangetext.IndexOf("-")
            If pos2 = -1 And pos3 = -1 Then
                Exit Do
            Else
                If pos2 = -1 And pos3 <> -1 Then
                    pos1 = pos3
                ElseIf pos3 = -1 And pos2 <> -1 Then
                    pos1 = pos2
                Else
                    pos1 = Math.Min(pos2, pos3)
                End If
                part(maxi) = rangetext.Substring(0, pos1)
                maxi = maxi + 1
                part(maxi) = rangetext.Substring(pos1, 1)
                maxi = maxi + 1
                rangetext = rangetext.Substring(pos1 + 1)
            End If
        Loop
        part(maxi) = rangetext
        pagerange = ""
        For ii = 0 To maxi
            part(ii) = part(ii).Trim
            ' The comparison and subtraction rely on implicit string-to-number conversion, and the
            ' result is converted back to a string.
            If IsNumeric(part(ii)) Then
                If part(ii) > nrpages Then part(ii) = nrpages
                part(ii) = part(ii) - 1
            ElseIf part(ii).Trim = "?" Then
                part(ii) = nrpages - 1
            End If
            pagerange = pagerange & part(ii).ToString
        Next
        Return pagerange
    End Function
    ''' <summary>
    ''' Only tabs 0 and 4 move focus to their text box; the other tabs leave focus where it is.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Select Case TabControl2.SelectedIndex
            Case 0
                TextBoxAnnotationText.Focus()
            Case 4
                TextBoxBarcodeText.Focus()
        End Select
    End Sub

    Private Sub ButtonClearTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearTab.Click
        cleartabs(-1)
    End Sub

    ''' <summary>
    ''' The tab numbers here are 0 Annotation, 1 Watermark, 2 Image, 3 Stamp, 4 Barcode and 5
    ''' Redaction, which differ from the matrix order. -1 clears all six, and any other value does
    ''' nothing. Each cleared field is one that createeditmatrix reads as "not selected".
    ''' </summary>
    Sub cleartabs(ByVal tab As Integer)
        Select Case tab
            Case 0
                TextBoxAnnotationText.Text = ""
            Case 1
                ComboBoxWatermarks.SelectedIndex = 0
            Case 2
                TextBoxImageFilename.Text = ""
            Case 3
                ComboBoxStamps.SelectedIndex = 0
            Case 4
                TextBoxBarcodeText.Text = ""
            Case 5
                TextBoxRedactionLeft.Text = ""
                TextBoxRedactionTop.Text = ""
                TextBoxRedactionWidth.Text = ""
                TextBoxRedactionHeight.Text = ""
            Case -1
                TextBoxAnnotationText.Text = ""
                ComboBoxWatermarks.SelectedIndex = 0
                TextBoxImageFilename.Text = ""
                ComboBoxStamps.SelectedIndex = 0
                TextBoxBarcodeText.Text = ""
                TextBoxRedactionLeft.Text = ""
                TextBoxRedactionTop.Text = ""
                TextBoxRedactionWidth.Text = ""
                TextBoxRedactionHeight.Text = ""

        End Select
    End Sub

    Private Sub ButtonAnnotationClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnnotationClear.Click
        cleartabs(0)
    End Sub
    Private Sub ButtonWatermarkClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWatermarkClear.Click
        cleartabs(1)
    End Sub
    Private Sub ButtonImageClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImageClear.Click
        cleartabs(2)
    End Sub
    Private Sub ButtonStampClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStampClear.Click
        cleartabs(3)
    End Sub

    Private Sub ButtonBarcodeClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBarcodeClear.Click
        cleartabs(4)
    End Sub

    Private Sub ButtonRedactionClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRedactionClear.Click
        cleartabs(5)
    End Sub
    Private Sub ButtonNotesClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cleartabs(6)
    End Sub
    Private Sub ButtonPasswordClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cleartabs(7)
    End Sub

    ''' <summary>
    ''' A centred stamp needs no coordinates in createeditmatrix, so Left and Top are blanked and
    ''' locked.
    ''' </summary>
    Private Sub CheckBoxStampCentered_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxStampCentered.CheckedChanged
        If CheckBoxStampCentered.Checked Then
            TextBoxStampLeft.Enabled = False
            TextBoxStampTop.Enabled = False
            TextBoxStampLeft.Text = ""
            TextBoxStampTop.Text = ""
        Else
            TextBoxStampLeft.Enabled = True
            TextBoxStampTop.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxEditSubfolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEditSubfolders.CheckedChanged
        ' The warning appears only when a non-zero file count is shown.
        If LabelEditNumberFiles.Text <> "" AndAlso LabelEditNumberFiles.Text <> "0" Then
            MessageBox.Show("Please select the Files again.", "Nested Subfolders", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ButtonTestRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTestRun.Click
        ' The shared testrun flag is set before runOK is called; createeditmatrix reads the same
        ' flag.
        testrun = True
        runOK()
    End Sub

    Private Sub ButtonResetFilterEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetFilterEdit.Click
        ' Puts the file filter back to PDF files.
        TextBoxEditFilter.Text = "*.pdf"
    End Sub

    Private Sub TextBoxImageFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxImageFilename.Click
        ' Clicking the filename box opens the same image picker as the Browse button.
        OpenFileDialog2.Filter = "Image Files (tif,gif,png,jpg)|*.bmp;*.gif;*.png;*.jpg|All Files (*.*)|*.*"
        OpenFileDialog2.FilterIndex = 1
        OpenFileDialog2.Title = "Select Image File. "

        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            TextBoxImageFilename.Text = OpenFileDialog2.FileName
        End If
    End Sub

End Class
