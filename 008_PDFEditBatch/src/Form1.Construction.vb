Imports O2S.Components.PDF4NET.Graphics.Text
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics.Shapes
Imports O2S.Components.PDF4NET.Graphics

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The upper bound 999999 is inclusive, giving 1,000,000 slots that stay Nothing until filled.
    ''' An index of 1,000,000 or more throws IndexOutOfRangeException.
    ''' </summary>
    Private filenamearray(999999) As String
    ''' <summary>
    ''' Both bounds are inclusive, so this is 11 rows by 1,000,000 columns: 11,000,000 Booleans,
    ''' about 11 MB, allocated every time the form is constructed.
    ''' </summary>
    Private pagesmatrix(10, 999999) As Boolean
    ''' <summary>
    ''' Ten flags, indices 0 to 9, all False until set.
    ''' </summary>
    Private editmatrix(9) As Boolean
    Private genericfont As New PDFFont(PDFFontFace.Helvetica, 10)
    ''' <summary>
    ''' RGB 0, 0, 0 is black. The watermark brush below starts with the same colour.
    ''' </summary>
    Private genericbrush As New PDFBrush(New PDFBrush(New PDFRgbColor(0, 0, 0)))
    ''' <summary>
    ''' Watermarks default to 60 point, six times the 10 point size of genericfont.
    ''' </summary>
    Private watermark_font As New PDFFont(PDFFontFace.Helvetica, 60)
    Private watermark_brush As New PDFBrush(New PDFBrush(New PDFRgbColor(0, 0, 0)))
    Private watermark_angle As Integer = 45
    Private cm As Single = 1.0F

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates every control declared below. Until it runs those fields are
    ''' Nothing, so no control may be used before this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call. From the finalizer it is False, and
        ' managed components must not be touched then.
        If disposing Then
            ' components stays Nothing when the designer created no component that needs the
            ' container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whatever the value of disposing, so its own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
#End Region

End Class
