' Stand-in for the commercial O2S.Components.PDF4NET library, on PDFsharp.
' Colours, brushes, pens, fonts, alignment and colour-space types the callers use.

Namespace Graphics

    Public Class PDFRgbColor
        Public Property R As Integer
        Public Property G As Integer
        Public Property B As Integer

        Public Sub New(r As Integer, g As Integer, b As Integer)
            Me.R = r
            Me.G = g
            Me.B = b
        End Sub

        ''' <summary>The colour with an opacity from 0 (clear) to 1 (opaque).</summary>
        Friend Function ToXColor(opacity As Double) As XColor
            Return XColor.FromArgb(CInt(Math.Round(Math.Max(0, Math.Min(1, opacity)) * 255)), R And 255, G And 255, B And 255)
        End Function
    End Class

    Public Class PDFBrush
        Public Property Color As PDFRgbColor

        Public Sub New()
            Color = New PDFRgbColor(0, 0, 0)
        End Sub

        Public Sub New(color As PDFRgbColor)
            Me.Color = color
        End Sub

        Public Sub New(brush As PDFBrush)
            Color = If(brush Is Nothing, New PDFRgbColor(0, 0, 0), brush.Color)
        End Sub

        Friend Function ToXBrush(opacity As Double) As XBrush
            Return New XSolidBrush(Color.ToXColor(opacity))
        End Function
    End Class

    Public Class PDFPen
        Public Property Color As PDFRgbColor
        Public Property Width As Double = 1

        Public Sub New(color As PDFRgbColor)
            Me.Color = color
        End Sub

        Public Sub New(color As PDFRgbColor, width As Double)
            Me.Color = color
            Me.Width = width
        End Sub

        Friend Function ToXPen(opacity As Double) As XPen
            Return New XPen(Color.ToXColor(opacity), Width)
        End Function
    End Class

    Namespace Fonts

        Public Enum PDFFontFace
            Helvetica
            TimesRoman
            Courier
        End Enum

        Public Class PDFFont
            Public Property Face As PDFFontFace
            Public Property Size As Double
            Public Property Bold As Boolean
            Public Property Italic As Boolean
            Public Property Underline As Boolean

            Public Sub New(face As PDFFontFace, size As Double)
                FontSetup.Ensure()
                Me.Face = face
                Me.Size = size
            End Sub

            Friend ReadOnly Property FamilyName As String
                Get
                    Select Case Face
                        Case PDFFontFace.TimesRoman : Return "Times New Roman"
                        Case PDFFontFace.Courier : Return "Courier New"
                        Case Else : Return "Helvetica"
                    End Select
                End Get
            End Property

            Friend ReadOnly Property Style As XFontStyleEx
                Get
                    Dim s As XFontStyleEx = XFontStyleEx.Regular
                    If Bold Then s = s Or XFontStyleEx.Bold
                    If Italic Then s = s Or XFontStyleEx.Italic
                    If Underline Then s = s Or XFontStyleEx.Underline
                    Return s
                End Get
            End Property

            Friend Function ToXFont() As XFont
                FontSetup.Ensure()
                Return New XFont(FamilyName, Size, Style)
            End Function
        End Class

    End Namespace

    ' In this namespace (not Graphics.Text) because 008's Form1.SaveFile.vb names it with the
    ' Graphics imports only.
    Public Enum PDFTextAlign
        TopLeft
        TopCenter
        TopRight
    End Enum

    Namespace Shapes
        ''' <summary>None and No both stretch the image to the given rectangle.</summary>
        Public Enum PDFKeepAspectRatio
            None = 0
            No = 0
        End Enum
    End Namespace

    Namespace ColorSpaces
        Public Class PDFICCColorSpace
            Public Property ProfileData As Byte()

            ''' <summary>Colour components from the profile header's colour space (bytes 16-19).</summary>
            Friend ReadOnly Property Components As Integer
                Get
                    If ProfileData Is Nothing OrElse ProfileData.Length < 20 Then Return 3
                    Select Case System.Text.Encoding.ASCII.GetString(ProfileData, 16, 4)
                        Case "GRAY" : Return 1
                        Case "CMYK" : Return 4
                        Case Else : Return 3
                    End Select
                End Get
            End Property
        End Class
    End Namespace

End Namespace
