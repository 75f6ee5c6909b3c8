' Renders text as a rotated, hollow outline bitmap and handles Form1's help links, help file,
' menu, cancel button, annotation alignment choice and numeric entry checks. createHollowString
' measures the text with the form's Graphics, outlines it on a white bitmap, then maps that bitmap
' through three rotated corner points onto a second bitmap whose white is made transparent. If any
' step throws, it returns Nothing. The event handlers show fixed help text, start a viewer for the
' help PDF, toggle the annotation location group, or warn when a position or size box holds
' non-numeric text. Several controls share one helper, so the page range and special character
' help each live in a single method.
Imports System.Drawing.Drawing2D

Partial Public Class Form1
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

  ''' <summary>
  ''' Returns txt in 96-size Arial as a 3-pixel black outline on a transparent background, rotated
  ''' by angle degrees, or Nothing if any step throws. The bitmap is sized to the rotated bounding
  ''' box, so a diagonal angle gives a larger image than 0 degrees.
  ''' </summary>
  Function createHollowString(ByVal txt As String, ByVal angle As Integer) As Bitmap
    Try
      ' The form's Graphics is used only to measure the string; it is disposed once the first
      ' bitmap exists, and g is then reused for each bitmap in turn.
      Dim g As Graphics = Me.CreateGraphics()
      Dim font_size As Single = 96
      Dim rotate As Single
      Dim sine As Single
      Dim cosine As Single
      Dim hw As Single
      Dim hh As Single
      Dim bm As Bitmap
      Dim bm2 As Bitmap
      Dim gp As New GraphicsPath
      Dim f As New Font("Arial", font_size)

      Dim path_size As SizeF = g.MeasureString(txt, f)

      ' 0.72 / 0.96 is 0.75, so a measured 400 x 147 becomes a 300 x 110 canvas, with 110.25
      ' rounded to 110. A zero dimension makes the Bitmap constructor throw, and the Catch turns
      ' that into Nothing.
      bm = New Bitmap(CType(path_size.Width * 0.72 / 0.96, Integer), CType(path_size.Height * 0.72 / 0.96, Integer), Drawing.Imaging.PixelFormat.Format24bppRgb)
      g.Dispose()
      g = Graphics.FromImage(bm)
      g.Clear(Color.White)
      Dim origin As New PointF(0.0!, 0.0!)
      ' add text to graphics path
      gp.AddString(txt, f.FontFamily, CType(f.Style, Integer), font_size, origin, New StringFormat)
      ' draw path to graphics
      g.DrawPath(New Pen(Color.Black, 3), gp)
      ' fill the path
      g.FillPath(New SolidBrush(Color.White), gp)
      ' find path's bounding box
      Dim wid As Single = bm.Width
      Dim hgt As Single = bm.Height
      ' The corners are those of the whole bitmap in the order (0,0), (w,0), (0,h), (w,h);
      ' DrawImage later depends on the first three being upper-left, upper-right and lower-left.
      Dim corners(3) As Point

      corners(0) = New Point(0, 0)
      corners(1) = New Point(CInt(wid), 0)
      corners(2) = New Point(0, CInt(hgt))
      corners(3) = New Point(CInt(wid), CInt(hgt))

      ' Arrays are reference types, so pts is the same array as corners and every edit below
      ' changes both.
      Dim pts() As Point = corners

      ' center the string's box on the origin
      hw = wid / 2
      hh = hgt / 2
      ' With the 300 x 110 canvas, hw is 150 and hh is 55, giving corners (-150,-55), (150,-55),
      ' (-150,55) and (150,55), which are symmetric about the origin.
      For i As Int64 = 0 To 3
        pts(i).X = pts(i).X - hw
        pts(i).Y = pts(i).Y - hh
      Next i

      ' Rotate. Counterclockwise angles are negative
      rotate = CSng(angle * Math.PI / 180)
      sine = CSng(Math.Sin(rotate))
      cosine = CSng(Math.Cos(rotate))

      Dim X, Y As Single
      ' Every corner uses the same sine and cosine. With the example canvas at 90 degrees, the
      ' corners become (-55,150), (-55,-150), (55,150) and (55,-150). The tiny nonzero cosine
      ' vanishes in the rounding.
      For i As Int64 = 0 To 3
        X = pts(i).X
        Y = pts(i).Y
        ' At 90 degrees the corner (-150, -50) becomes (-50, 150).
        ' Point holds integers, so each result is rounded.
        pts(i).X = CInt(X * cosine + Y * sine)
        pts(i).Y = CInt(-X * sine + Y * cosine)
      Next i

      ' now translate the point so that the entire rotated text can be displayed 
      ' find the bounding box
      X = pts(0).X
      Y = pts(0).Y
      ' This loop keeps the smallest X and Y over all corners, even when they come from different
      ' corners. In the example, X is -55 and Y is -150.
      For i As Int64 = 1 To 3
        If X > pts(i).X Then X = pts(i).X
        If Y > pts(i).Y Then Y = pts(i).Y
      Next i
      ' Subtracting the minimums moves the box into positive coordinates. The example corners
      ' become (0,300), (0,0), (110,300) and (110,0).
      For i As Int64 = 0 To 3
        pts(i).X = CInt(pts(i).X - X)
        pts(i).Y = CInt(pts(i).Y - Y)
      Next i
      ' translate text
      bm2 = New Bitmap(CType(-2 * X, Integer), CType(-2 * Y, Integer))
      g.Dispose()
      g = Graphics.FromImage(bm2)
      g.Clear(Color.White)
      ' keep only the first 3 corners to duplicate the bitmap 
      ReDim Preserve pts(2)
      g.DrawImage(bm, pts)
      g.Dispose() : bm.Dispose() : f.Dispose() : gp.Dispose()
      ' Every pure white pixel becomes clear: the glyph interiors, the original background and the
      ' uncovered area around the rotated image. Only the outline stays visible.
      bm2.MakeTransparent(Color.White)
      createHollowString = bm2
    Catch ex As Exception
      ' Any exception, such as a zero-size bitmap, ends here, so callers must check for Nothing
      ' before using the result.
      createHollowString = Nothing

    End Try
  End Function

  ''' <summary>
  ''' Only displays the fixed list of placeholder codes; nothing in this handler substitutes them
  ''' into text.
  ''' </summary>
  Private Sub LinkLabelPlaceholders_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelPlaceholders.LinkClicked
    Dim msg As String = "You can use the following placeholders:" & vbCrLf & vbCrLf
    msg = msg + "[+0001]" + vbTab + "For auto-incrementing numbers with given starting number." & vbCrLf
    msg = msg + "[FFF]" + vbTab + "For the filename (full path, file name, basename), upper case lettering." & vbCrLf
    msg = msg + "[FF]" & vbTab + "For the filename (full path, file name, basename), upper case lettering." & vbCrLf
    msg = msg + "[F]" & vbTab + "For the filename (full path, file name, basename), upper case lettering." & vbCrLf
    msg = msg + "[fff], [ff] or [f]  For the filename (full path, file name, basename), upper or lower case lettering." & vbCrLf
    msg = msg + "[d]" & vbTab + "For current date (short format)." & vbCrLf
    msg = msg + "[di] and [DI]" & vbTab & "For current date (International format)." & vbCrLf
    msg = msg + "[p]" + vbTab + "For page number." & vbCrLf
    msg = msg + "[pp]" + vbTab + "For number of pages in document." & vbCrLf & vbCrLf
    msg = msg + "Example: Page [p] of [pp]" & vbCrLf & vbCrLf
    msg = msg + "Multi-line text is supported."
    MessageBox.Show(msg, "Placeholders?", MessageBoxButtons.OK, MessageBoxIcon.Information)
  End Sub

  ''' <summary>
  ''' ShowDialog makes the window modal, so this click returns only after FormOtherOptions closes,
  ''' and the dialog result is not read.
  ''' </summary>
  Private Sub MenuItemPaperStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPaperStock.Click
    Dim oform As New FormOtherOptions
    oform.ShowDialog()
  End Sub


  ''' <summary>
  ''' End stops execution immediately, so closeit must run first for any of its work to happen.
  ''' </summary>
  Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
    closeit()
    End
  End Sub

  ''' <summary>
  ''' Opens Help_PDFEditBatch.pdf from the application's startup folder; any failure to start the
  ''' process is shown as a message instead of propagating.
  ''' </summary>
  Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
    Try
      Dim oproc As New Process
      ' xdg-open opens the document with the program associated with .pdf. A missing xdg-open
      ' lands in the Catch.
      oproc.StartInfo.FileName = "xdg-open"
      ' The quotes keep a startup path that contains spaces as a single argument.
      oproc.StartInfo.Arguments = """" & System.IO.Path.Combine(Application.StartupPath, "Help_PDFEditBatch.pdf") & """"
      oproc.Start()
      ' Close releases only this Process object; the viewer started through xdg-open keeps
      ' running.
      oproc.Close()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  Private Sub ComboBoxAnnotationAlignmentDirect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAnnotationAlignmentDirect.SelectedIndexChanged
    ' Index 3 is the only choice that enables GroupBoxAnnotationLocation; every other index,
    ' including -1 when nothing is selected, disables it.
    If ComboBoxAnnotationAlignmentDirect.SelectedIndex = 3 Then
      GroupBoxAnnotationLocation.Enabled = True
    Else
      GroupBoxAnnotationLocation.Enabled = False
    End If
  End Sub

  Private Sub ComboBoxAnnotationAlignment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAnnotationAlignment.SelectedIndexChanged
    ' The test reads ComboBoxAnnotationAlignmentDirect, not this handler's own combo. A change
    ' here therefore reapplies the rule using the Direct combo's current index.
    If ComboBoxAnnotationAlignmentDirect.SelectedIndex = 3 Then
      GroupBoxAnnotationLocation.Enabled = True
    Else
      GroupBoxAnnotationLocation.Enabled = False
    End If
  End Sub

  Private Sub TextBoxAnnotationLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxAnnotationLeft.Validating
    ' Blank or whitespace-only text passes, so the field may be left empty; otherwise IsNumeric
    ' decides. e.Cancel is never set, so leaving the box is not blocked; the Focus call is what
    ' sends the user back.
    If TextBoxAnnotationLeft.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxAnnotationLeft.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxAnnotationLeft.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxAnnotationTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxAnnotationTop.Validating
    ' Same blank-or-numeric rule as the left annotation box, applied to the top value.
    If TextBoxAnnotationTop.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxAnnotationTop.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxAnnotationTop.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxStampLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxStampLeft.Validating
    ' Same blank-or-numeric rule, for the stamp's left position.
    If TextBoxStampLeft.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxStampLeft.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxStampLeft.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxStampTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxStampTop.Validating
    ' Same blank-or-numeric rule, for the stamp's top position.
    If TextBoxStampTop.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxStampTop.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxStampTop.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxImageLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxImageLeft.Validating
    ' Same blank-or-numeric rule, for the image's left position.
    If TextBoxImageLeft.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxImageLeft.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxImageLeft.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxImageTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxImageTop.Validating
    ' Same blank-or-numeric rule, for the image's top position.
    If TextBoxImageTop.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxImageTop.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxImageTop.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxBarcodeLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxBarcodeLeft.Validating
    ' Same blank-or-numeric rule, for the barcode's left position.
    If TextBoxBarcodeLeft.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxBarcodeLeft.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxBarcodeLeft.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxBarcodeTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxBarcodeTop.Validating
    ' Same blank-or-numeric rule, for the barcode's top position.
    If TextBoxBarcodeTop.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxBarcodeTop.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxBarcodeTop.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxRedactionLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxRedactionLeft.Validating
    ' Same blank-or-numeric rule, for the redaction's left position.
    If TextBoxRedactionLeft.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxRedactionLeft.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxRedactionLeft.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxRedactionTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxRedactionTop.Validating
    ' Same blank-or-numeric rule, for the redaction's top position.
    If TextBoxRedactionTop.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxRedactionTop.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxRedactionTop.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxRedactionWidth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxRedactionWidth.Validating
    ' Same rule for the redaction width; zero or negative numbers still pass here.
    If TextBoxRedactionWidth.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxRedactionWidth.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxRedactionWidth.Focus()
      End If
    End If
  End Sub

  Private Sub TextBoxRedactionHeight_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxRedactionHeight.Validating
    ' Same rule for the redaction height; zero or negative numbers still pass here.
    If TextBoxRedactionHeight.Text.Trim <> "" Then
      If Not IsNumeric(TextBoxRedactionHeight.Text) Then
        MessageBox.Show("Value must be a number.", "Incorrect Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextBoxRedactionHeight.Focus()
      End If
    End If
  End Sub

  Private Sub LinkLabelSpecialCharacters_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSpecialCharacters.LinkClicked
    ' Four link labels all call specialcharacters, so that help is defined in one place.
    specialcharacters()
  End Sub
  Private Sub LinkLabelSpecialcharacters2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSpecialcharacters2.LinkClicked
    specialcharacters()
  End Sub

  Private Sub LinkLabelSpecialCharacters3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSpecialCharacters3.LinkClicked
    specialcharacters()
  End Sub


  Private Sub LinkLabelSpecialCharacters4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSpecialCharacters4.LinkClicked
    specialcharacters()
  End Sub

  Private Sub ButtonImageCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImageCancel.Click
    ' Clearing the filename text is the whole cancel action; no other image setting is reset.
    TextBoxImageFilename.Text = ""
  End Sub

  ''' <summary>
  ''' Only explains the page range syntax in a message; no range is parsed or checked here.
  ''' </summary>
  Sub showpagerangehelp()
    Dim msg As String
    msg = "You can specify the page ranges in a format such as (for example) 3-6,10,15-20. "
    msg = msg & "If you do not know the number of pages in a document you can use a question mark (?) "
    msg = msg & "or an extreme high number (for example 9999)as a substitute for the last page. "
    msg = msg & "Numbering within a range must be ascending, for example 5-10. Regressing number ranges, "
    msg = msg & "for example 15-10 will generate an error and will not be processed. However, "
    msg = msg & "you can arrange the ranges within the string in any order, for example 10-15, 5-10, 2,1."
    MessageBox.Show(msg, "Page Range", MessageBoxButtons.OK, MessageBoxIcon.Information)
  End Sub

  Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    ' PictureBox1, 3, 4, 5, 6 and 7 all open this same page range help.
    showpagerangehelp()
  End Sub

  Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
    showpagerangehelp()
  End Sub

  Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
    showpagerangehelp()
  End Sub

  Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
    showpagerangehelp()
  End Sub

  Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
    showpagerangehelp()
  End Sub

  Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
    showpagerangehelp()
  End Sub


End Class
