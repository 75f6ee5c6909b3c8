' Converts an image or PDF file named on the command line into TIFF, PDF, PNG, GIF, JPEG or BMP,
' and opens Form1 instead when no arguments are given. run parses semicolon-separated key=value
' options into module fields, checks the paths and the overwrite, append and serialization rules,
' then routes by source type. TIFF pages are loaded into vimage, PDF pages are rendered with
' PDFRender4NET and copied into vimage by createvimage, and other images are read with
' System.Drawing. The routines share state through module fields such as bmp, vimage, sourcebits,
' Tiffcompression, nrpages and currentpage: one step writes them and the next reads them, so call
' order matters. Each handled outcome sets excode and calls closingprogram, and failures are also
' reported through writelogfile.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET
Imports System.Drawing.Imaging
Imports System.Drawing

Module ModuleStart

    Private sourcefile As String = "" ' Path to source file
    Private destfile As String = "" ' Path to destination file
    Private result As Boolean = False
    ''' <summary>
    ''' Lower-cased extensions, dot included, that the routines below compare against to choose
    ''' input handling and output format.
    ''' </summary>
    Private ext_source As String ' File extension of source file
    Private ext_dest As String ' File extension of destination file
    ''' <summary>
    ''' Working bitmap handed from one step to the next. createvimage and createvimage_1bit dispose
    ''' it, so code that needs a Bitmap after them rebuilds it from vimage.hBitmap.
    ''' </summary>
    Private bmp As Drawing.Bitmap
    ''' <summary>
    ''' Page count of the current source, set from the TIFF page info, the PDF page count or
    ''' serializepdf. The multi-page routines use it as their loop bound.
    ''' </summary>
    Private nrpages As Integer
    Private origresolutionx As Integer
    Private origresolutiony As Integer
    ''' <summary>
    ''' Bit depth of the image now in vimage. It is 24 after createvimage, 1 after a 1-bit
    ''' conversion and 8 after Reduce8bit, and later steps branch on it.
    ''' </summary>
    Private sourcebits As Integer
    ''' <summary>
    ''' ow=1 and ow=2 both set overwrite. Only ow=1 sets serialoverwrite, which alone lets numbered
    ''' per-page image files replace existing ones.
    ''' </summary>
    Private overwrite As Boolean
    Private serialoverwrite As Boolean
    ''' <summary>
    ''' False only after err=0; writelogfile then logs without showing a message box.
    ''' </summary>
    Private errmessage As Boolean
    Private sourcewidth As Integer
    Private sourceheight As Integer
    ''' <summary>
    ''' First digit of a tiff= value above 9, or the whole value otherwise, 24 included; 0 keeps the
    ''' source's compression. The TIFF routines rewrite a 3 as 5 in this field itself, so the change
    ''' holds for every later page.
    ''' </summary>
    Private Tiffcompression As Integer
    Private sourceresolutionx As Integer
    Private sourceresolutiony As Integer
    ''' <summary>
    ''' Zero-based page being processed; writelogfile reads it to add a page line to error reports.
    ''' </summary>
    Private currentpage As Integer
    ''' <summary>
    ''' Format the source bitmap was read in; savepdf checks it for JPEG.
    ''' </summary>
    Private rawformat As System.Drawing.Imaging.ImageFormat
    Private resp As String
    ''' <summary>
    ''' Result of the command-line run, set just before each closingprogram call: 0 on success, and
    ''' 102 to 107, 200 or 300 for the failures detected in run.
    ''' </summary>
    Public excode As Integer
    Public licensecode As String
    Public demoversion As Boolean
    Public cmd As String
    ''' <summary>
    ''' Set only by ow=2. New pages are then added to an existing TIFF or PDF destination instead of
    ''' replacing it.
    ''' </summary>
    Public append As Boolean
    ''' <summary>
    ''' Render resolution in dpi for PDF pages, from res=. A value of 0, which any value under 10
    ''' becomes, selects the default of 300.
    ''' </summary>
    Public res As Integer
    ''' <summary>
    ''' Digits after the first of a tiff= value above 9 other than 24. Values 1, 2 and 3 add flag
    ''' bits to the TIFF save code; any other non-zero value falls back to code 81.
    ''' </summary>
    Public fillorder As Integer = 0
    ''' <summary>
    ''' From width=. When above 0, the PDF render resolution is scaled so a page's pixel width
    ''' becomes the render resolution times this value.
    ''' </summary>
    Public fixedwidth As Single
    ''' <summary>
    ''' Rendering handle for a PDF source, opened in run and used by both PDF page routines.
    ''' </summary>
    Dim pdfrender As O2S.Components.PDFRender4NET.PDFFile
    ''' <summary>
    ''' Both declarations map to RtlMoveMemory, which copies cnt bytes from src to des. The caller
    ''' must make sure that many bytes are readable at src and writable at des.
    ''' </summary>
    Declare Sub CopyData Lib "kernel32" Alias "RtlMoveMemory" (ByVal des As IntPtr, ByVal src As IntPtr, ByVal cnt As Int32)
    Declare Sub CopyBitmaptoVicImage Lib "kernel32" Alias "RtlMoveMemory" (ByVal des As IntPtr, ByVal src As IntPtr, ByVal cnt As Int32)

    ''' <summary>
    ''' Joins every argument after the program path into cmd, each followed by a space, so options
    ''' split across arguments still reach run as one string.
    ''' </summary>
    Public Sub main()
        Dim c As Integer
        Dim arg As String


        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim args() As String = System.Environment.GetCommandLineArgs
        For Each arg In args
            If c > 0 Then cmd = cmd & arg + " "
            c = c + 1
        Next

        ' licensecode has not been read yet at this point, so checklicense leaves demoversion
        ' True. run reads the stored code and checks it again.
        demoversion = True
        checklicense()

        If cmd <> "" Then
            If cmd.Trim = "" Then cmd = cmd.Trim
            run()
        Else
            Application.Run(New Form1())
        End If

    End Sub

    ''' <summary>
    ''' Drives one conversion: it fills the module fields from cmd, checks paths and the overwrite,
    ''' append and serialization rules, then picks the PDF-to-PDF, TIFF, PDF or bitmap route by
    ''' extension and header. Each failure logs a message, sets excode, calls closingprogram and
    ''' leaves; the success paths call closingprogram with excode 0.
    ''' </summary>
    Public Sub run()

        Dim par(), e As String
        Dim i As Integer
        Dim newdestfile As Boolean
        Dim rv As Integer
        Dim sublstr As String
        Dim tiffheader As Boolean
        Dim ow, tiff, errpar As String
        Dim NumBytesRead As Integer
        Dim fStream As FileStream
        Dim binRead As BinaryReader
        Dim fileheader As String

        errmessage = True
        overwrite = False
        append = False

        'Remove empty parameters i.e. blank between '=' and ';'
        cmd = cmd & ";"
        ' The appended ';' lets a blank value at the end be caught too: 'in=a.tif;out=' becomes
        ' 'in=a.tif;out=;', which holds '=;' and gives excode 102. 'out= ' followed by the space
        ' main adds is not caught here, but the Trim below leaves destfile empty, which gives 104.
        If cmd.IndexOf("=;") > -1 Then
            writelogfile(sourcefile, "Syntax error:  One or more command elements are blank.")
            excode = 102
            closingprogram()
            Exit Sub
        End If

        ' The stored code is read from the current user's registry. With no key, licensecode stays
        ' Nothing, which VB compares equal to an empty string, so checklicense is skipped and demo
        ' mode stays on.
        Dim key2 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\PDFX", True)
        If key2 IsNot Nothing Then
            licensecode = key2.GetValue("Lic", "")
            key2.Close()
        End If
        demoversion = True
        If licensecode <> "" Then checklicense()

        'Parse command line parameters
        par = cmd.Split(";"c)

        Try
            ' Loop through all parameters in command line

            For i = 0 To par.GetUpperBound(0)

                ' Option names are matched without regard to case. An entry with an unknown name,
                ' or without '=', is ignored.
                e = par(i).Trim

                If e.StartsWith("in=", StringComparison.CurrentCultureIgnoreCase) Then
                    sourcefile = e.Substring(3).Trim 'Update source file location

                ElseIf e.StartsWith("out=", StringComparison.CurrentCultureIgnoreCase) Then
                    destfile = e.Substring(4).Trim 'Update destination file location

                ElseIf e.StartsWith("ow=", StringComparison.CurrentCultureIgnoreCase) Then
                    ' Values other than 1 and 2 leave overwrite, append and serialoverwrite False.
                    ow = e.Substring(3)
                    If (ow <> "") Then ow = ow.Trim
                    If ow = "1" Then
                        overwrite = True
                        append = False
                        serialoverwrite = True
                    ElseIf ow = "2" Then
                        overwrite = True
                        append = True
                        serialoverwrite = False
                    End If

                ElseIf e.StartsWith("tiff=", StringComparison.CurrentCultureIgnoreCase) Then
                    tiff = e.Substring(5)
                    If tiff <> "" Then
                        tiff = tiff.Trim
                        Tiffcompression = Val(tiff)
                    End If
                    ' A value above 9 other than 24 is split into digits: 'tiff=52' gives
                    ' Tiffcompression 5 and fillorder 2, and 'tiff=41' gives 4 and 1. Option
                    ' Strict Off lets the substrings convert back to integers. An empty value
                    ' leaves Tiffcompression at its earlier value.
                    If Tiffcompression <> 24 Then
                        If Tiffcompression > 9 Then
                            fillorder = Tiffcompression.ToString.Substring(1)
                            Tiffcompression = Tiffcompression.ToString.Substring(0, 1)
                        End If
                    End If

                ElseIf e.StartsWith("err=", StringComparison.CurrentCultureIgnoreCase) Then
                    ' Only the exact value 0 turns the message boxes off; errmessage was set True
                    ' at the start of run.
                    errpar = e.Substring(4)
                    If (errpar <> "") Then errpar = errpar.Trim
                    If (errpar = "0") Then errmessage = False

                ElseIf e.StartsWith("res=", StringComparison.CurrentCultureIgnoreCase) Then
                    sublstr = e.Substring(4)
                    ' Val reads the leading number, so 'res=200dpi' gives 200. Results under 10
                    ' are cleared to 0, which the PDF routines treat as 300.
                    If sublstr <> "" Then res = Val(sublstr)
                    If res < 10 Then res = 0

                ElseIf e.StartsWith("width=", StringComparison.CurrentCultureIgnoreCase) Then
                    sublstr = e.Substring(6)
                    If sublstr <> "" Then fixedwidth = Val(sublstr)

                End If

            Next

        Catch ex As Exception ' Syntax error 
            writelogfile(sourcefile, "Syntax error in commandline.")
            excode = 102
            closingprogram()
            Exit Sub
        End Try


        If sourcefile = "" Then
            writelogfile(sourcefile, "Incorrect command: Source file is missing.")
            excode = 103
            closingprogram()
            Exit Sub
        End If

        If destfile = "" Then
            writelogfile(sourcefile, "Incorrect command: Destination file is missing.")
            excode = 104
            closingprogram()
            Exit Sub
        End If

        If Not File.Exists(sourcefile) Then 'Source file does not exist
            writelogfile(sourcefile, "Source file does not exist.")
            excode = 105
            closingprogram()
            Exit Sub
        End If

        newdestfile = False
        ' A '[+' anywhere in the destination marks serialized output, where serialize turns the
        ' bracketed number into one file name per page.
        If destfile.IndexOf("[+") > -1 Then newdestfile = True

        ' Without ow=1 or ow=2, an existing destination is refused before any work is done.
        ' Numbered names are checked again per page later.
        If Not overwrite Then
            If File.Exists(destfile) Then
                writelogfile(sourcefile, "Output file already exists. No overwrite.  " + _
                    "To allow overwrite or append set the 'ow=' property; see user guide.")
                excode = 300
                closingprogram()
                Exit Sub
            End If
        End If

        ' Serialized output writes one file per page, so there is no single file to append to.
        If append Then
            If newdestfile Then
                writelogfile(sourcefile, "Append option not available for serialization.")
                excode = 300
                closingprogram()
                Exit Sub
            End If
        End If

        ' Lower-casing makes all later extension tests case-insensitive. '.tiff' and '.jpeg' are
        ' not in the source list below, so they take the header check.
        ext_source = System.IO.Path.GetExtension(sourcefile).ToLower 'Get source extension
        ext_dest = System.IO.Path.GetExtension(destfile).ToLower 'Get dest extension


        ' PDF to PDF never re-renders. It either splits the source into numbered files or, with
        ' ow=2, appends it.
        If ext_source = ".pdf" And ext_dest = ".pdf" Then ' PDF to PDF, only serialize or append

            If newdestfile Then
                ' Any value other than 1 and 2, the success value -1 included, falls through to
                ' excode 0.
                rv = serializepdf(sourcefile, destfile, overwrite)
                If rv = 1 Then
                    writelogfile(sourcefile, "Overwrite not allowed for Serialization.")
                    excode = 300
                    closingprogram()
                    Exit Sub
                ElseIf rv = 2 Then
                    writelogfile(sourcefile, "Error serializing.")
                    excode = 300
                    closingprogram()
                    Exit Sub
                End If
                excode = 0
                closingprogram()


            Else ' Append PDF
                If append Then
                    ' The destination is passed as both the first input and the output, so its
                    ' existing pages come first and the source's pages follow.
                    If Not appendpdf(destfile, sourcefile, destfile) Then
                        writelogfile(sourcefile, "Append PDF failed.")
                        excode = 106
                        closingprogram()
                        Exit Sub
                    End If
                    excode = 0
                    closingprogram()
                    Exit Sub
                Else
                    writelogfile(sourcefile, "PDF-to-PDF not allowed (except append or serialize).")
                    excode = 106
                    closingprogram()
                    Exit Sub
                End If

            End If

        Else

            tiffheader = False
            ' Sources with any other extension, ".tiff" among them, have their first three bytes
            ' compared with "II*", the start of a little-endian TIFF header. A match sends them
            ' through the TIFF branch via tiffheader.
            If ext_source <> ".tif" And ext_source <> ".pdf" And ext_source <> ".png" _
             And ext_source <> ".gif" And ext_source <> ".jpg" And ext_source <> ".bmp" Then

                ' Only the first three bytes are read, as characters. A big-endian TIFF starts
                ' with 'MM', so it fails the match and goes to the System.Drawing route.
                fStream = New FileStream(sourcefile, FileMode.Open, FileAccess.Read)
                binRead = New BinaryReader(fStream, System.Text.Encoding.ASCII)

                NumBytesRead = 0
                fileheader = ""
                For NumBytesRead = 0 To 2
                    fileheader = fileheader & Strings.ChrW(binRead.Read)
                Next NumBytesRead
                fStream.Close()
                binRead.Close()

                If fileheader = "II*" Then tiffheader = True
            End If

            ' If append is set, output file NOT a TIFF, and serialzation is false
            If append Then
                ' These checks run only when the destination exists, is not serialized and has an
                ' extension other than .tif or .pdf.
                If File.Exists(destfile) And Not newdestfile And _
                    ext_dest <> ".tif" And ext_dest <> ".pdf" Then


                    ' Append only support by TIFF or PDF

                    If ext_dest = ".png" Or ext_dest = ".gif" Or ext_dest = ".jpg" _
                 Or ext_dest = ".bmp" Then
                        writelogfile(sourcefile, "Append only supported for TIFF and PDF files.")
                        excode = 300
                        closingprogram()
                        Exit Sub
                    Else

                        ' A destination with an unlisted extension is accepted for append only
                        ' when its own first three bytes are 'II*'.
                        fStream = New FileStream(destfile, FileMode.Open, FileAccess.Read)
                        binRead = New BinaryReader(fStream, System.Text.Encoding.ASCII)

                        NumBytesRead = 0
                        fileheader = ""
                        For NumBytesRead = 0 To 2
                            fileheader = fileheader & Strings.ChrW(binRead.Read)
                        Next NumBytesRead
                        fStream.Close()
                        binRead.Close()

                        If fileheader <> "II*" Then
                            ' Output file is not a TIFF
                            writelogfile(sourcefile, "Append only supported for TIFF and PDF files.")
                            excode = 300
                            closingprogram()
                            Exit Sub
                        End If
                    End If
                End If

                ' Append of non-PDF to PDF not supported
                If ext_dest = ".pdf" And ext_source <> ".pdf" Then
                    writelogfile(sourcefile, "Append of non-PDF to PDF not supported.")
                    excode = 300
                    closingprogram()
                    Exit Sub
                End If


            End If

            ' TIFF Source
            If ext_source = ".tif" Or tiffheader = True Then
                ' TIFF Source file

                If vimage.buffwidth <> 0 Then freeimage(vimage)

                ' Get page information for 1st TIFF image, to find # of frames
                rcode = tiffgetpageinfo(sourcefile, nrpages, arr, 1)

                ' Cannot open file 
                If rcode <> NO_ERROR Then
                    writelogfile(sourcefile, "Cannot open file.")
                    excode = 107
                    closingprogram()
                    Exit Sub
                End If

                ' Single page TIFFs

                If nrpages < 2 And Not append Then


                    ' A single-page source goes through processsinglepageTiff only when not
                    ' appending. An append, even of one page, takes the multi-page route, which
                    ' adds its first page with savetifpage.
                    resp = processsinglepageTiff(sourcefile, destfile)
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If

                Else
                    ' The paths are compared case-insensitively. When they name the same file, the
                    ' source is copied to a temporary file and read from there while the
                    ' destination is rewritten. On failure that copy is put back over the
                    ' original, and the temporary file is deleted either way.
                    If sourcefile.ToLower = destfile.ToLower Then
                        Dim tmpfile As String = System.IO.Path.GetTempFileName
                        ' GetTempFileName creates an empty file, and File.Copy does not overwrite,
                        ' so the file is deleted before copying.
                        If System.IO.File.Exists(tmpfile) Then System.IO.File.Delete(tmpfile)
                        System.IO.File.Copy(sourcefile, tmpfile)
                        System.Windows.Forms.Application.DoEvents()
                        resp = processmultipageTiff(tmpfile, destfile)
                        If resp <> "" Then
                            If System.IO.File.Exists(sourcefile) Then
                                System.IO.File.Delete(sourcefile)
                                System.Windows.Forms.Application.DoEvents()
                                System.IO.File.Copy(tmpfile, sourcefile)
                            End If
                        End If
                        System.IO.File.Delete(tmpfile)
                    Else
                        resp = processmultipageTiff(sourcefile, destfile)
                    End If
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If
                End If
                sourceresolutionx = tdataex.xres
                sourceresolutiony = tdataex.yres

                ' PDF Source 
            ElseIf ext_source = ".pdf" Then

                Try ' Open PDF file
                    ' Any exception from opening the file or reading its page count ends the run
                    ' with excode 107.
                    pdfrender = O2S.Components.PDFRender4NET.PDFFile.Open(sourcefile)
                    pdfrender.SerialNumber = "YOUR-PDFRENDER4NET-SERIAL"

                    ' Number of pages in PDF source
                    nrpages = pdfrender.PageCount

                Catch ex As Exception ' Cannot open PDF file
                    writelogfile(sourcefile, "Cannot open PDF File. Make sure the file is not encrypted.")
                    excode = 107
                    closingprogram()
                    Exit Sub
                End Try

                ' Single page PDF 
                If nrpages < 2 Then

                    resp = processsinglepagePDF(sourcefile, destfile)
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If

                Else ' Multi-page PDF
                    resp = processmultipagePDF(sourcefile, destfile)
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If
                End If


                ' BMP, GIF, PNG or JPG Source

            Else

                ' Convert Source file to VB BMP
                Try
                    bmp = New Drawing.Bitmap(sourcefile)
                    ' libgdiplus reads no resolution from BMP and some JPEG files and gives 0 dpi,
                    ' where GDI+ gives 96; the page size below divides by it.
                    If bmp.HorizontalResolution = 0 Or bmp.VerticalResolution = 0 Then bmp.SetResolution(96, 96)


                Catch ex As Exception ' Cannot open file.
                    writelogfile(sourcefile, "Cannot open file.")
                    excode = 107
                    closingprogram()
                    Exit Sub
                End Try

                ' Collect image information
                rawformat = bmp.RawFormat
                sourcewidth = bmp.Width
                sourceheight = bmp.Height
                origresolutionx = bmp.HorizontalResolution
                origresolutiony = bmp.VerticalResolution

                ' Convert other to PDF
                If ext_dest = ".pdf" Then
                    ' savepdf reads bmp and rawformat from the module fields set above; only the
                    ' destination path is passed.
                    resp = savepdf(destfile)
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If
                Else
                    ' Convert other to other (BMP, GIF, PNG, TIF, JPG)

                    resp = savebitmap(destfile)
                    If resp <> "" Then
                        writelogfile(sourcefile, resp)
                        excode = 200
                        closingprogram()
                        Exit Sub
                    End If
                End If
            End If

            ' Reached only when the chosen route returned an empty message, meaning success.
            excode = 0

            closingprogram()

        End If

    End Sub
    ''' <summary>
    ''' Shows StatusForm with Application.Run, which blocks until the form closes. run returns
    ''' straight after each call, so the form is the last step of a command-line conversion.
    ''' </summary>
    Public Function closingprogram() As Boolean

        Application.Run(New StatusForm)

    End Function


    ''' <summary>
    ''' Writes bmp to destfile in the format named by the module's ext_dest, not by destfile's own
    ''' extension. Extensions it does not list are written as PNG. Returns '' on success or a
    ''' message starting with 'SaveBitmap'.
    ''' </summary>
    Public Function savebitmap(ByVal destfile As String) As String

        Try

            If ext_dest = ".bmp" Then
                bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Bmp)
            ElseIf ext_dest = ".gif" Then
                bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Gif)
            ElseIf ext_dest = ".png" Then
                bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Png)
            ElseIf ext_dest = ".jpg" Or ext_dest = ".jpeg" Then
                bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Jpeg)
            ElseIf ext_dest = ".tif" Or ext_dest = ".tiff" Then
                ' Code 0 lets GDI+ write the TIFF unless appending. Any other code, and an append, goes
                ' through createvimage, which disposes bmp, and then through processsinglepageOther.
                If Tiffcompression = 0 And Not append Then
                    ' libgdiplus writes no indexed bitmap as TIFF, so such a bitmap is saved from a
                    ' 24-bit copy.
                    If (bmp.PixelFormat And Imaging.PixelFormat.Indexed) <> 0 Then
                        Dim copy As New Drawing.Bitmap(bmp.Width, bmp.Height, Imaging.PixelFormat.Format24bppRgb)
                        Drawing.Graphics.FromImage(copy).DrawImage(bmp, 0, 0, bmp.Width, bmp.Height)
                        bmp = copy
                    End If
                    bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Tiff)
                Else
                    ' createvimage also sets bmp to Nothing, so bmp can't be used after this
                    ' branch. processsinglepageOther gets the module's sourcefile and this
                    ' method's destfile parameter.
                    createvimage()
                    resp = processsinglepageOther(sourcefile, destfile)
                    If resp <> "" Then Return "SaveBitmap " & resp
                End If
            Else
                bmp.Save(destfile, System.Drawing.Imaging.ImageFormat.Png)
            End If
            Return ""

        Catch ex As Exception
            Return "SaveBitmap"
        End Try

    End Function
    ''' <summary>
    ''' Builds a one-page PDF from bmp. The page is sized in points from the pixel size and
    ''' resolution, and the bitmap is written to a temporary file that is drawn over the whole page.
    ''' Returns '', 'SavePDF1' or 'SavePDF2'.
    ''' </summary>
    Public Function savepdf(ByVal destfile As String) As String
        Dim Doc As PDFDocument
        Dim tmppngfile As String = System.IO.Path.GetTempPath + Path.DirectorySeparatorChar + "temp.tmp"

        Try
            Doc = New PDFDocument()

            Doc.SerialNumber = "YOUR-PDF4NET-SERIAL"

            Dim page As O2S.Components.PDF4NET.PDFPage = Doc.AddPage
            ' Page size is pixels / dpi × 72 points; 2550 × 3300 pixels at 300 dpi give 612 × 792.
            ' When the resolutions differ by more than 9 dpi, the lower-resolution axis is first
            ' stretched to match, then both are divided by the horizontal resolution: 1728 × 1100
            ' at 200 × 100 dpi becomes 1728 × 2200, then 622.08 × 792.
            If Math.Abs(bmp.HorizontalResolution - bmp.VerticalResolution) > 9 Then
                If bmp.HorizontalResolution > bmp.VerticalResolution Then
                    page.Width = bmp.Width
                    page.Height = bmp.Height * bmp.HorizontalResolution / bmp.VerticalResolution
                Else
                    page.Width = bmp.Width * bmp.VerticalResolution / bmp.HorizontalResolution
                    page.Height = bmp.Height
                End If
                page.Width = page.Width / bmp.HorizontalResolution * 72
                page.Height = page.Height / bmp.HorizontalResolution * 72
            Else
                page.Width = bmp.Width / bmp.HorizontalResolution * 72
                page.Height = bmp.Height / bmp.VerticalResolution * 72
            End If


            ' JPEG sources stay JPEG in the temporary file; every other source is written there as
            ' PNG, whatever the file's name.
            If (rawformat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg)) Then
                bmp.Save(tmppngfile, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                bmp.Save(tmppngfile, Drawing.Imaging.ImageFormat.Png)
            End If

            System.Windows.Forms.Application.DoEvents()
            ' DrawImage reads the image from the temporary file's path. It stretches the image to
            ' the full page without keeping the aspect ratio, and the page size computed above
            ' already matches it.
            page.Canvas.DrawImage(tmppngfile, 0, 0, page.Width, page.Height, 0, O2S.Components.PDF4NET.Graphics.Shapes.PDFKeepAspectRatio.No, 0)
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Return "SavePDF1"
        End Try

        Try
            Doc.Save(destfile)
        Catch ex As Exception
            Return "SavePDF2"
        End Try

        ' Errors while disposing or deleting the temporary file are ignored, since the PDF has
        ' already been saved.
        Try
            If Not Doc Is Nothing Then
                Doc.Dispose()
                Doc = Nothing
                If (System.IO.File.Exists(tmppngfile)) Then System.IO.File.Delete(tmppngfile)
            End If
        Catch ex As Exception
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Converts each page of a TIFF source in turn. Each page is loaded into vimage and given a
    ''' save code from Tiffcompression. It is then added to a TIFF destination, collected in a
    ''' temporary TIFF for PDF output, or saved as its own image file. Returns '' or a message
    ''' naming the failing step.
    ''' </summary>
    Public Function processmultipageTiff(ByVal source As String, ByVal dest As String) As String

        ' Colllect data about the source image

        Dim imagecompression As Integer
        Dim pagesuffix As String
        Dim dn As String
        Dim destn As String
        Dim tmptiff As String = ""
        Dim i As Integer
        Dim newdestfile As Boolean
        ' destn keeps the original template, because dest is replaced by the numbered name on each
        ' page.
        destn = dest
        newdestfile = False

        ' tmptiff collects the pages when the output is PDF (other outputs take no temp file).
        ' convertTiff2PDF deletes it after use, so with numbered PDF output each page recreates it
        ' with savetif and is converted on its own.
        If ext_dest = ".pdf" Then tmptiff = Path.GetTempFileName

        For i = 0 To nrpages - 1

            ' Show demo message first
            If demoversion Then If i = 0 Then showdemomessage()

            ' Enable serialization
            If destn.IndexOf("[+") > -1 Then
                dest = serialize(destn, i)

                ' This check uses overwrite, while the per-page image files below check
                ' serialoverwrite.
                If Not overwrite Then
                    If System.IO.File.Exists(dest) Then
                        Return "Error Serialization.  Destination file name already exists. "
                    End If
                End If

                ' Once set, newdestfile stays True for the rest of the loop, so every page starts
                ' its own file.
                newdestfile = True
                If dest = "error" Then
                    Return "Error Serialization "
                End If
            End If

            currentpage = i

            ' The page-info call, the buffer allocation and the load each set rcode, but only the
            ' load's result is checked. That check comes after the page's size, resolution and bit
            ' depth have been copied into the module fields.
            rcode = tiffinfopagebyindexex(source, tdataex, i)

            If vimage.buffwidth <> 0 Then freeimage(vimage)
            rcode = allocimage(vimage, tdataex.width, tdataex.length, tdataex.vbitcount)
            rcode = loadtifpagebyindex(source, vimage, i)

            sourcewidth = tdataex.width
            sourceheight = tdataex.length
            origresolutionx = tdataex.xres
            origresolutiony = tdataex.yres
            sourcebits = tdataex.vbitcount

            If rcode <> NO_ERROR Then Return "ProcessMultiTiff1"

            ' Save-code mapping. Code 0 keeps the page's own compression, with 32773 mapped to 82
            ' and 0 to 81. Codes 1 to 5 (3 becomes 5) first reduce deeper pages to 1 bit, then 5
            ' gives 85, 1 gives 81, and 2 or 4 give 84. Code 6 gives 86, 8 reduces 24-bit pages to
            ' 8 bits with 81, and anything else gives 81.
            If Tiffcompression = 0 Then ' If Compression set to the same as source
                imagecompression = tdataex.comp
                If imagecompression = 32773 Then imagecompression = 82
                If imagecompression = 0 Then imagecompression = 81
            Else

                If Tiffcompression = 3 Then Tiffcompression = 5

                If Tiffcompression < 6 Then
                    ' If compression is NOT the same as the source then if source file
                    ' has more than 1-bit, change to 1-bit.
                    If sourcebits > 1 Then
                        ' createvimage_1bit replaces vimage with a 1-bit image, so sourcebits is
                        ' set to match.
                        resp = createvimage_1bit()
                        If resp <> "" Then Return "ProcessMultiTiff2 " & resp
                        sourcebits = 1
                    End If
                    If Tiffcompression = 5 Then
                        imagecompression = 85
                    ElseIf Tiffcompression = 1 Then
                        imagecompression = 81
                    Else
                        imagecompression = 84
                    End If
                ElseIf Tiffcompression = 6 Then
                    imagecompression = 86
                ElseIf Tiffcompression = 8 Then
                    ' Reduce8bit leaves pages below 24 bits unchanged.
                    resp = Reduce8bit()
                    If resp <> "" Then Return "ProcessSingleOther3 " & resp
                    imagecompression = 81
                Else
                    imagecompression = 81
                End If
            End If

            ' Save the multipage Tiff image

            If ext_dest = ".tif" Or ext_dest = ".tiff" Then

                ' With a fill order and a code from 1 to 5, the save code becomes the compression
                ' digit plus flag bits: tiff=52 gives 5 Or 16 Or 32 Or 64 = 117, tiff=53 gives 5
                ' Or 96 = 101, and tiff=51 gives 69. Any other fill order gives 81. A tiff=32 has
                ' become 5 by now, so it also gives 117.
                If fillorder > 0 And Tiffcompression < 6 And Tiffcompression > 0 Then
                    If fillorder = 2 Then
                        imagecompression = Tiffcompression Or 16 Or 32 Or 64
                    ElseIf fillorder = 3 Then
                        imagecompression = Tiffcompression Or 32 Or 64
                    ElseIf fillorder = 1 Then
                        imagecompression = Tiffcompression Or 64
                    Else
                        imagecompression = 81
                    End If
                End If
                tiffsetxyresolution(origresolutionx, origresolutiony, 2)
                ' The first page starts a new file unless appending, and every serialized page
                ' starts its own file; all other pages are added to dest. A BAD_CMP result is
                ' retried once with code 81.
                If (i = 0 And Not append) Or newdestfile Then
                    rcode = savetif(dest, vimage, imagecompression)

                    If rcode = BAD_CMP Then rcode = savetif(dest, vimage, 81)


                Else
                    rcode = savetifpage(dest, vimage, imagecompression, 0)
                    If rcode = BAD_CMP Then rcode = savetifpage(dest, vimage, 81, 0)


                End If
                If rcode <> NO_ERROR Then Return "ProcessMultiTiffSave1"



            ElseIf ext_dest = ".pdf" Then
                tiffsetxyresolution(origresolutionx, origresolutiony, 2)
                ' Pages are gathered in tmptiff the same way, except that append does not apply:
                ' the first page always starts the temporary file.
                If i = 0 Or newdestfile Then
                    rcode = savetif(tmptiff, vimage, imagecompression)
                    If rcode = BAD_CMP Then rcode = savetif(tmptiff, vimage, 81)

                Else
                    rcode = savetifpage(tmptiff, vimage, imagecompression, 0)
                    If rcode = BAD_CMP Then rcode = savetifpage(tmptiff, vimage, 81, 0)


                End If
                If rcode <> NO_ERROR Then Return "ProcessMultiTiffSave2"

                ' Convert Multiple pages to PDF
                If newdestfile Then
                    If System.IO.File.Exists(tmptiff) Then
                        resp = convertTiff2PDF(tmptiff, dest)
                        If resp <> "" Then Return "ProcessMultiTiffSavePDF1 "
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        Return "ProcessMultiTiffSavePDF2"
                    End If
                End If

            Else ' Other
                ' bmp is rebuilt from vimage's hBitmap for savebitmap and disposed right after
                ' each page.
                bmp = Drawing.Bitmap.FromHbitmap(vimage.hBitmap)
                bmp.SetResolution(origresolutionx, origresolutiony)

                pagesuffix = ""
                If Not newdestfile Then
                    ' Unserialized pages get a five-digit page number: index 0 gives '_00001' and
                    ' index 11 gives '_00012', so out.png becomes out_00001.png, out_00002.png and
                    ' so on.
                    pagesuffix = "_" & (100000 + i + 1).ToString.Substring(1)
                End If
                dn = Path.GetDirectoryName(dest) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(dest) & pagesuffix & ext_dest
                If (pagesuffix <> "" Or newdestfile) Then
                    ' Page files may replace existing ones only with ow=1, which alone sets
                    ' serialoverwrite.
                    If File.Exists(dn) Then If Not serialoverwrite Then Return "Serialization: Overwrite option not set."
                End If
                resp = savebitmap(dn)
                bmp.Dispose()
                If resp <> "" Then Return "ProcessMultiTiffSave3"

            End If

        Next i


        ' Convert Multiple pages to PDF
        If ext_dest = ".pdf" And Not newdestfile Then
            If System.IO.File.Exists(tmptiff) Then
                resp = convertTiff2PDF(tmptiff, dest)
                If resp <> "" Then Return "ProcessMultiTiffSavePDF1 "
                System.Windows.Forms.Application.DoEvents()
            Else
                Return "ProcessMultiTiffSavePDF2"
            End If
        End If

        Return ""

    End Function
    ''' <summary>
    ''' Converts a one-page TIFF. It loads page 0 into vimage and picks a save code as
    ''' processmultipageTiff does. It then writes a TIFF, writes a temporary TIFF and converts it to
    ''' PDF, or saves an image file through savebitmap.
    ''' </summary>
    Public Function processsinglepageTiff(ByVal source As String, ByVal dest As String) As String

        ' Show demo message first
        If demoversion Then showdemomessage()

        Dim imagecompression As Integer
        Dim tmpfile As String = ""

        ' A serialized name is resolved with page 0, so the template number is kept:
        ' 'scan[+0007].tif' becomes 'scan0007.tif'.
        If dest.IndexOf("[+") > -1 Then
            dest = serialize(dest, 0)
            If dest = "error" Then Return "Error Serialization "
        End If


        rcode = tiffinfopagebyindexex(source, tdataex, 0)


        If vimage.buffwidth <> 0 Then freeimage(vimage)
        rcode = allocimage(vimage, tdataex.width, tdataex.length, tdataex.vbitcount)
        rcode = loadtifpagebyindex(sourcefile, vimage, 0)

        origresolutionx = tdataex.xres
        origresolutiony = tdataex.yres
        sourcewidth = tdataex.width
        sourceheight = tdataex.length
        sourcebits = tdataex.vbitcount

        If rcode <> NO_ERROR Then Return "ProcessSingleTiff1"

        If Tiffcompression = 0 Then ' If Compression set to the same as source
            imagecompression = tdataex.comp
            If imagecompression = 32773 Then imagecompression = 82
            If imagecompression = 0 Then imagecompression = 81
        Else
            If Tiffcompression = 3 Then Tiffcompression = 5
            If Tiffcompression < 6 Then
                If sourcebits > 1 Then
                    resp = createvimage_1bit()
                    If resp <> "" Then Return "ProcessMultiTiff2 " & resp
                    sourcebits = 1
                End If
                If Tiffcompression = 5 Then
                    imagecompression = 85
                ElseIf Tiffcompression = 1 Then
                    imagecompression = 81
                Else
                    imagecompression = 84
                End If
            ElseIf Tiffcompression = 6 Then
                imagecompression = 86
            ElseIf Tiffcompression = 8 Then
                resp = Reduce8bit()
                If resp <> "" Then Return "ProcessSingleOther3 " & resp
                imagecompression = 81
            Else
                imagecompression = 81
            End If
        End If

        ' Save the single page Tiff image

        If ext_dest = ".tif" Or ext_dest = ".tiff" Then
            If fillorder > 0 And Tiffcompression < 6 And Tiffcompression > 0 Then
                If fillorder = 2 Then
                    imagecompression = Tiffcompression Or 16 Or 32 Or 64
                ElseIf fillorder = 3 Then
                    imagecompression = Tiffcompression Or 32 Or 64
                ElseIf fillorder = 1 Then
                    imagecompression = Tiffcompression Or 64
                Else
                    imagecompression = 81
                End If
            End If

            tiffsetxyresolution(origresolutionx, origresolutiony, 2)
            ' Writing over the source goes through a temporary file. The original is deleted and
            ' replaced only after the new TIFF has saved, so a failed save leaves it in place.
            If source.ToLower = dest.ToLower Then
                tmpfile = Path.GetTempFileName

                rcode = savetif(tmpfile, vimage, imagecompression)
                If rcode = BAD_CMP Then rcode = savetif(tmpfile, vimage, 81)
                If rcode <> NO_ERROR Then Return "ProcessSingleTiffSave2"
                Try
                    System.IO.File.Delete(dest)
                    System.Windows.Forms.Application.DoEvents()
                    System.IO.File.Copy(tmpfile, dest)
                Catch ex As Exception
                    Return "ProcessSingleTiffSave1"
                End Try
                System.Windows.Forms.Application.DoEvents()
                Try
                    System.IO.File.Delete(tmpfile)
                Catch ex As Exception
                End Try

            Else
                rcode = savetif(dest, vimage, imagecompression)
                If rcode = BAD_CMP Then rcode = savetif(dest, vimage, 81)
                If rcode <> NO_ERROR Then Return "ProcessSingleTiffSave1"
            End If
        ElseIf ext_dest = ".pdf" Then
            tiffsetxyresolution(origresolutionx, origresolutiony, 2)

            ' For PDF output the page is first saved to a temporary TIFF, which convertTiff2PDF
            ' turns into the PDF below.
            tmpfile = Path.GetTempFileName
            rcode = savetif(tmpfile, vimage, imagecompression)
            If rcode = BAD_CMP Then rcode = savetif(tmpfile, vimage, 81)
            If rcode <> NO_ERROR Then Return "ProcessSingleTiffSave2"

        Else ' Other
            ' bmp is rebuilt from vimage's hBitmap and given the source's resolution before
            ' savebitmap writes it.
            bmp = Drawing.Bitmap.FromHbitmap(vimage.hBitmap)
            bmp.SetResolution(origresolutionx, origresolutiony)
            resp = savebitmap(dest)
            If resp <> "" Then Return "ProcessSingleTiffSave3"
        End If

        ' Convert Tiff to PDF
        If ext_dest = ".pdf" Then

            If System.IO.File.Exists(tmpfile) Then
                ' convertTiff2PDF deletes the temporary TIFF itself, whether it succeeds or fails.
                Dim resp2 As String = convertTiff2PDF(tmpfile, dest)

                If resp2 <> "" Then
                    System.Windows.Forms.Application.DoEvents()
                    Try
                        System.IO.File.Delete(tmpfile)
                    Catch ex As Exception
                    End Try
                    Return "ProcessSingleTiff2"
                End If
                System.Windows.Forms.Application.DoEvents()
                Try
                    System.IO.File.Delete(tmpfile)
                Catch ex As Exception
                End Try
            Else
                Return "ProcessSingleTiff2"
            End If
        End If

        Return ""

    End Function
    ''' <summary>
    ''' Saves the image that createvimage put in vimage as a TIFF page, or through a temporary TIFF
    ''' as a PDF, with a save code from Tiffcompression. savebitmap calls it for TIFF output when
    ''' the code is not 0 or when appending.
    ''' </summary>
    Public Function processsinglepageOther(ByVal source As String, ByVal dest As String) As String
        Dim imagecompression As Integer
        Dim tmpfile As String

        Try
            ' Show demo message first
            If demoversion Then showdemomessage()

            If dest.IndexOf("[+") > -1 Then
                dest = serialize(dest, 0)
                If dest = "error" Then Return "Error Serialization "
            End If

            tmpfile = ""

            ' sourcebits is 24 after createvimage, so codes 1 to 5 always convert to 1 bit here. Code
            ' 0 (an append) keeps the colours.
            If Tiffcompression > 0 And Tiffcompression < 6 Then
                ' If compression is NOT the same as the source then if source file
                ' has more than 1-bit, change to 1-bit.
                If sourcebits > 1 Then
                    resp = createvimage_1bit()
                    If resp <> "" Then Return "ProcessSingleOther2 " & resp
                    sourcebits = 1
                End If
                If Tiffcompression = 3 Then Tiffcompression = 5
                If Tiffcompression = 5 Then
                    imagecompression = 85
                ElseIf Tiffcompression = 1 Then
                    imagecompression = 81
                Else
                    imagecompression = 84
                End If
            ElseIf Tiffcompression = 6 Then
                imagecompression = 86
            ElseIf Tiffcompression = 8 Then ' Reduce to 8-bit
                ' Reduce8bit turns the 24-bit image into a 256-colour 8-bit one. Codes 0, 7, and 9
                ' and up keep 24 bits and save with 81.
                resp = Reduce8bit()
                If resp <> "" Then Return "ProcessSingleOther3 " & resp
                imagecompression = 81
            Else
                imagecompression = 81 ' No compression
            End If

            If ext_dest = ".pdf" Then
                tiffsetxyresolution(origresolutionx, origresolutiony, 2)
                tmpfile = Path.GetTempFileName

                rcode = savetif(tmpfile, vimage, imagecompression)
                If rcode = BAD_CMP Then rcode = savetif(tmpfile, vimage, 81)
                If rcode <> NO_ERROR Then Return "ProcessSingleOtherSave2"

            Else

                ' Fill-order flags are applied as in processmultipageTiff; for example, tiff=41
                ' gives 4 Or 64 = 68.
                If fillorder > 0 And Tiffcompression < 6 And Tiffcompression > 0 Then
                    If fillorder = 2 Then
                        imagecompression = Tiffcompression Or 16 Or 32 Or 64
                    ElseIf fillorder = 3 Then
                        imagecompression = Tiffcompression Or 32 Or 64
                    ElseIf fillorder = 1 Then
                        imagecompression = Tiffcompression Or 64
                    Else
                        imagecompression = 81
                    End If
                End If

                tiffsetxyresolution(origresolutionx, origresolutiony, 2)
                ' With append and an existing destination, the image is added as a new page;
                ' otherwise savetif starts the file. The BAD_CMP retry with 81 keeps the same
                ' choice.
                If append And System.IO.File.Exists(dest) Then
                    rcode = savetifpage(dest, vimage, imagecompression, 0)
                Else
                    rcode = savetif(dest, vimage, imagecompression)
                End If
                If rcode = BAD_CMP Then
                    If append And System.IO.File.Exists(dest) Then
                        rcode = savetifpage(dest, vimage, 81, 0)
                    Else
                        rcode = savetif(dest, vimage, 81)
                    End If
                End If
                If rcode <> NO_ERROR Then Return "ProcessSingleOtherSave1"
            End If


            ' Convert Tiff to PDF
            If ext_dest = ".pdf" Then
                If System.IO.File.Exists(tmpfile) Then
                    Dim resp2 As String = convertTiff2PDF(tmpfile, dest)
                    System.Windows.Forms.Application.DoEvents()
                    System.IO.File.Delete(tmpfile)

                    If resp2 <> "" Then Return "ProcessSingleOther2"
                Else
                    Return "ProcessSingleOther2"
                End If
            End If

            Return ""
        Catch ex As Exception
            Return "ProcessSingleOther3"
        End Try

    End Function
    ''' <summary>
    ''' Renders each PDF page with pdfrender and copies it into vimage with createvimage. It then
    ''' adds the page to a TIFF destination with a save code from Tiffcompression, or saves it as
    ''' its own image file. PDF output never reaches this routine, because run handles PDF to PDF
    ''' earlier.
    ''' </summary>
    Public Function processmultipagePDF(ByVal sourcefile As String, ByVal destfile As String) As String
        Dim destfilename, dn As String
        Dim j As Integer
        Dim pagesuffix As String
        Dim newdestfile As Boolean
        Dim xres, yres As Integer
        Dim pgsize As O2S.Components.PDFRender4NET.PDFSize
        Dim ratio As Single
        Dim ImageComp As Integer

        destfilename = destfile
        newdestfile = False

        For j = 0 To nrpages - 1

            If destfilename.IndexOf("[+") > -1 Then
                destfile = serialize(destfilename, j)
                newdestfile = True
                If destfile = "error" Then Return "Error Serialization "
            End If

            If demoversion Then
                If j = 0 Then
                    showdemomessage()
                End If
            End If

            currentpage = j
            ' Default render 300x300
            xres = 300
            yres = 300
            ' Use set rendering resolution
            If res <> 0 Then
                xres = res
                yres = res
            End If

            ' If a fixed width is sepcified set the rendering resolution to acheive this width
            If fixedwidth > 0 Then
                ' The width of page 0 is used for every page. Points / 72 give inches, and
                ' dividing by fixedwidth gives the scale. A 612-point page is 8.5 inches, so
                ' width=4.25 gives ratio 2 and a render at 300 / 2 = 150 dpi, making the page 8.5
                ' × 150 = 1275 pixels wide, which is 300 × 4.25.
                pgsize = pdfrender.GetPageSize(0)
                ratio = pgsize.Width / 72.0
                ratio /= fixedwidth
                ' With no tiff= option Tiffcompression is 0, so codes 0 to 5 all render through
                ' GetBWPageImage; only 6 and above use GetPageImage.
                If Tiffcompression < 6 Then
                    bmp = pdfrender.GetBWPageImage(j, xres / ratio)
                Else
                    bmp = pdfrender.GetPageImage(j, xres / ratio)
                End If
            Else
                If Tiffcompression < 6 Then
                    bmp = pdfrender.GetBWPageImage(j, xres)
                Else
                    bmp = pdfrender.GetPageImage(j, xres)
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
            ' By the time the checks below run, createvimage has set sourcebits to 24. Codes 1 to
            ' 5 therefore always convert to 1 bit, and codes 7 to 23 always reduce to 8 bits.
            sourcebits = bmp.GetPixelFormatSize(bmp.PixelFormat)

            sourcewidth = bmp.Width
            sourceheight = bmp.Height

            ' Create vImage
            resp = createvimage()
            If resp <> "" Then Return "ProcessMultiPDF2 " & resp


            If ext_dest = ".tif" Or ext_dest = ".tiff" Then
                ' Save to TIFF (don't save later)

                If Tiffcompression > 0 And Tiffcompression < 6 Then

                    ' If compression is NOT the same as the source then if source file
                    ' has more than 1-bit, change to 1-bit.
                    If sourcebits <> 1 Then
                        resp = createvimage_1bit()
                        If resp <> "" Then Return "ProcessMultiPDF1 " & resp
                        sourcebits = 1
                    End If

                    ' Every code from 1 to 5 saves with 84 on this route, unlike the TIFF
                    ' routines.
                    ImageComp = 84
                ElseIf Tiffcompression < 24 And Tiffcompression > 6 Then
                    ' The page is quantised to 256 colours into vimage2. vimage is then
                    ' reallocated at 8 bits and receives the copy.
                    If sourcebits >= 24 Then
                        If vimage2.buffwidth <> 0 Then freeimage(vimage2)
                        rcode = allocimage(vimage2, sourcewidth, sourceheight, 8)
                        convertrgbtopal(256, vimage, vimage2)
                        If vimage.buffwidth <> 0 Then freeimage(vimage)
                        rcode = allocimage(vimage, sourcewidth, sourceheight, 8)
                        copyimage(vimage2, vimage)
                        ImageComp = 81
                    Else
                        ImageComp = 81
                    End If

                ElseIf Tiffcompression = 6 Then
                    ImageComp = 86
                Else
                    ImageComp = 81 ' No compression
                End If
                tiffsetxyresolution(xres, yres, 2)
                ' The first page starts the file and later pages are added to it. With numbered
                ' output every page starts its own file.
                If (j = 0 And Not append) Or newdestfile Then
                    rcode = savetif(destfile, vimage, ImageComp)
                Else
                    rcode = savetifpage(destfile, vimage, ImageComp, 0)
                End If

                If rcode <> NO_ERROR Then Return "ProcessMultiPDF"


            Else
                ' bmp is rebuilt from vimage and tagged with the render resolution for savebitmap.
                ' Page files get the same five-digit suffix as in processmultipageTiff.
                bmp = Drawing.Bitmap.FromHbitmap(vimage.hBitmap)
                bmp.SetResolution(xres, yres)

                pagesuffix = ""
                If Not newdestfile Then
                    pagesuffix = "_" & (100000 + j + 1).ToString.Substring(1)
                End If
                dn = Path.GetDirectoryName(destfile) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(destfile) & pagesuffix & ext_dest
                If pagesuffix <> "" Or newdestfile Then
                    If File.Exists(dn) Then If Not serialoverwrite Then Return "Serialization: Overwrite option not set."
                End If
                resp = savebitmap(dn)
                bmp.Dispose()
                If resp <> "" Then Return "ProcessMultiPDF " & resp
            End If
        Next

        Return ""

    End Function
    ''' <summary>
    ''' Renders page 0 of the PDF and copies it into vimage with createvimage. It then saves the
    ''' page as an image through savebitmap, or writes or appends it as one TIFF page with a save
    ''' code from Tiffcompression.
    ''' </summary>
    Public Function processsinglepagePDF(ByVal sourcefile As String, ByVal destfile As String) As String
        Dim comp As Integer
        Dim pgsize As O2S.Components.PDFRender4NET.PDFSize
        Dim ratio As Single


        If demoversion Then showdemomessage()


        If destfile.IndexOf("[+") > -1 Then
            destfile = serialize(destfile, 0)
            If destfile = "error" Then Return "Error Serialization "
        End If

        Dim xres As Integer = 300
        Dim yres As Integer = 300

        ' Use set rendering resolution
        If res <> 0 Then
            xres = res
            yres = res
        End If

        ' If a fixed width is sepcified set the rendering resolution to acheive this width
        If fixedwidth > 0 Then
            pgsize = pdfrender.GetPageSize(0)
            ratio = pgsize.Width / 72.0
            ratio /= fixedwidth
            If Tiffcompression < 6 Then
                bmp = pdfrender.GetBWPageImage(0, xres / ratio)
            Else
                bmp = pdfrender.GetPageImage(0, xres / ratio)
            End If
        Else
            If Tiffcompression < 6 Then
                bmp = pdfrender.GetBWPageImage(0, xres)
            Else
                bmp = pdfrender.GetPageImage(0, xres)
            End If
        End If

        sourcebits = bmp.GetPixelFormatSize(bmp.PixelFormat)

        ' Collect source parameters
        sourcewidth = bmp.Width
        sourceheight = bmp.Height

        ' Create vImage

        resp = createvimage()
        If resp <> "" Then Return "ProcessSinglePDF2 " & resp


        ' Save the page in the image page

        If Not ext_dest = ".tif" And Not ext_dest = ".tiff" Then
            bmp = Drawing.Bitmap.FromHbitmap(vimage.hBitmap)
            bmp.SetResolution(xres, yres)
            resp = savebitmap(destfile)
            If resp <> "" Then Return "ProcessSinglePDFSave2"


        Else ' Tiff
            ' The image info is saved to a TIFF below

            If Tiffcompression > 0 And Tiffcompression < 6 Then
                ' If compression is NOT the same as the source then if source file
                ' has more than 1-bit, change to 1-bit.
                If sourcebits <> 1 Then
                    resp = createvimage_1bit()
                    If resp <> "" Then Return "ProcessSinglePDF1 " & resp
                    sourcebits = 1
                End If
                ' Here code 1 gives 81, 3 gives 85, and 2, 4 or 5 give 84. Tiffcompression itself
                ' is not changed, and no fill-order flags are added on this route.
                Select Case Tiffcompression
                    Case 1
                        comp = 81
                    Case 3
                        comp = 85
                    Case Else
                        comp = 84
                End Select
            ElseIf Tiffcompression = 8 Or Tiffcompression = 0 Then
                If sourcebits >= 24 Then
                    If vimage2.buffwidth <> 0 Then freeimage(vimage2)
                    rcode = allocimage(vimage2, sourcewidth, sourceheight, 8)
                    convertrgbtopal(256, vimage, vimage2)
                    If vimage.buffwidth <> 0 Then freeimage(vimage)
                    rcode = allocimage(vimage, sourcewidth, sourceheight, 8)
                    copyimage(vimage2, vimage)
                    comp = 81
                Else
                    comp = 81
                End If
            ElseIf Tiffcompression = 6 Then
                comp = 86
            Else
                comp = 81 ' No compression
            End If

            tiffsetxyresolution(xres, yres, 2)

            ' With append and an existing destination, the page is added to it; otherwise savetif
            ' starts the file. This route has no retry with 81.
            If System.IO.File.Exists(destfile) And append Then
                rcode = savetifpage(destfile, vimage, comp, 0)
            Else
                rcode = savetif(destfile, vimage, comp)
            End If
            If rcode <> NO_ERROR Then Return "ProcessSinglePDFSave1"
        End If
        Return ""

    End Function
    ''' <summary>
    ''' Builds a PDF with one page per TIFF frame. Each page is sized from its frame's pixel size
    ''' and resolution as in savepdf, and the frame is drawn from the TIFF file by its index. The
    ''' method deletes the source TIFF both on success and on failure, so callers pass it a
    ''' temporary file.
    ''' </summary>
    Public Function convertTiff2PDF(ByVal source As String, ByVal dest As String) As String

        Dim Doc As PDFDocument = Nothing
        Dim img As Drawing.Bitmap = Nothing
        Dim dimension As Drawing.Imaging.FrameDimension
        Dim pages As Integer
        Dim i As Integer
        Dim page As O2S.Components.PDF4NET.PDFPage

        Try
            Doc = New PDFDocument()
            Doc.SerialNumber = "YOUR-PDF4NET-SERIAL"
            img = New Drawing.Bitmap(source)
            dimension = New Drawing.Imaging.FrameDimension(img.FrameDimensionsList(0))
            ' Gets the total number of frames in the .tiff file
            pages = img.GetFrameCount(dimension)
            ' If no frames then reset to 1
            If pages < 1 Then pages = 1

            For i = 0 To pages - 1
                currentpage = i
                System.Windows.Forms.Application.DoEvents()
                ' Frame 0 is already active when the bitmap is opened, so only later frames are
                ' selected.
                If i > 0 Then
                    img.SelectActiveFrame(dimension, i)
                End If
                page = Doc.AddPage
                If Math.Abs(img.HorizontalResolution - img.VerticalResolution) > 9 Then
                    If img.HorizontalResolution > img.VerticalResolution Then
                        page.Width = img.Width
                        page.Height = img.Height * img.HorizontalResolution / img.VerticalResolution
                    Else
                        page.Width = img.Width * img.VerticalResolution / img.HorizontalResolution
                        page.Height = img.Height
                    End If
                    page.Width = page.Width / img.HorizontalResolution * 72
                    page.Height = page.Height / img.HorizontalResolution * 72
                Else
                    page.Width = img.Width / img.HorizontalResolution * 72
                    page.Height = img.Height / img.VerticalResolution * 72
                End If

                ' The frame is drawn from the file path using frame index i, not from img; img
                ' only supplies the size and resolution for the page.
                page.Canvas.DrawImage(source, 0, 0, page.Width, page.Height, 0, O2S.Components.PDF4NET.Graphics.Shapes.PDFKeepAspectRatio.No, i)

            Next

        Catch ex As Exception
            ' img keeps the TIFF file open, so it is disposed before the source is deleted.
            If Not Doc Is Nothing Then
                Doc.Dispose()
                Doc = Nothing
            End If
            If Not img Is Nothing Then
                img.Dispose()
                img = Nothing
            End If
            If System.IO.File.Exists(source) Then System.IO.File.Delete(source)
            Return "ConvTiff2PDF1"
        End Try

        Try
            Doc.Save(dest)
        Catch ex As Exception
            If Not Doc Is Nothing Then
                Doc.Dispose()
                Doc = Nothing
            End If
            If Not img Is Nothing Then
                img.Dispose()
                img = Nothing
            End If
            If System.IO.File.Exists(source) Then System.IO.File.Delete(source)
            Return "ConvTiff2PDF2"
        End Try

        Try
            If Not Doc Is Nothing Then
                Doc.Dispose()
                Doc = Nothing
            End If
            If Not img Is Nothing Then
                img.Dispose()
                img = Nothing
            End If
            If System.IO.File.Exists(source) Then System.IO.File.Delete(source)
        Catch ex As Exception
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Copies bmp into vimage as a 24-bit image. bmp is first drawn onto a white 24-bit canvas, so
    ''' transparent areas become white and any pixel format becomes 24-bit RGB. The locked pixel
    ''' memory is then copied into vimage's buffer and the image is flipped. Afterwards bmp is
    ''' Nothing and sourcebits is 24. Returns '' or a 'CreateImage' message.
    ''' </summary>
    Private Function createvimage() As String
        Try

            ' Convert image to 24-bit and draw on a white background

            Dim bmp2 As New Drawing.Bitmap( _
                                      bmp.Width, _
                                     bmp.Height, _
                                      Drawing.Imaging.PixelFormat.Format24bppRgb)

            Dim bmpgraph As Drawing.Graphics = Drawing.Graphics.FromImage(bmp2)
            bmpgraph.Clear(Drawing.Color.White)

            Dim r As New System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height)
            ' Source and destination rectangles are equal and measured in pixels, so the image is
            ' copied 1:1 without scaling, whatever its resolution.
            bmpgraph.DrawImage(bmp, r, r, Drawing.GraphicsUnit.Pixel)

            bmp.Dispose()
            bmpgraph.Dispose()

            bmp = bmp2.Clone()
            bmp2.Dispose()
            bmp2 = Nothing

            Dim bits As Integer = 24 ' Force 24-bit
            sourcebits = 24

            ' Convert to a vImage
            If vimage.buffwidth <> 0 Then freeimage(vimage)
            rcode = allocimage(vimage, bmp.Width, bmp.Height, bits)
            rcode = zeroimage(255, vimage)


            ' Convert System Drawing Bitmap to a vImage
            Dim DrawArea As New System.Drawing.Rectangle
            Dim PixFormat As Drawing.Imaging.PixelFormat
            DrawArea.Width = bmp.Width
            DrawArea.Height = bmp.Height
            If bits = 1 Then PixFormat = Drawing.Imaging.PixelFormat.Format1bppIndexed
            If bits = 8 Then PixFormat = Drawing.Imaging.PixelFormat.Format8bppIndexed
            If bits = 24 Then PixFormat = Drawing.Imaging.PixelFormat.Format24bppRgb


            ' LockBits locks the System.Drawing.Bitmap memory. Then we can get a Scan0 pointer.
            Try
                Dim DrawBitmap As Drawing.Imaging.BitmapData = bmp.LockBits( _
                                      DrawArea, Imaging.ImageLockMode.ReadWrite, _
                                      PixFormat)

                ' Get scan0, the hidden data in the System.Drawing.Bitmap.
                Dim SourcePtr As System.IntPtr = DrawBitmap.Scan0

                ' All Stride × Height bytes are copied in one block, so vimage's row length must
                ' match the bitmap's stride. Rows arrive in the bitmap's top-down order, which the
                ' flip below reverses.
                CopyBitmaptoVicImage(vimage.ibuff, SourcePtr, DrawBitmap.Stride * bmp.Height)

                ' Finally, unlock System.Drawing.Bitmap memory.
                bmp.UnlockBits(DrawBitmap)
                bmp.Dispose()

                bmp = Nothing

            Catch ex As Exception
                Return "CreateImage1"
            End Try


            ' vImage is upside down relative to the vbmp

            rcode = flipimage(vimage, vimage)

            ' Negative of 1-bit images
            If bits = 1 Then rcode = negative(vimage, vimage)

            ' Make sure the vImage is OK

            If vimage.buffwidth = 0 Then Return "CreateImage2"

            Return ""

        Catch ex As Exception
            Return "CreateImage"
        End Try


    End Function
    ''' <summary>
    ''' Turns the image in vimage into a 1-bit vimage. It reads vimage back through a GDI+ bitmap as
    ''' 24-bit RGB, copies the rows bottom-up into vimage2, quantises that to 8 bits in vimage3, and
    ''' converts vimage3 to 1 bit in a reallocated vimage. vimage2 and vimage3 are freed, and the
    ''' local rcode leaves the module's rcode unchanged.
    ''' </summary>
    Public Function createvimage_1bit() As String
        Dim rcode As Integer
        Try

            bmp = Drawing.Bitmap.FromHbitmap(vimage.hBitmap)

            Dim imagedata As Imaging.BitmapData
            Dim ImageHt As Integer
            Dim ImageDataPtr As IntPtr

            Dim ImageWidth As Integer
            ImageWidth = bmp.Width
            ImageHt = bmp.Height

            ' Lock the image region and get a pointer to the region data in memory

            Dim r As New System.Drawing.Rectangle(0, 0, ImageWidth, ImageHt)

            ' Locking as 24-bit RGB makes GDI+ deliver three bytes per pixel, whatever the
            ' bitmap's own format.
            imagedata = bmp.LockBits(r, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
            ' From here the address is held and offset as an IntPtr, as CopyData takes it.
            ImageDataPtr = imagedata.Scan0


            ' Create vimage2 from the bitmap, passing the bitmap pointer.


            If vimage2.buffwidth <> 0 Then freeimage(vimage2)
            rcode = allocimage(vimage2, ImageWidth, ImageHt, 24)

            Dim tmpImagePtr As IntPtr
            Dim tmpImagePtrOfs As Int32
            Dim ll As Integer
            Dim v As Integer


            'Move the 24-bit data to the vimage in the correct order

            Const NumBytesPerPixel As Integer = 3
            Dim NumBytesPerScanline As Integer = imagedata.Stride

            tmpImagePtr = vimage2.ibuff

            ' Rows are written in reverse: source row ll, at ll × Stride, goes to vimage2 row
            ' ImageHt − 1 − ll, so with a height of 100, row 0 lands at row 99. Only Width × 3
            ' bytes are copied per row, leaving out the stride's padding.
            For ll = 0 To ImageHt - 1

                ' Modify dest offset according to line
                ' Modify source offset according to number of bytes
                tmpImagePtrOfs = ll * NumBytesPerScanline
                v = (ImageHt - ll - 1) * vimage2.buffwidth
                CopyData(tmpImagePtr + v, ImageDataPtr + tmpImagePtrOfs, ImageWidth * NumBytesPerPixel)

            Next ll

            bmp.UnlockBits(imagedata)
            bmp.Dispose()

            If vimage3.buffwidth <> 0 Then freeimage(vimage3)
            rcode = allocimage(vimage3, ImageWidth, ImageHt, 8)
            rcode = convertrgbtopal(235, vimage2, vimage3)

            If vimage.buffwidth <> 0 Then freeimage(vimage)
            rcode = allocimage(vimage, ImageWidth, ImageHt, 1)

            rcode = convert8bitto1bit(1, vimage3, vimage)
            If vimage3.buffwidth <> 0 Then freeimage(vimage3)
            If vimage2.buffwidth <> 0 Then freeimage(vimage2)

            Return ""
        Catch ex As Exception
            Return "Create1bitImage"
        End Try
    End Function
    ''' <summary>
    ''' Quantises a 24-bit vimage to a 256-colour 8-bit image through vimage2, copies it back into a
    ''' reallocated 8-bit vimage, and sets sourcebits to 8. Images below 24 bits are left as they
    ''' are. Returns '' or '8-bitConversion'.
    ''' </summary>
    Public Function Reduce8bit() As String
        Try
            If sourcebits < 24 Then Return ""
            If vimage2.buffwidth <> 0 Then freeimage(vimage2)


            ' Sizes come from sourcewidth and sourceheight, so these must describe the image now
            ' in vimage.
            rcode = allocimage(vimage2, sourcewidth, sourceheight, 8)
            rcode = zeroimage(255, vimage2)

            convertrgbtopal(256, vimage, vimage2)


            If vimage.buffwidth <> 0 Then freeimage(vimage)
            rcode = allocimage(vimage, sourcewidth, sourceheight, 8)
            rcode = zeroimage(255, vimage)

            copyimage(vimage2, vimage)

            If vimage2.buffwidth <> 0 Then freeimage(vimage2)
            sourcebits = 8
            Return ""
        Catch ex As Exception
            Return "8-bitConversion"
        End Try


    End Function
    ''' <summary>
    ''' Returns template with its '[+digits]' part replaced by that number plus page, zero-padded to
    ''' the same width, or 'error' when that part can't be parsed.
    ''' </summary>
    Public Function serialize(ByVal template As String, ByVal page As Integer) As String

        Dim st As Integer
        Dim en As Integer
        Try

            ' ---------------- Receives file name with serial number on the format [+xxxxxxxx]
            ' ---------------- Changes xxxxxxxx to filename with new serial number
            Dim prefix, suffix As String
            Dim l, l2 As String
            Dim s As Long
            st = template.IndexOf("[+")
            ' The ']' is searched for after '[+'. With none, en is -1 and the Substring calls
            ' throw, giving 'error'. Non-numeric or empty digits such as '[+ab]' or '[+]' fail the
            ' conversion to Long the same way.
            en = template.IndexOf("]", st)
            prefix = template.Substring(0, st)
            suffix = template.Substring(en + 1)
            l = template.Substring(st + 2, en - st - 2)
            l2 = l.Length
            s = l
            ' Adding 10000000000 keeps the leading zeros when the number is cut back to its
            ' original width. Example: "scan[+0007].tif" with page = 3 gives 10000000010, whose last
            ' 4 digits are "0010", so the result is "scan0010.tif". The brackets are dropped.
            s = (10000000000 + s + page)
            ' A number that outgrows its width keeps only its last digits: '[+99]' with page 1
            ' gives 10000000100 and so '00'. A width over 11 digits makes the start index negative
            ' and gives 'error'.
            l = s.ToString().Substring(11 - l2)

            Return prefix & l & suffix

        Catch ex As Exception
            Return "error"
        End Try
    End Function
    ''' <summary>
    ''' Returns -1 when every page is written, 1 when a numbered file exists and overwrite is off,
    ''' and 2 on a bad serial number or any exception. Files written before a 1 or 2 stay on disk.
    ''' </summary>
    Public Function serializepdf(ByVal sourcefile As String, ByVal destfile As String, ByVal overwrite As Boolean) As Integer
        Try
            If demoversion Then showdemomessage()

            Dim pdfdoc As PDFDocument
            Dim pdffi As O2S.Components.PDF4NET.PDFFile.PDFFile
            Dim pages() As O2S.Components.PDF4NET.PDFFile.PDFImportedPage
            Dim fn As String
            Dim i As Integer

            pdffi = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(sourcefile)

            ' Number of pages in PDF source
            nrpages = pdffi.PagesCount

            ' All pages are extracted in one call with the range '0-(n−1)'. Each imported page is
            ' then saved alone in a new document named by serialize with its index, so
            ' 'doc[+001].pdf' gives doc001.pdf, doc002.pdf and so on.
            pages = pdffi.ExtractPages("0-" & (nrpages - 1).ToString)

            System.Windows.Forms.Application.DoEvents()

            For i = 0 To pages.GetUpperBound(0)
                pdfdoc = New PDFDocument()
                pdfdoc.SerialNumber = "YOUR-PDF4NET-SERIAL"
                pdfdoc.Pages.Add(pages(i))
                fn = serialize(destfile, i)
                If fn = "error" Then Return 2
                If Not overwrite Then
                    If File.Exists(fn) Then
                        pdfdoc.Dispose()
                        pdffi.Dispose()
                        Return 1
                    End If
                End If
                pdfdoc.Save(fn)
                System.Windows.Forms.Application.DoEvents()
                pdfdoc.Dispose()
                pdfdoc = Nothing
            Next

            System.Windows.Forms.Application.DoEvents()
            pdffi.Dispose()
            pdffi = Nothing
            Return -1

        Catch ex As Exception
            Return 2
        End Try

    End Function
    ''' <summary>
    ''' Reports an error: it beeps, shows a message box unless err=0 was given, and appends the
    ''' report to a per-day text file under the user's application-data folder. The whole body is
    ''' inside a Try whose exceptions are dropped, so reporting never raises to the caller.
    ''' </summary>
    Public Sub writelogfile(ByVal file As String, ByVal err As String)
        Dim FS As FileStream
        Dim logfilepath, logfile As String
        Dim SW As StreamWriter
        Dim dt As DateTime
        Dim pageline As String
        Dim text As String


        Try
            Beep()
            text = ""
            pageline = ""
            ' currentpage is zero-based, and 0 adds no line: an error on index 2 shows 'Page: 3',
            ' while one on the first page shows none.
            If currentpage > 0 Then pageline = "Page: " & (currentpage + 1)
            text = "Source File: " & file & vbCrLf & "Error: " & err & vbCrLf & pageline


            ' The directory is checked through the module's destfile, whatever the file argument
            ' names.
            If destfile <> "" Then
                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(destfile)) Then
                    text = text & vbCrLf & System.IO.Path.GetDirectoryName(destfile) & _
                    "directory does not exist."
                End If
            End If


            Dim msgb As String
            msgb = text & vbCrLf & "Error messages can be hidden with the 'err=0' code "
            msgb = msgb & vbCrLf & "in the command line."
            msgb = msgb & vbCrLf & vbCrLf & "Errors are posted to log file."

            If errmessage Then
                MessageBox.Show(msgb, "Error Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            logfilepath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            logfilepath = logfilepath & "\LanroFenErrorLog"
            If Not System.IO.Directory.Exists(logfilepath) Then
                System.IO.Directory.CreateDirectory(logfilepath)
            End If

            dt = Now
            System.Windows.Forms.Application.DoEvents()
            ' The file name is the current year followed by the zero-padded month and day, so each
            ' day gets its own file, and FileMode.Append adds later reports to its end.
            logfile = dt.Year & Format(dt.Month, "00") & Format(dt.Day, "00")
            logfile = logfilepath & "\" & logfile & ".txt"
            FS = New FileStream(logfile, FileMode.Append)
            SW = New StreamWriter(FS)
            SW.WriteLine(text)
            SW.Close()
            FS.Close()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sets demoversion False only when every check on licensecode passes. A code shorter than 12
    ''' characters, or one failing either numeric check, clears licensecode, keeps demo mode and
    ''' shows an error box. Any exception, such as licensecode being Nothing or too short for the
    ''' parts read later, keeps demo mode without a message.
    ''' </summary>
    Public Sub checklicense()
        ' Checks if the license code is correct

        Try


            Dim q As Integer
            Dim cd As String
            Dim byt(9) As Integer
            Dim d As Integer
            Dim n, x As Integer
            Dim y As Long

            cd = licensecode

            If cd.Length < 12 Then ' Demo version
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode*.", _
                                                        "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' When a hyphen appears after index 1, only the text before it is checked.
            n = cd.IndexOf("-")
            If n > 1 Then
                Dim rest As String = cd.Substring(n + 1).Trim
                cd = cd.Substring(0, n)
            End If

            For d = 0 To 7
                byt(d) = Asc(cd.Substring(d, 1)) - 65
                q = q + byt(d) * 41
            Next
            q = q - byt(3) * 3
            q = 1500 + q

            If cd.Substring(8, 4) <> q.ToString() Then ' Error
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode**.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            y = cd.Substring(15, 9)


            x = CDbl(cd.Substring(12, 3)) - 100
            If y Mod 29 <> x Then
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode***.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' ---- OK -----------
            demoversion = False

        Catch ex As Exception
            ' Error message:  Incorrect license Code.  System is in Demo mode.
            demoversion = True
        End Try
    End Sub
    ''' <summary>
    ''' Each conversion routine calls this once, before its first page. It shows the notice only
    ''' while demoversion is True.
    ''' </summary>
    Public Sub showdemomessage()
        If demoversion Then MessageBox.Show("This is a demo version.  Please click the OK button to continue.", _
                                            "DEMO VERSION", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes all pages of inputfilename1, when it exists, followed by all pages of inputfilename2
    ''' to outputfilename, saving page by page with BeginSave, SavePage and EndSave. run passes the
    ''' destination as both inputfilename1 and outputfilename. The first file is therefore copied
    ''' and read from the temporary copy, because FileMode.Create empties the output before any page
    ''' is read. Returns True on success, False on failure.
    ''' </summary>
    Public Function appendpdf(ByVal inputfilename1 As String, _
                        ByVal inputfilename2 As String, _
                        ByVal outputfilename As String) As Boolean
        Dim existfile As Boolean = False
        Dim tmpfile As String
        Dim pndoc As PDFDocument
        Dim pdfexiststream2 As O2S.Components.PDF4NET.PDFFile.PDFFile
        Dim pdfexiststream1 As O2S.Components.PDF4NET.PDFFile.PDFFile
        Dim pagestoexist1 As O2S.Components.PDF4NET.PDFFile.PDFImportedPage()
        Dim pagestoexist2 As O2S.Components.PDF4NET.PDFFile.PDFImportedPage()
        Dim stream As FileStream
        Dim exstpages2 As Integer 'Number of pages in doc 2
        Dim exstpages1 As Integer

        If File.Exists(inputfilename1) Then existfile = True

        If existfile Then
            tmpfile = System.IO.Path.GetTempFileName
            Try
                If System.IO.File.Exists(tmpfile) Then System.IO.File.Delete(tmpfile)
                System.IO.File.Copy(inputfilename1, tmpfile)
            Catch ex As Exception
                Return False
            End Try
        End If

        System.Windows.Forms.Application.DoEvents()

        Try
            stream = New FileStream(outputfilename, FileMode.Create, FileAccess.ReadWrite, FileShare.Read)
            pndoc = New PDFDocument()
            pndoc.SerialNumber = "YOUR-PDF4NET-SERIAL"

            If existfile Then
                pdfexiststream1 = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(tmpfile)
                exstpages1 = pdfexiststream1.PagesCount
            End If
            pdfexiststream2 = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(inputfilename2)
            exstpages2 = pdfexiststream2.PagesCount

            pndoc.BeginSave(stream)
            System.Windows.Forms.Application.DoEvents()

            If existfile Then
                pagestoexist1 = pdfexiststream1.ExtractPages("0-" & (exstpages1 - 1).ToString)

                For i As Integer = 0 To pagestoexist1.GetUpperBound(0)
                    pndoc.Pages.Add(pagestoexist1(i))
                    System.Windows.Forms.Application.DoEvents()
                    ' Each page is written out as soon as it is added, using its index in pndoc.
                    pndoc.SavePage(pndoc.Pages.Count - 1)
                Next
            End If

            ' Collect the PDF pages in a pagestoexist2-array from doc 2
            pagestoexist2 = pdfexiststream2.ExtractPages("0-" & (exstpages2 - 1).ToString)

            For i As Integer = 0 To pagestoexist2.GetUpperBound(0)
                pndoc.Pages.Add(pagestoexist2(i))
                System.Windows.Forms.Application.DoEvents()
                pndoc.SavePage(pndoc.Pages.Count - 1)
            Next

        Catch ex As Exception
            pndoc?.Dispose()
            pndoc = Nothing
            If existfile Then
                pdfexiststream1?.Dispose()
                pdfexiststream1 = Nothing
            End If
            pdfexiststream2?.Dispose()
            pdfexiststream2 = Nothing
            ' The stream is closed before the delete below, because while it is open the output
            ' file can't be deleted.
            stream?.Close()
            stream = Nothing
            ' On failure the first input is restored from the temp copy taken above; when there was
            ' none, the output begun here is deleted.
            If System.IO.File.Exists(inputfilename1) Then
                System.IO.File.Delete(inputfilename1)
                If existfile Then System.IO.File.Copy(tmpfile, inputfilename1)
            End If
            Return False
        End Try

        System.Windows.Forms.Application.DoEvents()

        pndoc.EndSave()
        pndoc.Dispose()
        pndoc = Nothing

        If existfile Then
            pdfexiststream1.Dispose()
            pdfexiststream1 = Nothing
        End If

        pdfexiststream2.Dispose()
        pdfexiststream2 = Nothing

        stream.Close()
        stream = Nothing

        ' tmpfile is Nothing when no first file existed, and File.Exists returns False for it.
        If System.IO.File.Exists(tmpfile) Then System.IO.File.Delete(tmpfile)

        Return True

    End Function
End Module
