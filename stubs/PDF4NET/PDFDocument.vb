' Stand-in for the commercial O2S.Components.PDF4NET library, on PDFsharp.
' The document, its pages and how it is saved (plain, incrementally page by page, PDF/A, or
' linearized for Fast Web View through Debian's qpdf).

Public Enum PDFPageSize
    pageLetter
End Enum

Public Enum PDFPageOrientation
    Portrait
    Landscape
End Enum

Public Enum PDFDocumentSaveFormat
    PDF = 0
    PDFA = 1
End Enum

Public Class PDFDocumentSaveOptions
    Public Property SaveFormat As PDFDocumentSaveFormat = PDFDocumentSaveFormat.PDF
    Public Property FastWebView As Boolean
End Class

Public Class PDFPage
    Friend PdfPage As PdfSharp.Pdf.PdfPage
    Friend Document As PDFDocument
    Private _canvas As PDFCanvas

    Friend Sub New(document As PDFDocument, page As PdfSharp.Pdf.PdfPage)
        Me.Document = document
        PdfPage = page
    End Sub

    Public ReadOnly Property Canvas As PDFCanvas
        Get
            If _canvas Is Nothing Then _canvas = New PDFCanvas(Me)
            Return _canvas
        End Get
    End Property

    Friend Sub Flush()
        If _canvas IsNot Nothing Then _canvas.Flush()
    End Sub

    ''' <summary>The visible area (crop box, else media box).</summary>
    Private ReadOnly Property Visible As PdfRectangle
        Get
            If PdfPage.Elements.ContainsKey("/CropBox") Then
                Dim c As PdfRectangle = PdfPage.Elements.GetRectangle("/CropBox")
                Dim m As PdfRectangle = PdfPage.MediaBox
                Return New PdfRectangle(New XPoint(Math.Max(c.X1, m.X1), Math.Max(c.Y1, m.Y1)), New XPoint(Math.Min(c.X2, m.X2), Math.Min(c.Y2, m.Y2)))
            End If
            Return PdfPage.MediaBox
        End Get
    End Property

    ''' <summary>Width of the visible area in points. Setting it sizes the page.</summary>
    Public Property Width As Double
        Get
            Return Visible.Width
        End Get
        Set(value As Double)
            SetBox(value, Height)
        End Set
    End Property

    ''' <summary>Height of the visible area in points. Setting it sizes the page.</summary>
    Public Property Height As Double
        Get
            Return Visible.Height
        End Get
        Set(value As Double)
            SetBox(Width, value)
        End Set
    End Property

    ''' <summary>Left of the visible area from the page's left edge, in points.</summary>
    Public ReadOnly Property VisibleLeft As Double
        Get
            Return Visible.X1 - PdfPage.MediaBox.X1
        End Get
    End Property

    ''' <summary>Top of the visible area from the page's top edge, in points (y down).</summary>
    Public ReadOnly Property VisibleTop As Double
        Get
            Return PdfPage.MediaBox.Y2 - Visible.Y2
        End Get
    End Property

    Public WriteOnly Property Size As PDFPageSize
        Set(value As PDFPageSize)
            ' pageLetter: 8.5 x 11 inches, keeping the orientation the page has.
            If Width > Height Then SetBox(792, 612) Else SetBox(612, 792)
        End Set
    End Property

    Public Property Orientation As PDFPageOrientation
        Get
            Return If(Width > Height, PDFPageOrientation.Landscape, PDFPageOrientation.Portrait)
        End Get
        Set(value As PDFPageOrientation)
            If value <> Orientation Then SetBox(Height, Width)
        End Set
    End Property

    Private Sub SetBox(w As Double, h As Double)
        PdfPage.Elements.Remove("/CropBox")
        PdfPage.MediaBox = New PdfRectangle(New XPoint(0, 0), New XPoint(w, h))
    End Sub
End Class

Public Class PDFPageCollection
    Private ReadOnly _document As PDFDocument
    Friend ReadOnly List As New List(Of PDFPage)

    Friend Sub New(document As PDFDocument)
        _document = document
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As PDFPage
        Get
            Return List(index)
        End Get
    End Property

    ''' <summary>Adds a page. A page of this document is listed again (SavePage then writes it);
    ''' a page of another file is copied in.</summary>
    Public Sub Add(page As PDFPage)
        If page.Document Is _document Then
            List.Add(page)
            Return
        End If
        Dim source As PdfSharp.Pdf.PdfPage = page.PdfPage
        Dim imported As PDFFile.PDFImportedPage = TryCast(page, PDFFile.PDFImportedPage)
        If imported IsNot Nothing AndAlso imported.SourcePage IsNot Nothing Then source = imported.SourcePage
        page.Flush()
        Dim copy As PdfSharp.Pdf.PdfPage = _document.Doc.AddPage(source)
        If page.Document Is Nothing Then
            ' A page just extracted from a file now stands for its copy in this document.
            page.Document = _document
            page.PdfPage = copy
            List.Add(page)
        Else
            List.Add(New PDFFile.PDFImportedPage(_document, copy, source))
        End If
    End Sub
End Class

Public Class PDFDocument
    Implements IDisposable

    Friend Doc As PdfSharp.Pdf.PdfDocument
    Private ReadOnly _pages As PDFPageCollection
    Private _saveStream As Stream
    Private _savedPages As List(Of PDFPage)

    ''' <summary>Kept as given; it unlocks nothing.</summary>
    Public Property SerialNumber As String
    Public Property OutputIntents As PDFOutputIntentCollection
    Public Property Metadata As PDFXMPMetadata

    Public Sub New()
        FontSetup.Ensure()
        Doc = New PdfSharp.Pdf.PdfDocument()
        _pages = New PDFPageCollection(Me)
    End Sub

    ''' <summary>Opens a file for changes; userPassword may be empty. A wrong or missing password
    ''' throws an exception whose message holds "Invalid password".</summary>
    Public Sub New(fileName As String, userPassword As Byte())
        Me.New()
        Dim password As String = ""
        If userPassword IsNot Nothing Then password = System.Text.Encoding.GetEncoding(28591).GetString(userPassword)
        Dim source As PdfSharp.Pdf.PdfDocument
        Try
            source = PDFFile.PDFFile.OpenImport(fileName, password)
        Catch ex As Exception When ex.Message.IndexOf("password", StringComparison.OrdinalIgnoreCase) >= 0
            Throw New Exception("Invalid password. " & ex.Message, ex)
        End Try
        For Each p As PdfSharp.Pdf.PdfPage In source.Pages
            _pages.List.Add(New PDFFile.PDFImportedPage(Me, Doc.AddPage(p), p))
        Next
        If source.Info.Title <> "" Then Doc.Info.Title = source.Info.Title
        If source.Info.Author <> "" Then Doc.Info.Author = source.Info.Author
        If source.Info.Subject <> "" Then Doc.Info.Subject = source.Info.Subject
        If source.Info.Keywords <> "" Then Doc.Info.Keywords = source.Info.Keywords
    End Sub

    Public ReadOnly Property Pages As PDFPageCollection
        Get
            Return _pages
        End Get
    End Property

    ''' <summary>Adds a blank Letter page (612 x 792 points).</summary>
    Public Function AddPage() As PDFPage
        Dim p As PdfSharp.Pdf.PdfPage = Doc.AddPage()
        p.MediaBox = New PdfRectangle(New XPoint(0, 0), New XPoint(612, 792))
        Dim page As New PDFPage(Me, p)
        _pages.List.Add(page)
        Return page
    End Function

    Public Sub Save(fileName As String)
        Save(fileName, Nothing)
    End Sub

    Public Sub Save(fileName As String, options As PDFDocumentSaveOptions)
        Dim pdf As Byte() = Bytes(Build(_pages.List), options)
        If options IsNot Nothing AndAlso options.FastWebView Then
            Dim plain As String = System.IO.Path.GetTempFileName()
            Dim linear As String = System.IO.Path.GetTempFileName()
            Try
                File.WriteAllBytes(plain, pdf)
                Linearize(plain, linear)
                File.WriteAllBytes(fileName, File.ReadAllBytes(linear))
            Finally
                File.Delete(plain)
                File.Delete(linear)
            End Try
        Else
            File.WriteAllBytes(fileName, pdf)
        End If
    End Sub

    ''' <summary>Starts a save to the stream: the file written by EndSave holds the pages passed to
    ''' SavePage, in that order.</summary>
    Public Sub BeginSave(stream As Stream)
        _saveStream = stream
        _savedPages = New List(Of PDFPage)
    End Sub

    Public Sub SavePage(index As Integer)
        If _savedPages Is Nothing Then Throw New InvalidOperationException("BeginSave must be called before SavePage.")
        Dim page As PDFPage = _pages(index)
        page.Flush()
        _savedPages.Add(page)
    End Sub

    Public Sub EndSave()
        If _savedPages Is Nothing Then Throw New InvalidOperationException("BeginSave must be called before EndSave.")
        Dim pdf As Byte() = Bytes(Build(_savedPages), Nothing)
        _saveStream.Write(pdf, 0, pdf.Length)
        _saveStream.Flush()
        _saveStream = Nothing
        _savedPages = Nothing
    End Sub

    ''' <summary>The PDFsharp document to write: this one when the pages are its own in order, else
    ''' a copy holding just the pages listed.</summary>
    Private Function Build(pages As List(Of PDFPage)) As PdfSharp.Pdf.PdfDocument
        For Each p As PDFPage In _pages.List
            p.Flush()
        Next
        If pages.Count = 0 Then Throw New InvalidOperationException("The document has no pages to save.")
        Dim output As PdfSharp.Pdf.PdfDocument = Doc
        Dim same As Boolean = pages.Count = Doc.Pages.Count
        For i As Integer = 0 To pages.Count - 1
            If Not same Then Exit For
            same = pages(i).PdfPage Is Doc.Pages(i)
        Next
        If Not same Then
            Dim ms As New MemoryStream()
            Doc.Save(ms, False)
            ms.Position = 0
            Dim all As PdfSharp.Pdf.PdfDocument = PdfReader.Open(ms, PdfDocumentOpenMode.Import)
            Dim index As New Dictionary(Of PdfSharp.Pdf.PdfPage, Integer)
            For i As Integer = 0 To Doc.Pages.Count - 1
                index(Doc.Pages(i)) = i
            Next
            output = New PdfSharp.Pdf.PdfDocument()
            For Each p As PDFPage In pages
                output.AddPage(all.Pages(index(p.PdfPage)))
            Next
            output.Info.Title = Doc.Info.Title
            output.Info.Author = Doc.Info.Author
            output.Info.Subject = Doc.Info.Subject
            output.Info.Keywords = Doc.Info.Keywords
        End If
        Return output
    End Function

    ''' <summary>The file's bytes: with the output intents, and for PDF/A its identification.</summary>
    Private Function Bytes(output As PdfSharp.Pdf.PdfDocument, options As PDFDocumentSaveOptions) As Byte()
        PdfA.AddOutputIntents(output, OutputIntents)
        Dim ms As New MemoryStream()
        output.Save(ms, False)
        Dim pdf As Byte() = ms.ToArray()
        If options IsNot Nothing AndAlso options.SaveFormat = PDFDocumentSaveFormat.PDFA Then pdf = PdfA.Identify(pdf)
        Return pdf
    End Function

    ''' <summary>Fast Web View: Debian's qpdf linearizes the file.</summary>
    Private Shared Sub Linearize(source As String, dest As String)
        Dim psi As New System.Diagnostics.ProcessStartInfo("qpdf", "--linearize """ & source & """ """ & dest & """")
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        psi.RedirectStandardOutput = True
        psi.CreateNoWindow = True
        Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
            Dim err As String = proc.StandardError.ReadToEnd()
            proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            ' qpdf exits 0 on success and 3 on success with warnings.
            If proc.ExitCode <> 0 AndAlso proc.ExitCode <> 3 Then Throw New IOException("qpdf --linearize failed: " & err)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Doc IsNot Nothing Then
            For Each p As PDFPage In _pages.List
                Try
                    p.Flush()
                Catch
                End Try
            Next
            Doc.Dispose()
            Doc = Nothing
        End If
    End Sub
End Class
