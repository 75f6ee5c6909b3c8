' Main launcher window for a set of PDF tools. On load it reads a license code from the current
' user's registry and sets demoversion, and each tool button then starts a companion executable
' from the program's folder, passing one of two fixed argument strings chosen by demoversion. The
' help items open PDF files from the same folder, handing them to xdg-open on Unix. The unlock
' menu writes an entered code back to the registry and asks for a restart, because licensecode and
' demoversion are only evaluated in Form1_Load.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Diagnostics
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Public Class Form1
    ''' <summary>
    ''' Filled in by Form1_Load and read by the About box, so it is empty until the form has loaded.
    ''' </summary>
    Dim applicationname As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        applicationname = "Daldanor Complete PDF"
        Text = applicationname + " " + Application.ProductVersion.Substring(0, 4)

        ToolStripStatusLabel2.Text = "www.daldanor.example"
        ToolStripStatusLabel2.Width = 150
        ' The first label takes the form width minus the link label's 150 plus 8 more, so a
        ' 600-pixel form gives it 442 pixels. The width is set once here and is not updated on
        ' resize.
        ToolStripStatusLabel1.Width = Width - 158
        Dim keyval As RegistryKey
        ' Opened writable even though only read here. OpenSubKey returns Nothing when the key does
        ' not exist, and then licensecode is left as it was.
        keyval = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
        If Not keyval Is Nothing Then
            ' GetValue returns the "" default when the "Lic" value is missing, so a present key
            ' without a code behaves like no key.
            licensecode = keyval.GetValue("Lic", "")
            keyval.Close()
        End If
        ' demoversion starts True, so a missing or empty code always means demo mode. It only
        ' becomes False if checklicense clears it, and only then is the unlock menu disabled.
        demoversion = True
        If licensecode <> "" Then
            checklicense()
            If demoversion = False Then
                MenuItemUnlock.Enabled = False
            End If
        End If

    End Sub
   
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked
        ' Only the website label reacts. Clicks on the other status label fall through and do
        ' nothing.
        If e.ClickedItem.Name = "ToolStripStatusLabel2" Then
            Try
                Dim myprocess As New Process
                myprocess.StartInfo.FileName = "http://www.daldanor.example"
                ' On Unix the URL moves into Arguments and xdg-open opens it. Elsewhere the URL
                ' itself is the FileName, and the shell opens it with the default browser.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    myprocess.StartInfo.Arguments = myprocess.StartInfo.FileName
                    myprocess.StartInfo.FileName = "xdg-open"
                End If
                myprocess.Start()
                ' Close releases this Process object only. The started program keeps running.
                myprocess.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Daldanor Inc", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shared launch pattern used by every tool button below: pick the argument string from
    ''' demoversion, build the path beside the launcher, start, and release the handle. demoversion
    ''' is read at click time but only set in Form1_Load, so a new registration takes effect after a
    ''' restart.
    ''' </summary>
    Private Sub ButtonBatchImage2PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBatchImage2PDF.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                ' The two argument strings differ only by a trailing "d". Which one the tool
                ' receives depends solely on demoversion.
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            ' Resolved next to the launcher's own executable, not the current directory, so the
            ' tools must be installed beside it. Under Mono a "\" in the path would give the tool
            ' the parent folder as its base, where its assemblies are not found.
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "Image2PDF.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            ' Any start failure, such as a missing executable, is shown to the user and the window
            ' stays open.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonBatchPDF2Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBatchPDF2Image.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            ' Same pattern as the image-to-PDF button; only the executable name differs.
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDF2Image.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ButtonBatchConcatenation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBatchConcatenation.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDFConcat.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonBatchEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBatchEdit.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDFEditBatch.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDFEditVisual.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each picture box click only shows a fixed description text and starts no process.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim msg As String = "This option converts single-page and multipage TIFF files, BMP, GIF, PNG and JPEG files to PDF files."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim msg As String = "This option converts PDF files to single-page and multipage TIFF files, BMP, GIF, PNG and JPEG files."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Dim msg As String = "This option allows you to append PDF files, extract pages from PDF files, re-arrange pages in PDF files, etc."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Dim msg As String = "This option allows you to process markup options in batch mode.  Markup functions are similar to the Desktop Markup option, but also includes removable Notes, barcode creation and password encryptions."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub MenuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile.Click

    End Sub

    ''' <summary>
    ''' End stops the application at once, unlike the Cancel button's Close, which goes through the
    ''' normal form closing.
    ''' </summary>
    Private Sub MenuitemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuitemExit.Click
        End
    End Sub

    Private Sub MenuitemHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuitemHelp.Click
        Try
            Dim myprocess As New Process
            ' On Windows the path is joined with a backslash and the shell opens the PDF with
            ' whatever program is associated with it.
            myprocess.StartInfo.FileName = Application.StartupPath + "\Help_LanroFen.pdf"
            ' Mono cannot shell-open a document on Linux, so there the file goes to xdg-open.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The path is wrapped in quotes so that a StartupPath containing spaces reaches
                ' xdg-open as a single argument.
                myprocess.StartInfo.Arguments = """" + Application.StartupPath + System.IO.Path.DirectorySeparatorChar + "Help_LanroFen.pdf"""
                myprocess.StartInfo.FileName = "xdg-open"
            End If
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub MenuitemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuitemAbout.Click
        ' The text is built from the title name, the full product version, a fixed notice and a
        ' license or demo line.
        Dim msg As String = applicationname + vbCrLf + "Version " + Application.ProductVersion

        msg += vbCrLf + vbCrLf + "Copyright 2008-2011 J Selrenix / Daldanor Inc.  All Rights Reserved."
        msg += vbCrLf + "Supplied AS IS without any warranties or liabilities."

        If licensecode <> "" Then
            If demoversion = False Then
                ' Only codes longer than 15 characters are shown, and only their tail. For
                ' "AB-CDEFGHIJKLMNOPQR" (19 characters, first "-" at index 2) the last 15
                ' characters, "DEFGHIJKLMNOPQR", are shown. If the first dash is at index 0 or 1,
                ' or there is none (IndexOf gives -1), the last 10 are shown. A non-demo code of
                ' 15 characters or fewer adds no license line at all.
                If licensecode.Length > 15 Then
                    If licensecode.IndexOf("-") > 1 Then
                        msg += vbCrLf + vbCrLf + "License: " + licensecode.Substring(licensecode.Length - 15)
                    Else
                        msg += vbCrLf + vbCrLf + "License: " + licensecode.Substring(licensecode.Length - 10)
                    End If
                End If
            Else
                ' A stored code that did not clear demoversion is reported the same way as having
                ' no code.
                msg += vbCrLf + vbCrLf + "DEMO VERSION"
            End If
        Else
            msg += vbCrLf + vbCrLf + "DEMO VERSION"
        End If
        MessageBox.Show(msg, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonEdit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItemUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUnlock.Click
        Try
            ' InputBox returns an empty string on Cancel, so cancelling falls into the blank check
            ' below and nothing is written.
            Dim reg As String = InputBox("Please enter the Registration Code " + Chr(13) + Chr(10) + "(exact spelling, case-sensitive).", "Registration Code")
            ' The check uses the trimmed text, but the untrimmed entry is what gets stored,
            ' because codes are compared exactly.
            If reg.Trim <> "" Then
                Dim keyval As RegistryKey
                ' When the key already exists the code is written straight into it. The Else
                ' branch builds the key path first.
                keyval = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
                If Not keyval Is Nothing Then
                    keyval.SetValue("Lic", reg)
                    keyval.Close()
                Else
                    Dim key As RegistryKey
                    ' Opened writable so that the subkeys can be created beneath it.
                    key = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
                    keyval = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
                    If keyval Is Nothing Then

                        Dim key1 As RegistryKey
                        Dim key2 As RegistryKey
                        ' CreateSubKey opens the key if it already exists, so running this when
                        ' "Daldanor Inc" exists but "PDFX" does not is harmless.
                        key1 = key.CreateSubKey("Daldanor Inc")
                        ' Creating the key one level at a time yields the nested path that
                        ' Form1_Load opens.
                        key2 = key1.CreateSubKey("PDFX")
                        ' The creation handles are closed before reopening the full path for
                        ' writing.
                        key.Close()
                        key1.Close()
                        key2.Close()
                        ' Reopened by its full path with write access, the same way Form1_Load
                        ' opens it, so the value is stored where the next start will read it.
                        keyval = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
                        keyval.SetValue("Lic", reg)
                        keyval.Close()
                    End If
                End If
                ' Shown after any non-blank entry. The code is not validated here; that only
                ' happens through checklicense at the next load.
                MessageBox.Show("You need to restart the program now.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Registry access errors, such as missing permissions, end up here and nothing further
            ' is written.
            MessageBox.Show(ex.Message, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        Dim msg As String = "This option allows you to split multipage PDF files into serialized page files. "
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSplit.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            ' Same launch pattern, starting the splitting tool.
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDFSplit.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        Dim msg As String = "This option allows you to Convert traditional PDF files to PDF/A (Long-term Archive) and Fast Web View PDF formats. "
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonPDFA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPDFA.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            ' Same launch pattern, starting the PDF/A conversion tool.
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "PDF2PDFA.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        Dim msg As String = "This option allows you to visually mark up a PDF file with many markup options."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        Dim msg As String = "This option allows you to combine PDF files, to re-arrange and remove individual pages."
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAppend.Click
        Try
            Dim myprocess As New Process
            If demoversion = True Then
                myprocess.StartInfo.Arguments = "!EX4PrTd"
            Else
                myprocess.StartInfo.Arguments = "!EX4PrT"
            End If
            ' Same launch pattern, starting the append tool.
            myprocess.StartInfo.FileName = Application.StartupPath + IO.Path.DirectorySeparatorChar + "AppendPDF2005.exe"
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonCommandline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCommandline.Click
        Try
            Dim myprocess As New Process
            ' Opens the command-line help PDF the same way the Help menu item opens its file,
            ' including the xdg-open route on Unix.
            myprocess.StartInfo.FileName = Application.StartupPath + "\Help_LanroFenCommandline.pdf"
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' Quoted for the same reason as the Help menu path, so that spaces in the folder
                ' name stay within one argument.
                myprocess.StartInfo.Arguments = """" + Application.StartupPath + System.IO.Path.DirectorySeparatorChar + "Help_LanroFenCommandline.pdf"""
                myprocess.StartInfo.FileName = "xdg-open"
            End If
            myprocess.Start()
            myprocess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
