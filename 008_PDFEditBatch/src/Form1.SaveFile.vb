' Opens a source PDF, draws the selected edits onto each page, and streams the result page by page
' into a destination file. savefile asks for a password only when the first open fails with an
' invalid-password message. It then calls createpagematrix to build the per-feature page
' selection. For each page it draws redaction, image, annotation text, stamp, watermark and
' barcode in that fixed order, so later items sit on top of earlier ones. Each item is gated by
' editmatrix for the feature and pagesmatrix for that feature and page, and every page is added
' and saved between BeginSave and EndSave. Positions, bitmaps, fonts and texts come from form
' fields and controls that are set elsewhere in the form.
Imports System.IO
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Barcodes

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 once EndSave has completed and the stream is closed, and -1 on any handled failure
    ''' after showing a message. Once the output stream is open, each failure path disposes the
    ''' document, closes the stream and hides the progress bar before returning.
    ''' </summary>
    Public Function savefile(ByVal filename As String, ByVal destfile As String) As Integer
        Dim password As String = ""

        ' This font and black brush are used only for the demo notice drawn near the end of the
        ' page loop.
        Dim backgroundbrush As O2S.Components.PDF4NET.Graphics.PDFBrush
        Dim backgroundfont As New O2S.Components.PDF4NET.Graphics.Fonts.PDFFont(O2S.Components.PDF4NET.Graphics.Fonts.PDFFontFace.Helvetica, 10)
        backgroundbrush = New O2S.Components.PDF4NET.Graphics.PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFBrush(New PDFRgbColor(0, 0, 0)))

        Dim pdf As O2S.Components.PDF4NET.PDFDocument

        ' The first attempt passes the password variable as initialised above, without prompting
        ' the user.
        Try
            pdf = New PDFDocument(filename, System.Text.Encoding.ASCII.GetBytes(password))
            pdf.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"
        Catch ex As Exception
            ' The prompt is shown only when the exception message contains this exact phrase.
            ' String IndexOf is case-sensitive, so any other wording falls through to the generic
            ' error branch.
            If ex.Message.IndexOf("Invalid password") <> -1 Then
                Dim f As New FormPassword()
                ' FormPassword hands the entered text back through Tag. Tag is cleared first, so
                ' closing the dialog without input leaves the password unchanged.
                f.Tag = ""
                f.ShowDialog()
                If f.Tag <> "" Then password = f.Tag
                password = password.Trim
                ' A blank or whitespace-only entry returns -1 without a message. A wrong second
                ' password shows one warning and gives up, with no further prompt.
                If password.Trim <> "" Then
                    Try
                        pdf = New PDFDocument(filename, System.Text.Encoding.ASCII.GetBytes(password))
                    Catch ex1 As Exception
                        MessageBox.Show("Invalid password.  Aborting.", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return -1
                    End Try
                Else
                    Return -1
                End If
            Else
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If
        End Try

        ' createpagematrix receives the page count and returns error text, and any non-empty text
        ' aborts. Only the document needs disposing here, because the output stream is not opened
        ' until after this check.
        Dim totalpagecount = pdf.Pages.Count
        Dim tmpres = createpagematrix(totalpagecount)
        If tmpres <> "" Then
            MessageBox.Show(tmpres, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            pdf.Dispose()
            Return -1
        End If

        ' The progress bar appears only for more than three pages. The loop sets values 1 to count
        ' against a maximum of count + 1, so for 10 pages the maximum is 11 and the last value is
        ' 10.
        If totalpagecount > 3 Then
            ToolStripProgressBar2.Visible = True
            ToolStripProgressBar2.Maximum = totalpagecount + 1
            ToolStripProgressBar2.Value = 0
        Else
            ToolStripProgressBar2.Visible = False
        End If

        ' FileMode.Create makes a new file or truncates an existing one, and FileShare.Read lets
        ' other processes read it during writing. The stream is opened before the Try, so an error
        ' here reaches the caller rather than the message box below.
        Dim fs As New System.IO.FileStream(destfile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.Read)
        Try
            ' BeginSave has to come before any SavePage call. Each page is then written as soon as
            ' it is finished, and EndSave completes the file.
            pdf.BeginSave(fs)
            For i = 0 To totalpagecount - 1
                If ToolStripProgressBar2.Visible Then ToolStripProgressBar2.Value = i + 1
                Dim page As PDFFile.PDFImportedPage = pdf.Pages(i)
                ' VisibleLeft and VisibleTop are added to every draw position, so all offsets are
                ' measured from the origin of the visible area rather than the raw page origin.
                Dim page_left As Single = page.VisibleLeft
                Dim page_top As Single = page.VisibleTop

                'Redaction
                If editmatrix(5) And pagesmatrix(5, i) Then
                    ' The redaction position is re-read from the text boxes on every page and
                    ' scaled by 72 / cm. Negative values count from the right or bottom edge.
                    redaction_left = Val(TextBoxRedactionLeft.Text) * 72 / cm
                    redaction_top = Val(TextBoxRedactionTop.Text) * 72 / cm
                    ' For example, with page width 612, bitmap width 100 and left -10, the result
                    ' is 502, so the bitmap's right edge sits 10 units inside the page's right
                    ' edge.
                    If redaction_left < 0 Then redaction_left = redaction_left + page.Width - bmp_redaction.Width
                    If redaction_top < 0 Then redaction_top = redaction_top + page.Height - bmp_redaction.Height
                    ' Yellow highlight mode draws at transparency 50 so the content beneath stays
                    ' visible, while the other mode draws the bitmap opaque.
                    If RadioButtonRedactionHighlightYellow.Checked Then page.Canvas.SetTransparency(50)
                    page.Canvas.DrawImage(bmp_redaction, redaction_left + page_left, redaction_top + page_top, bmp_redaction.Width, bmp_redaction.Height)
                    ' Transparency is canvas state, so it is reset after each draw to keep it from
                    ' carrying into the next item.
                    page.Canvas.SetTransparency(0)
                End If

                ' The image is drawn at the bitmap's size multiplied by image_ratio.
                If editmatrix(2) And pagesmatrix(2, i) Then
                    'image
                    If image_left < 0 Then
                        ' A negative offset counts from the right edge, less the scaled width and
                        ' a 4-unit margin: width 612, bitmap 200, ratio 0.5 and left -20 give 488.
                        ' The adjusted value is written back into the form field, so it persists
                        ' beyond this page.
                        image_left = image_left + page.Width - image_bmp.Width * image_ratio - 4
                    End If
                    If image_top < 0 Then
                        image_top = image_top + page.Height - image_bmp.Height * image_ratio - 4
                    End If
                    page.Canvas.SetTransparency(image_transparency)
                    Application.DoEvents()
                    page.Canvas.DrawImage(image_bmp, image_left + page_left, image_top + page_top, image_bmp.Width * image_ratio, image_bmp.Height * image_ratio)
                    page.Canvas.SetTransparency(0)
                End If

                ' Each feature index pairs editmatrix with a row of pagesmatrix: 5 is redaction, 2
                ' image, 0 annotation, 1 stamp, 4 watermark and 3 barcode.
                If editmatrix(0) And pagesmatrix(0, i) Then
                    Dim flag_bottom As Boolean
                    ' Combo indexes 0, 1 and 2 pin the text to the bottom-left, bottom-centre or
                    ' bottom-right, and annotation_alignment picks the matching TopLeft, TopCenter
                    ' or TopRight alignment below. The centre preset uses the full page height
                    ' with no 4-unit margin.
                    If ComboBoxAnnotationAlignmentDirect.SelectedIndex = 0 Then
                        annotation_left = 4
                        annotation_top = page.Height - 4
                        annotation_alignment = 0
                        ' flag_bottom makes the anchor the bottom of the text block, so the
                        ' lines are stacked upwards from it.
                        flag_bottom = True
                    ElseIf ComboBoxAnnotationAlignmentDirect.SelectedIndex = 1 Then
                        annotation_left = page.Width / 2
                        annotation_top = page.Height
                        annotation_alignment = 1
                        flag_bottom = True
                    ElseIf ComboBoxAnnotationAlignmentDirect.SelectedIndex = 2 Then
                        annotation_left = page.Width - 4
                        annotation_top = page.Height - 4
                        annotation_alignment = 2
                        flag_bottom = True
                    Else
                        ' The entered position is read again for each page, as the redaction's is.
                        annotation_left = Val(TextBoxAnnotationLeft.Text) * 72 / cm
                        annotation_top = Val(TextBoxAnnotationTop.Text) * 72 / cm
                        ' Here a negative value is not an offset from the edge: it snaps to the
                        ' right or bottom margin. Only a negative top switches to bottom
                        ' anchoring.
                        If annotation_left < 0 Then
                            annotation_left = page.Width - 4
                        End If
                        If annotation_top < 0 Then
                            annotation_top = page.Height - 4
                            flag_bottom = True
                        End If
                    End If

                    ' The visible-area offset is added after the anchor is chosen, so presets and
                    ' typed positions are shifted in the same way.
                    annotation_left = annotation_left + page_left
                    annotation_top = annotation_top + page_top

                    'text 
                    For j = 0 To annotation_nrlines
                        Dim annotation_string_processed As String
                        ' Lines containing "[" go through Placeholder with the destination name,
                        ' the page count and the zero-based page index, so substituted values can
                        ' differ per page.
                        If annotation_text(j).IndexOf("[") <> -1 Then
                            annotation_string_processed = Placeholder(annotation_text(j), destfile, totalpagecount, i)
                        Else
                            annotation_string_processed = annotation_text(j)
                        End If

                        Application.DoEvents()
                        If flag_bottom Then
                            If annotation_alignment = 0 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top - annotation_sizemultiline.Height + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopLeft)
                            ElseIf annotation_alignment = 1 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top - annotation_sizemultiline.Height + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopCenter)
                            ElseIf annotation_alignment = 2 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top - annotation_sizemultiline.Height + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopRight)
                            End If
                        Else
                            ' Top anchoring starts at the anchor itself: with top 100, line height
                            ' 12 and font size 10, the lines land at 105, 117 and 129.
                            If annotation_alignment = 0 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopLeft)
                            ElseIf annotation_alignment = 1 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopCenter)
                            ElseIf annotation_alignment = 2 Then
                                page.Canvas.DrawText(annotation_string_processed, annotation_font, Nothing, annotation_brush, annotation_left, annotation_top + annotation_textheight * j + annotation_fontsize / 2, 0, PDFTextAlign.TopRight)
                            End If
                        End If
                    Next
                End If

                'stamp
                If editmatrix(1) And pagesmatrix(1, i) Then
                    ' The bitmap is divided by stamp_size, so a larger stamp_size gives a smaller
                    ' stamp. With width 612, bitmap width 400 and stamp_size 2, the stamp is drawn
                    ' 200 wide at left 206.
                    If stamp_centered Then
                        stamp_left = (page.Width - bmp_stamp.Width / stamp_size) / 2
                        stamp_top = (page.Height - bmp_stamp.Height / stamp_size) / 2
                    Else
                        ' As with the image, negative offsets count from the right or bottom edge
                        ' with a 4-unit margin, and the result is stored back into the field.
                        If stamp_left < 0 Then
                            stamp_left = stamp_left + page.Width - bmp_stamp.Width / stamp_size - 4
                        End If
                        If stamp_top < 0 Then
                            stamp_top = stamp_top + page.Height - bmp_stamp.Height / stamp_size - 4
                        End If
                    End If
                    ' The stamp is always drawn at transparency 50, whatever the other settings.
                    page.Canvas.SetTransparency(50)
                    Application.DoEvents()
                    page.Canvas.DrawImage(bmp_stamp, stamp_left + page_left, stamp_top + page_top, bmp_stamp.Width / stamp_size, bmp_stamp.Height / stamp_size)
                    page.Canvas.SetTransparency(0)
                End If

                'watermark
                If editmatrix(4) And pagesmatrix(4, i) Then
                    Dim tmpfontsize As Single = 48
                    If CheckBoxWatermarkOutlineLetters.Checked Then
                        ' Outline mode scales the 48 base size by 72/96 to 36 and uses the lighter
                        ' transparency 20. Filled letters keep size 48 at transparency 60.
                        tmpfontsize = tmpfontsize / 96 * 72
                        page.Canvas.SetTransparency(20)
                    Else
                        page.Canvas.SetTransparency(60)
                    End If
                    Dim watermarkfont As New System.Drawing.Font("Arial", tmpfontsize)

                    Dim watermarkpdffont As New PDFFont(PDFFontFace.Helvetica, tmpfontsize)
                    Dim pen As New PDFPen(New PDFRgbColor(126, 126, 126))
                    Dim brush As New PDFBrush(New PDFBrush(New O2S.Components.PDF4NET.Graphics.PDFRgbColor(126, 126, 126)))
                    ' Outline mode passes only the grey pen, so the letters are drawn as outlines.
                    ' Filled mode passes both the pen and the brush.
                    If CheckBoxWatermarkOutlineLetters.Checked Then
                        ' TopCenter centres the text horizontally. The vertical position is the
                        ' watermark_location fraction of the page height, so 0.5 on a 792-high
                        ' page gives 396 before the offset, and the text is rotated by
                        ' watermark_angle.
                        page.Canvas.DrawText(watermark_string, watermarkpdffont, pen, Nothing, page.Width / 2 + page_left, page.Height * watermark_location + page_top, watermark_angle, PDFTextAlign.TopCenter)
                    Else
                        page.Canvas.DrawText(watermark_string, watermarkpdffont, pen, brush, page.Width / 2 + page_left, page.Height * watermark_location + page_top, watermark_angle, PDFTextAlign.TopCenter)
                    End If
                    page.Canvas.SetTransparency(0)
                End If

                'barcode
                If editmatrix(3) And pagesmatrix(3, i) Then
                    ' Any exception in this block, such as text the chosen symbology cannot
                    ' encode, aborts the whole save and not just this page.
                    Try
                        Dim barcode_string As String
                        ' Placeholder runs only when "[+" appears, and it receives an empty file
                        ' name and zeros for the page count and index. The string is trimmed after
                        ' substitution.
                        If barcode_text.IndexOf("[+") <> -1 Then
                            barcode_string = Placeholder(barcode_text, "", 0, 0)
                        Else
                            barcode_string = barcode_text
                        End If
                        barcode_string = barcode_string.Trim

                        ' The entered position is read again for each page, as the annotation's and the redaction's are.
                        barcode_left = Val(TextBoxBarcodeLeft.Text) * 72 / cm
                        ' The position is re-read and scaled by 72 / cm on each page. The visible
                        ' offset is added before the negative checks in each case below.
                        barcode_top = Val(TextBoxBarcodeTop.Text) * 72 / cm
                        barcode_left = barcode_left + page_left
                        barcode_top = barcode_top + page_top
                        ' Each case builds its symbology first, because the barcode's own Width
                        ' and Height are needed to resolve negative offsets with a 4-unit margin.
                        ' Only indexes 0 to 16 are handled, and any other value draws nothing.
                        Select Case barcode_symbology
                            Case 0
                                Dim codabar As New PDFCodabarBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - codabar.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - codabar.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(codabar, barcode_left, barcode_top)
                            Case 1
                                Dim code11 As New PDFCode11Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code11.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code11.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code11, barcode_left, barcode_top)
                            Case 2
                                Dim code128a As New PDFCode128ABarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code128a.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code128a.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code128a, barcode_left, barcode_top)
                            Case 3
                                Dim code128 As New PDFCode128Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code128.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code128.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code128, barcode_left, barcode_top)
                            Case 4
                                Dim code128b As New PDFCode128BBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code128b.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code128b.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code128b, barcode_left, barcode_top)
                            Case 5
                                Dim code128c As New PDFCode128CBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code128c.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code128c.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code128c, barcode_left, barcode_top)
                            Case 6
                                Dim code25 As New PDFCode25Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code25.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code25.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code25, barcode_left, barcode_top)
                            Case 7
                                Dim code25i As New PDFCode25InterleavedBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code25i.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code25i.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code25i, barcode_left, barcode_top)
                            Case 8
                                ' Code 39 text is converted to upper case before the barcode is
                                ' built, so lowercase input is encoded as capitals.
                                barcode_string = barcode_string.ToUpper
                                Dim code39 As New PDFCode39Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code39.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code39.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code39, barcode_left, barcode_top)
                            Case 9
                                Dim code39e As New PDFCode39ExtendedBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code39e.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code39e.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code39e, barcode_left, barcode_top)
                            Case 10
                                Dim code93 As New PDFCode93Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code93.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code93.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code93, barcode_left, barcode_top)
                            Case 11
                                Dim code93e As New PDFCode93ExtendedBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - code93e.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - code93e.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(code93e, barcode_left, barcode_top)
                            Case 12
                                Dim ean128 As New PDFEAN128Barcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - ean128.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - ean128.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(ean128, barcode_left, barcode_top)
                            Case 13
                                Dim upca As New PDFUPCABarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - upca.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - upca.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(upca, barcode_left, barcode_top)
                            Case 14
                                Dim upce As New PDFUPCEBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - upce.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - upce.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(upce, barcode_left, barcode_top)
                            Case 15
                                Dim msiplessey As New PDFMSIPlesseyBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - msiplessey.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - msiplessey.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(msiplessey, barcode_left, barcode_top)
                            Case 16
                                Dim postnet As New PDFPostNetBarcode(barcode_string)
                                If barcode_left < 0 Then barcode_left = barcode_left + page.Width - postnet.Width - 4
                                If barcode_top < 0 Then barcode_top = barcode_top + page.Height - postnet.Height - 4
                                Application.DoEvents()
                                page.Canvas.DrawBarcode(postnet, barcode_left, barcode_top)
                        End Select
                    Catch ex As Exception
                        ' This handler releases the document and stream and hides the progress bar
                        ' itself, because the Return skips the outer handler.
                        MessageBox.Show(ex.Message, "Error in Barcode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        pdf.Dispose()
                        fs.Close()
                        ToolStripProgressBar2.Visible = False
                        Return -1
                    End Try
                End If

                ' The demo notice is drawn on the first page only, at half transparency, at
                ' notes_left and notes_top plus the visible offset. Transparency is reset on every
                ' page.
                If demoversion Then
                    If i = 0 Then
                        page.Canvas.SetTransparency(50)
                        page.Canvas.DrawText("DEMO version.  For Evaluation Only.  www.pdftools.example", backgroundfont, Nothing, backgroundbrush, notes_left + page_left, notes_top + page_top)
                    End If
                    page.Canvas.SetTransparency(0)
                End If

                ' The edited page is appended to the document's page list, so Count - 1 is the
                ' index of this page, and SavePage writes exactly that page to the stream.
                pdf.Pages.Add(page)
                Application.DoEvents()
                pdf.SavePage(pdf.Pages.Count - 1)
                Application.DoEvents()
            Next i
            ' EndSave runs only after every page has been saved. An exception inside the loop
            ' jumps to the Catch below, and EndSave is never called.
            pdf.EndSave()
        Catch ex As Exception
            ' The message hints at a file locked by another application, since write errors on the
            ' stream surface here. The document is disposed and the stream closed before returning
            ' -1.
            Cursor = Cursors.Default
            MessageBox.Show(ex.Message & vbNewLine & "Make sure that the file is not open in another application.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If pdf IsNot Nothing Then
                pdf.Dispose()
                pdf = Nothing
            End If
            fs.Close()
            ToolStripProgressBar2.Visible = False
            Return -1
        End Try

        ' On success the document is disposed and the stream closed only after EndSave has
        ' finished the file.
        If pdf IsNot Nothing Then
            pdf.Dispose()
            pdf = Nothing
        End If
        fs.Close()
        fs = Nothing
        Cursor = Cursors.Default
        ToolStripProgressBar2.Visible = False
        Return 0
    End Function
End Class
