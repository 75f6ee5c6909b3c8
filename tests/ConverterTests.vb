''' <summary>
''' The command-line converter (006 ModuleStart.run) run as users run it: bin/LanroFen.exe with the
''' options as its argument, under MONO_IOMAP=all on the test's display, with its own HOME (log and
''' registry). Its demo notices are answered through xdotool as a person would.
''' </summary>
Public Class ConverterTests
    Implements IDisposable

    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "ConverterTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly inputs As String = Path.Combine(work, "in")
    ''' <summary>Titles of the message boxes the last run showed, as answered.</summary>
    Private ReadOnly answered As New List(Of String)

    Public Sub New()
        MakeInputs(inputs)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(work, True)
    End Sub

    ''' <summary>colour.png/.bmp/.gif/.jpg (160 x 120), odd.png (159 x 120, navy), one.tif, pages.tif (3 pages), one.pdf, three.pdf and short.dat (2 bytes).</summary>
    Private Shared Sub MakeInputs(ByVal dir As String)
        Directory.CreateDirectory(dir)
        Dim pages As New List(Of Bitmap)
        For i As Integer = 0 To 2
            Dim b As New Bitmap(160, 120)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Blue, 10 + i * 20, 10, 60, 40)
                g.FillEllipse(Brushes.Red, 80, 50, 60, 60)
            End Using
            pages.Add(b)
        Next
        For Each kind In {Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Gif, Imaging.ImageFormat.Jpeg}
            pages(0).Save(Path.Combine(dir, "colour." & If(kind.Equals(Imaging.ImageFormat.Jpeg), "jpg", kind.ToString().ToLower())), kind)
        Next
        Using odd As New Bitmap(159, 120)
            Using g = Graphics.FromImage(odd)
                g.Clear(Color.Navy)
            End Using
            odd.Save(Path.Combine(dir, "odd.png"), Imaging.ImageFormat.Png)
        End Using
        WriteTiff(Path.Combine(dir, "one.tif"), pages.Take(1).ToList())
        WriteTiff(Path.Combine(dir, "pages.tif"), pages)
        File.WriteAllText(Path.Combine(dir, "bad.png"), "not a picture")
        File.WriteAllText(Path.Combine(dir, "bad.pdf"), "not a PDF")
        File.WriteAllText(Path.Combine(dir, "short.dat"), "II")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help_LanroFen.pdf"), Path.Combine(dir, "one.pdf"))
        Tool("qpdf", $"--empty --pages {dir}/one.pdf {dir}/one.pdf {dir}/one.pdf -- {dir}/three.pdf")
        pages.ForEach(Sub(b) b.Dispose())
    End Sub

    ''' <summary>Writes pictures as the pages of one uncompressed RGB TIFF at 96 dpi (libgdiplus saves one page only).</summary>
    Private Shared Sub WriteTiff(ByVal file As String, ByVal pictures As List(Of Bitmap))
        Using s As New FileStream(file, FileMode.Create), w As New BinaryWriter(s)
            w.Write(&H2A4949)
            Dim link = s.Position
            w.Write(0)
            For Each picture In pictures
                Dim data = CInt(s.Position)
                For y As Integer = 0 To picture.Height - 1
                    For x As Integer = 0 To picture.Width - 1
                        Dim c = picture.GetPixel(x, y)
                        w.Write({c.R, c.G, c.B})
                    Next
                Next
                Dim bits = CInt(s.Position)
                w.Write({8S, 8S, 8S}.SelectMany(AddressOf BitConverter.GetBytes).ToArray())
                Dim dpi = CInt(s.Position)
                w.Write(96)
                w.Write(1)
                Dim ifd = CInt(s.Position)
                s.Position = link
                w.Write(ifd)
                s.Position = ifd
                ' tag, type (3 short, 4 long, 5 rational), value or offset
                Dim entries = {{256, 4, picture.Width}, {257, 4, picture.Height}, {258, 3, bits}, {259, 3, 1}, {262, 3, 2},
                               {273, 4, data}, {277, 3, 3}, {278, 4, picture.Height}, {279, 4, bits - data},
                               {282, 5, dpi}, {283, 5, dpi}, {296, 3, 2}}
                w.Write(CShort(entries.GetLength(0)))
                For i As Integer = 0 To entries.GetLength(0) - 1
                    w.Write(CShort(entries(i, 0)))
                    w.Write(CShort(entries(i, 1)))
                    w.Write(If(entries(i, 0) = 258, 3, 1))
                    w.Write(entries(i, 2))
                Next
                link = s.Position
                w.Write(0)
            Next
        End Using
    End Sub

    Private Function [In](ByVal name As String) As String
        Return Path.Combine(inputs, name)
    End Function

    Private Function Out(ByVal name As String) As String
        Return Path.Combine(work, name)
    End Function

    ''' <summary>
    ''' Runs bin/LanroFen.exe with options as its one argument and returns its exit code. Every
    ''' message box titled DEMO VERSION or Error Information is answered with Enter and noted.
    ''' </summary>
    Private Function Convert(ByVal options As String) As Integer
        answered.Clear()
        Dim start As New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LanroFen.exe")}"" ""{options}""") With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        start.EnvironmentVariables("HOME") = Out("home")
        start.EnvironmentVariables("XDG_CONFIG_HOME") = Out("home/.config")
        Using p = Process.Start(start)
            Dim until = Now.AddSeconds(90)
            Do Until p.WaitForExit(400)
                If Now > until Then
                    p.Kill()
                    Throw New TimeoutException(options)
                End If
                For Each title In {"DEMO VERSION", "Error Information"}
                    For Each window In Tool("xdotool", $"search --onlyvisible --pid {p.Id} --name ""^{title}$""").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        Tool("xdotool", $"key --window {window} Return")
                        answered.Add(title)
                    Next
                Next
            Loop
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>An exit code as a parent sees it on Linux, where the status keeps 8 bits: 300 arrives as 44.</summary>
    Private Shared Function ExitStatus(ByVal code As Integer) As Integer
        Return If(Environment.OSVersion.Platform = PlatformID.Unix, code And 255, code)
    End Function

    Private Shared Function PdfPages(ByVal file As String) As Integer
        Return CInt(Tool("qpdf", $"--show-npages ""{file}""").Trim())
    End Function

    Private Shared Function Frames(ByVal file As String) As Integer
        Using b As New Bitmap(file)
            Return b.GetFrameCount(Imaging.FrameDimension.Page)
        End Using
    End Function

    Private Shared Function PixelWidth(ByVal file As String) As Integer
        Using b As New Bitmap(file)
            Return b.Width
        End Using
    End Function

    ''' <summary>Value of a tag in the first directory of a TIFF file (-1 when absent).</summary>
    Private Shared Function TiffTag(ByVal file As String, ByVal tag As Integer) As Integer
        Dim b = IO.File.ReadAllBytes(file)
        Dim little = b(0) = &H49
        Dim u16 = Function(o As Integer) If(little, b(o) Or (CInt(b(o + 1)) << 8), (CInt(b(o)) << 8) Or b(o + 1))
        Dim u32 = Function(o As Integer) If(little, u16(o) Or (u16(o + 2) << 16), (u16(o) << 16) Or u16(o + 2))
        Dim ifd = u32(4)
        For i As Integer = 0 To u16(ifd) - 1
            Dim entry = ifd + 2 + i * 12
            If u16(entry) <> tag Then Continue For
            ' A short fits in the entry unless there are more than two (then the first is read).
            If u16(entry + 2) <> 3 Then Return u32(entry + 8)
            Return If(u32(entry + 4) > 2, u16(u32(entry + 8)), u16(entry + 8))
        Next
        Return -1
    End Function

    <Theory>
    <InlineData("colour.bmp")>
    <InlineData("colour.gif")>
    <InlineData("colour.png")>
    <InlineData("colour.jpg")>
    Public Sub ImageConvertsToPdf(ByVal source As String)
        Assert.Equal(0, Convert($"in={[In](source)};out={Out("a.pdf")}"))
        Assert.Equal(1, PdfPages(Out("a.pdf")))
        ' The picture is embedded whole: pdfimages lists it 160 x 120.
        Assert.Matches("\s160\s+120\s", Tool("pdfimages", $"-list {Out("a.pdf")}"))
    End Sub

    <Theory>
    <InlineData("colour.png", "a.jpg", "Jpeg")>
    <InlineData("colour.png", "a.bmp", "Bmp")>
    <InlineData("colour.png", "a.gif", "Gif")>
    <InlineData("colour.png", "a.tif", "Tiff")>
    <InlineData("colour.gif", "a.tif", "Tiff")>
    Public Sub ImageConvertsToOtherFormats(ByVal source As String, ByVal dest As String, ByVal kind As String)
        Assert.Equal(0, Convert($"in={[In](source)};out={Out(dest)}"))
        Using b As New Bitmap(Out(dest))
            Assert.Equal(kind, New ImageFormatConverter().ConvertToString(b.RawFormat))
            Assert.Equal(New Size(160, 120), b.Size)
        End Using
        Assert.Empty(answered)
    End Sub

    ''' <summary>tiff=n: compression (TIFF tag 259), bits per sample (258) and fill order (266) written.</summary>
    <Theory>
    <InlineData("1", 5, 1, 1)>
    <InlineData("2", 4, 1, 1)>
    <InlineData("3", 3, 1, 1)>
    <InlineData("4", 4, 1, 1)>
    <InlineData("5", 3, 1, 1)>
    <InlineData("6", 7, 8, 1)>
    <InlineData("8", 5, 8, 1)>
    <InlineData("52", 3, 1, 2)>
    <InlineData("7", 5, 8, 1, "odd.png")>
    Public Sub ImageConvertsToTiffWithEachCode(ByVal code As String, ByVal compression As Integer, ByVal bits As Integer, ByVal fillOrder As Integer, Optional ByVal source As String = "colour.png")
        Assert.Equal(0, Convert($"in={[In](source)};out={Out("a.tif")};tiff={code}"))
        Assert.Equal({"DEMO VERSION"}, answered)
        Assert.Equal(compression, TiffTag(Out("a.tif"), 259))
        Assert.Equal(bits, TiffTag(Out("a.tif"), 258))
        Assert.Equal(fillOrder, Math.Max(1, TiffTag(Out("a.tif"), 266)))
        ' Whole to the last pixel of the last row (rows of 159 pixels are padded to 480 bytes).
        Using picture As New Bitmap([In](source)), b As New Bitmap(Out("a.tif"))
            Assert.Equal(picture.Size, b.Size)
            Assert.Equal(picture.GetPixel(picture.Width - 1, picture.Height - 1).GetBrightness() > 0.5, b.GetPixel(b.Width - 1, b.Height - 1).GetBrightness() > 0.5)
        End Using
    End Sub

    <Theory>
    <InlineData("one.tif", "a.tif", 1)>
    <InlineData("one.tif", "a.pdf", 1)>
    <InlineData("one.tif", "a.png", 1)>
    <InlineData("pages.tif", "a.tif", 3)>
    <InlineData("pages.tif", "a.pdf", 3)>
    <InlineData("pages.tif", "a.png", 3)>
    Public Sub TiffConverts(ByVal source As String, ByVal dest As String, ByVal pages As Integer)
        Assert.Equal(0, Convert($"in={[In](source)};out={Out(dest)}"))
        Assert.Equal({"DEMO VERSION"}, answered)
        If dest.EndsWith(".pdf") Then
            Assert.Equal(pages, PdfPages(Out(dest)))
        ElseIf dest.EndsWith(".tif") Then
            Assert.Equal(pages, Frames(Out(dest)))
        ElseIf pages = 1 Then
            Assert.Equal(160, PixelWidth(Out(dest)))
        Else
            ' Each page of a multi-page source gets its own file, numbered _00001 onwards.
            Assert.Equal({"a_00001.png", "a_00002.png", "a_00003.png"}, Directory.GetFiles(work, "a*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            Assert.Equal(160, PixelWidth(Out("a_00003.png")))
        End If
    End Sub

    ''' <summary>A4 pages (595 points wide) rendered at res= dpi, or at the dpi that gives width= inches.</summary>
    <Theory>
    <InlineData("one.pdf", "a.png", "res=50", 413, 1)>
    <InlineData("three.pdf", "a.jpg", "width=2", 600, 3)>
    <InlineData("one.pdf", "a.tif", "res=40", 331, 1)>
    <InlineData("one.pdf", "a.tif", "res=40;tiff=8", 331, 1)>
    <InlineData("three.pdf", "a.tif", "res=40", 331, 3)>
    Public Sub PdfRendersToImages(ByVal source As String, ByVal dest As String, ByVal sizing As String, ByVal width As Integer, ByVal pages As Integer)
        Assert.Equal(0, Convert($"in={[In](source)};out={Out(dest)};{sizing}"))
        Assert.Equal({"DEMO VERSION"}, answered)
        Dim first = Out(dest)
        If dest.EndsWith(".tif") Then
            Assert.Equal(pages, Frames(first))
        ElseIf pages > 1 Then
            Assert.Equal(pages, Directory.GetFiles(work, "a_0000?.jpg").Length)
            first = Out("a_00001.jpg")
        End If
        Assert.InRange(PixelWidth(first), width - 2, width + 2)
        ' The page's white corner stays white.
        Using b As New Bitmap(first)
            Assert.True(b.GetPixel(2, 2).GetBrightness() > 0.9)
        End Using
    End Sub

    <Fact>
    Public Sub PdfSplitsIntoNumberedPdfs()
        Assert.Equal(0, Convert($"in={[In]("three.pdf")};out={Out("p[+0001].pdf")}"))
        Assert.Equal({"p0001.pdf", "p0002.pdf", "p0003.pdf"}, Directory.GetFiles(work, "p*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal(1, PdfPages(Out("p0003.pdf")))
    End Sub

    <Fact>
    Public Sub PdfAppendsToPdfWithOw2()
        File.Copy([In]("one.pdf"), Out("a.pdf"))
        Assert.Equal(0, Convert($"in={[In]("three.pdf")};out={Out("a.pdf")};ow=2"))
        Assert.Equal(4, PdfPages(Out("a.pdf")))
    End Sub

    <Fact>
    Public Sub AppendOfANonPdfKeepsTheExistingPdf()
        File.Copy([In]("three.pdf"), Out("a.pdf"))
        Assert.Equal(106, Convert($"in={[In]("bad.pdf")};out={Out("a.pdf")};ow=2;err=0"))
        Assert.Equal(3, PdfPages(Out("a.pdf")))
        Assert.Contains("Error: Append PDF failed.", File.ReadAllText(Directory.GetFiles(Out("home/.config/LanroFenErrorLog"), "*.txt").Single()))
        ' With no existing PDF the failed append ends the same way and leaves no file.
        Assert.Equal(106, Convert($"in={[In]("bad.pdf")};out={Out("b.pdf")};ow=2;err=0"))
        Assert.False(File.Exists(Out("b.pdf")))
    End Sub

    <Fact>
    Public Sub PdfAppendsToTiffWithOw2()
        File.Copy([In]("pages.tif"), Out("a.tif"))
        Assert.Equal(0, Convert($"in={[In]("three.pdf")};out={Out("a.tif")};ow=2;res=40"))
        Assert.Equal(6, Frames(Out("a.tif")))
        Assert.Equal(160, PixelWidth(Out("a.tif")))
        ' A picture is added as a page too.
        Assert.Equal(0, Convert($"in={[In]("colour.png")};out={Out("a.tif")};ow=2"))
        Assert.Equal(7, Frames(Out("a.tif")))
    End Sub

    <Fact>
    Public Sub PdfSplitWithABadSerialNumberWritesNothing()
        Assert.Equal(ExitStatus(300), Convert($"in={[In]("three.pdf")};out={Out("p[+ab].pdf")};err=0"))
        Assert.False(File.Exists("error"))
        Assert.Empty(Directory.GetFiles(work, "*.pdf"))
    End Sub

    <Fact>
    Public Sub ExistingOutputIsReplacedOnlyWithOw1()
        File.WriteAllText(Out("a.png"), "old")
        Assert.Equal(ExitStatus(300), Convert($"in={[In]("colour.png")};out={Out("a.png")};err=0"))
        Assert.Equal("old", File.ReadAllText(Out("a.png")))
        Assert.Equal(0, Convert($"in={[In]("colour.png")};out={Out("a.png")};ow=1"))
        Assert.Equal(160, PixelWidth(Out("a.png")))
    End Sub

    ''' <summary>Each error ends the run with its code and a line in the dated log; err=0 keeps the boxes away.</summary>
    <Theory>
    <InlineData("in=colour.png;out=;err=0", 102, "Syntax error:  One or more command elements are blank.")>
    <InlineData("out=a.pdf;err=0", 103, "Incorrect command: Source file is missing.")>
    <InlineData("in=colour.png;err=0", 104, "Incorrect command: Destination file is missing.")>
    <InlineData("in=none.png;out=a.pdf;err=0", 105, "Source file does not exist.")>
    <InlineData("in=one.pdf;out=a.pdf;err=0", 106, "PDF-to-PDF not allowed (except append or serialize).")>
    <InlineData("in=bad.png;out=a.pdf;err=0", 107, "Cannot open file.")>
    <InlineData("in=short.dat;out=a.pdf;err=0", 107, "Cannot open file.")>
    <InlineData("in=colour.png;out=nodir/a.pdf;err=0", 200, "SavePDF2")>
    <InlineData("in=colour.png;out=colour.jpg;err=0", 300, "Output file already exists. No overwrite.")>
    Public Sub ErrorsEndWithTheirCodeAndALogLine(ByVal options As String, ByVal code As Integer, ByVal logged As String)
        ' Names of inputs are taken from the input folder, outputs go to the test's own folder.
        options = Text.RegularExpressions.Regex.Replace(options, "in=(\w+\.\w+)", Function(m) "in=" & [In](m.Groups(1).Value))
        options = Text.RegularExpressions.Regex.Replace(options, "out=(colour\.jpg)", Function(m) "out=" & [In](m.Groups(1).Value))
        options = Text.RegularExpressions.Regex.Replace(options, "out=([\w/]+\.pdf)", Function(m) "out=" & Out(m.Groups(1).Value))
        Assert.Equal(ExitStatus(code), Convert(options))
        Dim log = Directory.GetFiles(Out("home/.config/LanroFenErrorLog"), "*.txt").Single()
        Assert.Matches("^\d{8}\.txt$", Path.GetFileName(log))
        Assert.Contains("Error: " & logged, File.ReadAllText(log))
        ' The blank-element check runs before the options are read, so its box shows even then.
        Assert.Equal(If(code = 102, 1, 0), answered.Count)
    End Sub

    <Fact>
    Public Sub ErrorsShowAMessageWithoutErr0()
        Assert.Equal(105, Convert($"in={Out("none.png")};out={Out("a.pdf")}"))
        Assert.Equal({"Error Information"}, answered)
    End Sub

    ''' <summary>serialize: "[+n]" becomes n plus the page index at n's width; a bad field gives "error".</summary>
    <Theory>
    <InlineData("/x/p[+0001].pdf", 0, "/x/p0001.pdf")>
    <InlineData("scan[+0007].tif", 3, "scan0010.tif")>
    <InlineData("p[+9].pdf", 1, "p0.pdf")>
    <InlineData("p[+0001.pdf", 0, "error")>
    <InlineData("p[+].pdf", 0, "error")>
    <InlineData("p[+a1].pdf", 0, "error")>
    Public Sub SerializeNumbersPages(ByVal template As String, ByVal page As Integer, ByVal expected As String)
        Assert.Equal(expected, LanroFen.ModuleStart.serialize(template, page))
    End Sub

End Class
