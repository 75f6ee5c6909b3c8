' Shows the help window for the PDF append and pagination tool. On load it places the form near
' the top-left of the screen and builds an RTF document by string concatenation: a title, the
' product version, a summary and numbered usage steps. It then hands that document to the rich
' text box, which parses and renders it. The button closes the form, and clicked links in the text
' box go to an external opener.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Filters
Imports O2S.Components.PDF4NET.IO

Public Class FormHelp

	''' <summary>
	''' InitializeComponent runs here, before the Load handler fires.
	''' </summary>
	Public Sub New()
		MyBase.New
		Me.InitializeComponent
	End Sub

	Private Sub FormHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim AppName As String = "PDF Append and Pagination"
		Dim rtfText As String
		Dim size As Integer
		Dim separator As String = Application.StartupPath

		separator = separator.Replace("\", "\\")
		size = Screen.PrimaryScreen.Bounds.Width

		' These offsets are in pixels from the screen's top-left corner.
		Me.Top = 16
		Me.Left = 16

		' The header defines Arial as font 0 and a colour table in which \cf1 is teal (0,128,128)
		' and \cf2 is black. \fs20 sets the text to 10 points, because RTF font sizes are in
		' half-points.
		rtfText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Arial;}}{\colortbl ;\red0\green128\blue128;\red0\green0\blue0;}\viewkind4\uc1\pard\f0\fs20\pard "
		' The title is set in 15-point teal (\fs30 \cf1), then the colour and size return to black
		' and 10 points for the body.
		rtfText = rtfText + "\fs30 \cf1 \par " + AppName + " Help \cf2 \fs20 \par \par"
		' \i turns italics on and \i0 turns them off, so only the version line is italic.
		rtfText = rtfText + "\i Version and build: " + Application.ProductVersion + " \i0 \par\par "

		rtfText = rtfText + "\fs30 Summary \fs20 \par \par "
		rtfText = rtfText + "\li1 This program allows you to combine PDF files and to re-arrange pages within a file. \par \par"
		rtfText = rtfText + "\li1 1. Make sure that none of the affected files are open in other applications. \par \par"
		rtfText = rtfText + "\li1 2. Make sure that all affected files are safely backed up.  Some PDF formats and compressions are not supported.  This may result in corrupted output files.  Always check the output file after processing. \par \par"
		rtfText = rtfText + "\li1 3. Click on the ‘Select Folder and Files’ button and select one or more files from the folder.  From within a folder, use the CTR to select several files, or use SHIFT to select a range of files.  Alternatively, you can drag-and-drop the files from the Windows Explorer. \par \par"
		rtfText = rtfText + "\li1 4. Repeat Step 3 for additional files in same or different folder. You can add the same file several times.  This allows you to insert pages from different files intermixed with pages from one file, for example pages from file A and pages from file B arranges like AAABBBAAA.  \par \par"
		rtfText = rtfText + "\li1 5. In the line-up of listed files, using the Up and Down arrows, re-position the files in the order that you wish them to be appended.  Click on ‘Remove’ button to remove a file from the list.  To view any of the files and pages, click on 'View File' button.  \par \par"
		rtfText = rtfText + "\li1 6. If you need to re-arrange or exclude individual pages within a file, check the file name’s checkbox.  The system will then stop before processing the checked file so that you can re-arrange or exclude pages.  \par \par"
		rtfText = rtfText + "\li1 7. Click on OK Continue button.  In the Save As prompt, specify the Save file name.  The extension name is optional.  Follow the prompts.  If you have checked one or more files, the system pauses at that file and you can select and re-arrange the pages.  In the Pages list, only the pages selected will be processed. You have also an option to view individual pages. \par \par"
		rtfText = rtfText + "\li1 8. Review the output file."

		' This brace closes the group opened by {\rtf1. Without it the RTF would be unbalanced and
		' the Rtf setter would reject it.
		rtfText = rtfText + "}"

		Me.RichTextBox1.Rtf = rtfText
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Me.Close()
	End Sub

	Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

	End Sub

	''' <summary>
	''' The link text is wrapped in double quotes so that a link containing spaces reaches xdg-open
	''' as one argument.
	''' </summary>
	Private Sub RichTextBox1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
		' Opens the clicked link with its default handler through xdg-open.
		System.Diagnostics.Process.Start("xdg-open", """" & e.LinkText & """")
	End Sub

End Class
