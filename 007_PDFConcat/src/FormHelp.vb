' Shows the program's help window, whose text is built as an RTF string when the form loads and
' shown in a rich text box. The form is placed near the top-left corner of the screen, the button
' closes it, and clicked links in the text are handed to xdg-open.
Option Strict On
Imports System.Windows.Forms
Public Class FormHelp

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Builds the whole help document by appending RTF fragments to one string, then assigns it to
    ''' the rich text box in a single step, so every fragment must be valid RTF.
    ''' </summary>
    Private Sub FormHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ltitle As String
        Dim ltext As String
        Dim lpath As String
        Dim lx As Integer
        ltitle = "PDF Concatenation"
        lpath = Application.StartupPath
        lpath = lpath.Replace("\", "\\")

        lx = Screen.PrimaryScreen.Bounds.Width
        ' Puts the window 16 pixels from the top and left edges of the screen.
        Me.Top = 16
        Me.Left = 16

        ' The colour table makes \cf1 teal (0,128,128) and \cf2 black; \fs counts half-points, so
        ' \fs20 is 10 point and \fs30 is 15 point.
        ltext = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Arial;}}" _
        & "{\colortbl ;\red0\green128\blue128;\red0\green0\blue0;}" _
        & "\viewkind4\uc1\pard\f0\fs20\pard "
        ' The heading is drawn in teal at 15 point, then colour and size are reset to black 10
        ' point for the body text.
        ltext += "\fs30 \cf1 \par " & ltitle & " Help \cf2 \fs20 \par \par"
        ' \i and \i0 turn italics on and off around the version taken from the assembly's product
        ' version.
        ltext += "\i Version and build: " & Application.ProductVersion & " \i0 \par\par "
        ltext += "Please download the latest version of this software from www.vendor.example. \par "
        ltext += "This software is supplied AS IS  without any guarantees or liabilities whatsoever, direct or indirect. \par \par "
        ltext += "\fs30 Summary \fs20 \par \par "
        ' \li1 sets a left indent of one twip, which leaves the paragraphs almost flush with the
        ' margin.
        ltext += "\li1 This program allows you to combine PDF files and to re-arrange pages within a file. \par \par"


        ltext += "\li1 1. Make sure that you have a safe backup of all affected files. \par  \par"

        ltext += "\li1 2. Click on the 'Select Folder and Files' button and select the PDF file(s) that you wish to combine or re-arrange. " _
                            & " To select a range of files, click on the first and the last file in the range, while holding down the SHIFT key. " _
                            & " \li1 To select non-contiguous files, click on the files while holding down the CTRL key. " _
                            & " You can also drag the files into the window directly from the Windows Explorer. \par \par"

        ltext += "\li1 3. Move the files with the up and down arrows.   \par \par"

        ltext += "\li1 4. If pages in a file need to be re-arranged or extracted, add a checkmark to the file item. " _
                            & " When the system processes the files it will pause at the checkmarked files and prompt you to enter the specifications. " _
                            & " \par  \par"

        ltext += "\li1 The page specification string is very versatile; for example: 1-3,7,10-15, 5-6. " _
                            & " The pages can be in any order, as long as the individual ranges are progressive (the 'from number must be lower than the 'to' number) " _
                            & " \li1 and the page numbers must not exceed the document's page count. " _
                            & " The last page, if not known, can be specified with a question mark (?). \par \par"

        ltext += "\li1 5. Click on the OK button.  \par \par"

        ltext += "\li1 6. Review the results.  Note that the system can process most PDF files, but certain formats may not be" _
                            & " processed or processed correctly.  A thorough review of the results is recommended. \par  \par"

        ' Closes the group opened by {\rtf1, so the markup is well-formed when it is assigned.
        ltext += "}"

        ' Assigning Rtf replaces the box's content with the parsed document rather than the raw
        ' markup.
        Me.RichTextBox1.Rtf = ltext
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        ' The link text is passed to xdg-open, which opens it with the default program for that
        ' kind of address.
        System.Diagnostics.Process.Start("xdg-open", """" & e.LinkText & """")
    End Sub
End Class
