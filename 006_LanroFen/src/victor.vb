'declarations and defines for Victor utility package.

Imports System.Runtime.InteropServices

''' <summary>
''' Declares the structures, numeric codes and native entry points through which the program drives
''' an image library in TIFFTEK2.DLL, plus module-level variables the whole program shares. Images
''' travel as imgdes descriptors passed ByRef, so the native side can fill or change them. An
''' allocate or load call fills one, processing calls mostly take a source and a result descriptor,
''' and save, view or print calls consume one. File-information calls fill format-specific
''' structures such as TiffData, JpegData, GifData or PngData. Nearly every entry point returns an
''' Integer checked against NO_ERROR and the negative error constants. The per-format codes from
''' -100 down overlap, so only the call that produced a code tells which family it belongs to.
''' </summary>
Module victor

    ' ---- Types -----
    Structure imgdes
        ''' <summary>
        ''' The DLL reads and writes this structure through a ByRef reference. Its eleven fields
        ''' (the four addresses as IntPtr, the rest 32-bit) must keep this order and these widths
        ''' with sequential layout. A reordered or retyped field shifts every field after it on the
        ''' native side.
        ''' </summary>
        Dim ibuff As IntPtr
        ''' <summary>
        ''' stx, sty, endx and endy bound the working area, in the same order as setimagearea's four
        ''' Integer arguments. imageareatorect and recttoimagearea move this area to and from a
        ''' RECT.
        ''' </summary>
        Dim stx As Integer
        Dim sty As Integer
        Dim endx As Integer
        Dim endy As Integer
        Dim buffwidth As Integer
        ''' <summary>
        ''' palette is held as an address and colors as a separate 32-bit count. Copying an imgdes
        ''' by assignment copies these addresses, so both copies refer to the same palette and pixel
        ''' memory.
        ''' </summary>
        Dim palette As IntPtr
        Dim colors As Integer
        Dim imgtype As Integer
        Dim bmh As IntPtr
        Dim hBitmap As IntPtr
    End Structure


    ''' <summary>
    ''' Nine Integers and two Shorts make 40 bytes (4+4+4+2+2+4*6). bmpinfo and bmpinfofrombuffer
    ''' fill it ByRef, so biPlanes and biBitCount must stay Short. Widening either to Integer moves
    ''' every later field by two bytes on the native side.
    ''' </summary>
    Structure BITMAPINFOHEADER
        Dim biSize As Integer
        Dim biWidth As Integer
        Dim biHeight As Integer
        Dim biPlanes As Short
        Dim biBitCount As Short
        Dim biCompression As Integer
        Dim biSizeImage As Integer
        Dim biXPelsPerMeter As Integer
        Dim biYPelsPerMeter As Integer
        Dim biClrUsed As Integer
        Dim biClrImportant As Integer
    End Structure

    ''' <summary>
    ''' Four bytes in the order blue, green, red, reserved, not red first. The palette loaders such
    ''' as loadbmppalette, loadgifpalette and loadtifpalette take one ByRef RGBQUAD. rgb2hsv and
    ''' hsv2rgb pair it with HSVTRIPLE plus a colors count.
    ''' </summary>
    Structure RGBQUAD
        Dim rgbBlue As Byte
        Dim rgbGreen As Byte
        Dim rgbRed As Byte
        Dim rgbReserved As Byte
    End Structure

    ''' <summary>
    ''' Three bytes with no fourth member, so a table of these takes 3 bytes per entry against 4 for
    ''' RGBQUAD. rgb2hsv and hsv2rgb take one table of each kind and one shared colors count.
    ''' </summary>
    Structure HSVTRIPLE ' hue saturation value
        Dim hue As Byte
        Dim saturation As Byte
        Dim value As Byte
    End Structure

    ''' <summary>
    ''' Left, top, right, bottom as 32-bit Integers, 16 bytes in all. drawhisto, printimage and
    ''' printimagenoeject take it ByRef. imageareatorect and recttoimagearea exchange it with the
    ''' four area fields of an imgdes.
    ''' </summary>
    Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' Two 32-bit fields, 8 bytes. The VER_PLATFORM_* constants declared further down share its
    ''' platformID naming.
    ''' </summary>
    Structure MYVERSIONINFO
        Dim version As Integer
        Dim platformID As Integer
    End Structure

    ''' <summary>
    ''' Five 32-bit Integers followed by eight Bytes, 28 bytes in sequential order. FW_NORMAL,
    ''' ANSI_CHARSET, OUT_DEFAULT_PRECIS, CLIP_DEFAULT_PRECIS, DEFAULT_QUALITY, DEFAULT_PITCH and
    ''' FF_DONTCARE below are named for its members. Every one of those but FW_NORMAL is 0, and 400
    ''' fits the Integer lfWeight.
    ''' </summary>
    Structure LOGFONT
        Dim lfHeight As Integer
        Dim lfWidth As Integer
        Dim lfEscapement As Integer
        Dim lfOrientation As Integer
        Dim lfWeight As Integer
        Dim lfItalic As Byte
        Dim lfUnderline As Byte
        Dim lfStrikeOut As Byte
        Dim lfCharSet As Byte
        Dim lfOutPrecision As Byte
        Dim lfClipPrecision As Byte
        Dim lfQuality As Byte
        Dim lfPitchAndFamily As Byte
    End Structure

    ' twain data types
    Structure TiffData
        ''' <summary>
        ''' Nine Integers, 36 bytes, filled ByRef by tiffinfo, tiffinfofrombuffer, tiffinfopage and
        ''' tiffinfopagebyindex. The module-level tdata has this type.
        ''' </summary>
        Dim ByteOrder As Integer
        Dim width As Integer
        Dim length As Integer
        Dim BitsPSample As Integer
        Dim comp As Integer
        Dim SamplesPPixel As Integer
        Dim PhotoInt As Integer
        Dim PlanarCfg As Integer
        Dim vbitcount As Integer
    End Structure

    ''' <summary>
    ''' The first nine fields repeat TiffData in the same order and width, so both types share
    ''' offsets 0 through 35. The seven extra Integers sit at 36 through 63. tiffinfopagebyindexex
    ''' is the one declaration that takes this larger type, and tdataex holds one.
    ''' </summary>
    Structure TiffDataEx
        Dim ByteOrder As Integer
        Dim width As Integer
        Dim length As Integer
        Dim BitsPSample As Integer
        Dim comp As Integer
        Dim SamplesPPixel As Integer
        Dim PhotoInt As Integer
        Dim PlanarCfg As Integer
        Dim vbitcount As Integer
        Dim xres As Integer
        Dim yres As Integer
        Dim resunit As Integer
        Dim fillorder As Integer
        Dim rowsperstrip As Integer
        Dim orientation As Integer
        Dim IFDofs As Integer
    End Structure

    ''' <summary>
    ''' Thirteen Integers, 52 bytes, filled ByRef by tgainfo. ABPerPix sits beside BPerPix, and
    ''' loadtgawithalpha takes a second imgdes for alpha.
    ''' </summary>
    Structure TgaData
        Dim IDfieldchars As Integer
        Dim width As Integer
        Dim length As Integer
        Dim ColorMapType As Integer
        Dim ImageType As Integer
        Dim ColorMapEntryBits As Integer
        Dim Xorigin As Integer
        Dim Yorigin As Integer
        Dim BPerPix As Integer
        Dim ABPerPix As Integer
        Dim ScreenOrigin As Integer
        Dim Interleave As Integer
        Dim vbitcount As Integer
    End Structure

    ''' <summary>
    ''' Eight Integers, 32 bytes, filled ByRef by pcxinfo. No buffer-based PCX info call is declared
    ''' alongside it.
    ''' </summary>
    Structure PcxData
        Dim PCXvers As Integer
        Dim width As Integer
        Dim length As Integer
        Dim BPPixel As Integer
        Dim Nplanes As Integer
        Dim BytesPerLine As Integer
        Dim PalInt As Integer
        Dim vbitcount As Integer
    End Structure

    ''' <summary>
    ''' Ten Integers, 40 bytes, filled by jpeginfo and jpeginfofrombuffer. JpegDataEx begins with
    ''' these same ten fields in the same order.
    ''' </summary>
    Structure JpegData
        Dim ftype As Integer
        Dim width As Integer
        Dim length As Integer
        Dim comps As Integer
        Dim precision As Integer
        Dim sampfac0 As Integer
        Dim sampfac1 As Integer
        Dim sampfac2 As Integer
        Dim sampfac3 As Integer
        Dim vbitcount As Integer
    End Structure

    ''' <summary>
    ''' One Integer and four Bytes pack into 8 bytes with no padding. width and length are Bytes
    ''' here, so a thumbnail dimension is held in the range 0 to 255.
    ''' </summary>
    Structure JPEG_THUMB_DATA
        Dim hasThumbNail As Integer
        Dim width As Byte
        Dim length As Byte
        Dim bitcount As Byte
        Dim coding As Byte
    End Structure

    ''' <summary>
    ''' The first ten fields match JpegData at offsets 0 to 39. xres, yres and resunit take 40 to
    ''' 51, and the nested thumbNail adds 8 bytes at offset 52, for 60 bytes in total. jpeginfoex
    ''' and jpeginfofrombufferex fill it.
    ''' </summary>
    Structure JpegDataEx
        Dim ftype As Integer
        Dim width As Integer
        Dim length As Integer
        Dim comps As Integer
        Dim precision As Integer
        Dim sampfac0 As Integer
        Dim sampfac1 As Integer
        Dim sampfac2 As Integer
        Dim sampfac3 As Integer
        Dim vbitcount As Integer
        Dim xres As Integer
        Dim yres As Integer
        Dim resunit As Integer
        Dim thumbNail As JPEG_THUMB_DATA
    End Structure

    ''' <summary>
    ''' Nine Integers, 36 bytes. gifinfo and gifinfofrombuffer fill it alone, and gifinfoframe fills
    ''' it together with the global and per-frame structures.
    ''' </summary>
    Structure GifData
        Dim width As Integer
        Dim length As Integer
        Dim BitsColRes As Integer
        Dim BitsPPixel As Integer
        Dim BckCol As Integer
        Dim Laceflag As Integer
        Dim codesize As Integer
        Dim GIFvers As Integer
        Dim vbitcount As Integer
    End Structure


    ''' <summary>
    ''' Five Integers, 20 bytes, handed ByRef to savegifframe. The same type is the first member of
    ''' GifGlobalData.
    ''' </summary>
    Structure GifGlobalSaveData
        Dim scrwidth As Integer
        Dim scrlength As Integer
        Dim hasColorMap As Integer ' TRUE or FALSE
        Dim bckColor As Integer ' palette entry for screen background
        Dim looop As Integer ' number of loops of animation
    End Structure

    ''' <summary>
    ''' Seven Integers, 28 bytes, handed ByRef to savegifframe beside GifGlobalSaveData and a mode.
    ''' The same type is the first member of GifFrameData.
    ''' </summary>
    Structure GifFrameSaveData
        Dim startx As Integer
        Dim starty As Integer
        Dim hasColorMap As Integer ' TRUE or FALSE
        Dim delay As Integer
        Dim transColor As Integer ' 0 to 255 or gifNO_TRANSPARENT = 512
        Dim removeBy As Integer ' specifies how graphic areas are handled after delay
        Dim waitForUserInput As Integer ' TRUE or FALSE
    End Structure

    ''' <summary>
    ''' saveData is a nested value at offset 0, 20 bytes, followed by six Integers for 44 bytes in
    ''' total. After gifinfoallframes, gifinfoframe or loadgifframe fills it, saveData already has
    ''' the exact type savegifframe takes.
    ''' </summary>
    Structure GifGlobalData
        Dim saveData As GifGlobalSaveData
        Dim BitsPPixel As Integer
        Dim colorRes As Integer
        Dim pixelAspectRatio As Integer
        Dim commentOffset As Integer
        Dim colors As Integer
        Dim colorMapOffset As Integer
    End Structure

    ''' <summary>
    ''' saveData occupies the first 28 bytes, then nine Integers follow, 64 bytes in total.
    ''' gifinfoallframes and its buffer form take one of these with a frameElem count, and
    ''' gifinfoframe takes one with a frameTarget number.
    ''' </summary>
    Structure GifFrameData
        Dim saveData As GifFrameSaveData
        Dim vbitcount As Integer
        Dim width As Integer
        Dim length As Integer
        Dim frame As Integer ' frame no
        Dim interlace As Integer
        Dim codesize As Integer
        Dim colors As Integer
        Dim colorMapOffset As Integer
        Dim rasterDataOffset As Integer
    End Structure

    ''' <summary>
    ''' Sequential layout aligns byteCount to 4 bytes. isPresent takes bytes 0 to 3, data0 to data4
    ''' take 4 to 8, three padding bytes follow, and byteCount lands at 12, so each instance is 16
    ''' bytes. Changing a Byte to another width moves byteCount.
    ''' </summary>
    Structure PNGTRANSINFO
        Dim isPresent As Integer
        Dim data0 As Byte
        Dim data1 As Byte
        Dim data2 As Byte
        Dim data3 As Byte
        Dim data4 As Byte
        Dim byteCount As Integer
    End Structure

    ''' <summary>
    ''' A single 32-bit field, so it takes 4 bytes inside PngData between physUnits and offsXoffset.
    ''' </summary>
    Structure PNGSIGBITS
        Dim sb_long As Integer 'sb_long might have 4 sub values, one for each byte (0 to 3),
        'with some not used depending on the sig bit values
    End Structure


    ''' <summary>
    ''' Ten Integers take offsets 0 to 39, and transData and backData take 16 bytes each at 40 and
    ''' 56. igamma through physUnits sit at 72 to 87, sigBit at 88, and the three offs fields at 92
    ''' to 103, for 104 bytes in total. pnginfo and pnginfofrombuffer fill it, so any padding change
    ''' inside PNGTRANSINFO shifts every later field.
    ''' </summary>
    Structure PngData
        Dim width As Integer
        Dim length As Integer
        Dim bitDepth As Integer
        Dim vbitcount As Integer
        Dim colorType As Integer
        Dim interlaced As Integer
        Dim imageId As Integer
        Dim channels As Integer
        Dim pixelDepth As Integer
        Dim rowBytes As Integer
        Dim transData As PNGTRANSINFO
        Dim backData As PNGTRANSINFO
        Dim igamma As Integer
        Dim physXres As Integer
        Dim physYres As Integer
        Dim physUnits As Integer
        Dim sigBit As PNGSIGBITS
        Dim offsXoffset As Integer
        Dim offsYoffset As Integer
        Dim offsUnits As Integer
    End Structure


    ''' <summary>
    ''' Two Shorts, 4 bytes, filled by Victorversionex. flags is tested against the VIC_VS_* bits
    ''' declared below.
    ''' </summary>
    Structure VIC_VERSION_INFO
        Dim version As Short
        Dim flags As Short
    End Structure

    ''' <summary>
    ''' Held as a 32-bit Integer, the same width as the key parameter of unlockLZW.
    ''' </summary>
    Public Const LZWKEY As Integer = 29031947

    ' --- Constants -----
    Public Const THUMB_CODE_JPEG As Short = 16
    ''' <summary>
    ''' Declared as Short, but the values 16, 17 and 19 also fit in a Byte such as
    ''' JPEG_THUMB_DATA.coding.
    ''' </summary>
    Public Const THUMB_CODE_PAL As Short = 17
    Public Const THUMB_CODE_RGB As Short = 19

    'error codes
    Public Const NO_ERROR As Integer = 0
    ''' <summary>
    ''' Every error constant is zero or negative, and the numbering has gaps such as -7, -13 and -20
    ''' to -24. A negative result that matches none of these names is still caught by a test for
    ''' less than zero, where a Select over the names would miss it.
    ''' </summary>
    Public Const BAD_RANGE As Integer = -1
    Public Const NO_DIG As Integer = -2
    Public Const BAD_DSK As Integer = -3
    Public Const BAD_OPN As Integer = -4
    Public Const BAD_FAC As Integer = -5
    Public Const BAD_TIFF As Integer = -6
    Public Const BAD_BPS As Integer = -8
    Public Const BAD_CMP As Integer = -9
    Public Const BAD_CRT As Integer = -10
    Public Const BAD_FTPE As Integer = -11
    Public Const BAD_DIB As Integer = -12
    Public Const BAD_MEM As Integer = -14
    Public Const BAD_PIW As Integer = -15
    Public Const BAD_PCX As Integer = -16
    Public Const BAD_GIF As Integer = -17
    Public Const PRT_ERR As Integer = -18
    Public Const SCAN_ERR As Integer = -19
    Public Const BAD_TGA As Integer = -25
    Public Const BAD_BPP As Integer = -26
    Public Const BAD_BMP As Integer = -27
    Public Const NO_DEV_DATA As Integer = -33
    Public Const TIMEOUT As Integer = -34
    Public Const BAD_LOCK As Integer = -40
    Public Const PRT_BUSY As Integer = -41
    Public Const BAD_IBUF As Integer = -42
    Public Const BAD_JPEG As Integer = -43
    Public Const TOO_CPLX As Integer = -44
    Public Const SCAN_UNLOAD As Integer = -45
    Public Const SCAN_LIDUP As Integer = -46
    Public Const SCAN_NOPAPER As Integer = -47
    Public Const SCAN_NOADF As Integer = -48
    Public Const SCAN_NOTREADY As Integer = -49
    Public Const NOT_AVAIL As Integer = -50
    Public Const TIFF_NOPAGE As Integer = -51
    Public Const BAD_PTR As Integer = -52
    Public Const LZW_DISABLED As Integer = -53
    Public Const TWAIN_NOWND As Integer = -54
    Public Const TWAIN_NODSM As Integer = -55
    Public Const TWAIN_NODS As Integer = -56
    Public Const TWAIN_ERR As Integer = -57
    Public Const TWAIN_NOMATCH As Integer = -58
    Public Const TWAIN_BAD_DATATYPE As Integer = -59
    Public Const TWAIN_SCAN_CANCEL As Integer = -60
    Public Const TWAIN_BUSY As Integer = -61
    Public Const TWAIN_NO_PAPER As Integer = -66
    Public Const TWAIN_STOP_SCAN As Integer = -67
    Public Const TIFF_MOTYPE As Integer = -69

    'Printing options.
    Public Const PRTDEFAULT As Integer = 0
    ''' <summary>
    ''' Values for the mode argument that printimage and printimagenoeject take between the printer
    ''' device context and the imgdes.
    ''' </summary>
    Public Const PRTHALFTONE As Integer = 1
    Public Const PRTSCATTER As Integer = 2

    'for color scatter and color dither functions define
    'color mode variable.
    Public Const COLORSCATTER16 As Integer = 0
    ''' <summary>
    ''' The 16-color and 256-color choices are 0 and 1 for both colorscatter and colordither. Those
    ''' two calls take colormode after the source and result images.
    ''' </summary>
    Public Const COLORSCATTER256 As Integer = 1
    Public Const COLORDITHER16 As Integer = 0
    Public Const COLORDITHER256 As Integer = 1

    'color reduce color modes for reduceimagecolors
    Public Const CR_OCTREENODIFF As Integer = 0
    ''' <summary>
    ''' CR_LOW equals CR_OCTREENODIFF at 0 and CR_HIGH equals CR_TSDDIFF at 3, so the two ends are
    ''' aliases of existing modes and the valid range is 0 to 3.
    ''' </summary>
    Public Const CR_OCTREEDIFF As Integer = 1
    Public Const CR_TSDNODIFF As Integer = 2
    Public Const CR_TSDDIFF As Integer = 3
    Public Const CR_LOW As Integer = 0
    Public Const CR_HIGH As Integer = 3

    ''' <summary>
    ''' Three exclusive choices numbered 0 to 2, not bit flags, so they cannot be combined with Or.
    ''' </summary>
    Public Const VIEWOPTPAL As Integer = 0
    Public Const VIEWDITHER As Integer = 1
    Public Const VIEWSCATTER As Integer = 2

    ' MODE values for convert AHI paletted img to
    ' RGB img
    Public Const PALETTEIMAGEASGRAY As Integer = 0
    Public Const PALETTEIMAGEASRGB As Integer = 1

    'MODE values for resizeex
    Public Const RESIZEFAST As Integer = 0
    Public Const RESIZEBILINEAR As Integer = 1

    ' compress modes
    Public Const TIFUNC As Integer = 0
    Public Const TIFLZW As Integer = 1
    Public Const TIFPB As Integer = 2
    Public Const TIFG3 As Integer = 3
    Public Const TIFG4 As Integer = 4
    Public Const BMPUNC As Integer = 0
    Public Const BMPRKE As Integer = 1
    Public Const TGAUNC As Integer = 0
    Public Const TGARLE As Integer = 1
    Public Const PIWUNC As Integer = 0
    Public Const PIWRLE As Integer = 1

    ' -----Png constants -------

    Public Const PNGINTERLACE As Integer = 1
    Public Const PNGALLFILTER As Integer = 0
    Public Const PNGNOFILTER As Integer = 2
    Public Const PNGSUBFILTER As Integer = 4
    Public Const PNGUPFILTER As Integer = 6
    Public Const PNGAVGFILTER As Integer = 8
    Public Const PNGPAETHFILTER As Integer = 10
    Public Const PNGALLFILTERS As Integer = 0

    '---Jpeg constants ---

    Public Const JPGSEQ As Integer = 0 'sequential jpeg compression
    ''' <summary>
    ''' The three modes are exclusive values 0 to 2, not bits. savejpgex and savejpgtobufferex take
    ''' mode separately from quality.
    ''' </summary>
    Public Const JPGPROG As Integer = 1 'progressive jpeg compression
    Public Const JPGSEQOPT As Integer = 2 'sequential and writes an optimized huffman table

    ' ----- Gif constants -------

    Public Const GIFLZWCOMP As Integer = &H0 ' LZW compress the data
    ''' <summary>
    ''' Each flag is a distinct single bit, so Or builds a combined mode, for example GIFINTERLACE
    ''' Or GIFTRANSPARENT gives &amp;H3. GIFLZWCOMP is 0, so Or-ing it in changes nothing, and And
    ''' can never detect it.
    ''' </summary>
    Public Const GIFINTERLACE As Integer = &H1 ' interlace output
    Public Const GIFTRANSPARENT As Integer = &H2 ' add transparent column
    Public Const GIFWRITE4BIT As Integer = &H4 ' write gif file with out compression
    Public Const GIFNOCOMP As Integer = &H8 ' write a gif file with compression

    'VIC_GetVersionEx constants
    Public Const VIC_VS_STATIC_RTL As Integer = &H1
    ''' <summary>
    ''' Single-bit flags tested against VIC_VERSION_INFO.flags. A test such as flags And
    ''' VIC_VS_THREAD_SAFE widens the Short to Integer and is nonzero only when that bit is set.
    ''' </summary>
    Public Const VIC_VS_THREAD_SAFE As Integer = &H2
    Public Const VIC_VS_RELEASE As Integer = &H4
    Public Const VIC_VS_EVAL_LIB As Integer = &H8

    'win32 Windows constants
    Public Const VER_PLATFORM_WIN32s As Integer = 0
    ''' <summary>
    ''' Three consecutive values, 0 to 2. They are named for MYVERSIONINFO.platformID.
    ''' </summary>
    Public Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
    Public Const VER_PLATFORM_WIN32_NT As Integer = 2

    'PNG error codes
    Public Const PNG_ERR_UNK_CRIT_CHK As Integer = -100 'An unknown Critcial Chunk
    ''' <summary>
    ''' The PNG, JPEG and TIFF codes reuse the same numbers. For example, -100 is
    ''' PNG_ERR_UNK_CRIT_CHK, JPG_BAD_PRECISION and TIF_INVALID_DATA at once. A value from
    ''' pnggeterror, jpeggeterror or tiffgeterror must therefore be matched only against its own
    ''' family's list.
    ''' </summary>
    Public Const PNG_ERR_TOO_FEW_IDATS As Integer = -101 'der fewer than one IDAT Chunk
    Public Const PNG_ERR_INV_IHDR_CHK As Integer = -102 'The first Chunk was not an IHDR
    Public Const PNG_ERR_INV_BITDEPTH As Integer = -103 ' Illegal Bit Depth or bit depth
    Public Const PNG_ERR_INV_COLORTYPE As Integer = -104 ' Illegal Color Type value used in IHDR
    Public Const PNG_ERR_INV_BITCOL As Integer = -105 ' The ColorTyupe and BitDepth are incompatible
    Public Const PNG_ERR_INV_INTERLACE As Integer = -106 ' The interlaced value is invalid.
    Public Const PNG_ERR_INV_COMP As Integer = -107 ' bad compression method
    Public Const PNG_ERR_INV_FILTER As Integer = -108 ' a bad  row filter found
    Public Const PNG_ERR_IMAGE_SIZE As Integer = -109 ' variable to large for an image
    Public Const PNG_ERR_BAD_SIG = -110 ' file is not a png file
    Public Const PNG_ERR_BAD_CRC = -111 ' one or more of the PNG CRC values is bad
    Public Const PNG_ERR_TOO_MUCH_DATA = -112 ' IDAT has more data than it should have
    Public Const PNG_ERR_EARLY_EOF = -113 'not enough data in an IDAT
    Public Const PNG_ERR_MEM_ERR = -114 ' the system did not allow enough memory to be allocated
    Public Const PNG_ERR_DECOMPRESSION = -115 ' there was problem in decompressing the data
    Public Const PNG_ERR_COMPRESSION = -116 'An error occured in compressing the data
    Public Const PNG_ERR_NO_DISK_SPACE = -117 'The disk is full

    'JPEG error codes
    Public Const JPG_BAD_PRECISION = -100
    ''' <summary>
    ''' The overlaps do not line up by meaning. -114 is both JPG_BAD_MEM and PNG_ERR_MEM_ERR, but
    ''' -115 is JPG_NO_DISK_SPACE here and PNG_ERR_DECOMPRESSION in the PNG list, so comparing a
    ''' JPEG code to a PNG name gives a wrong reading.
    ''' </summary>
    Public Const JPG_BAD_EOF = -101
    Public Const JPG_BAD_RESTART = -102
    Public Const JPG_INVALID_MARKER = -103
    Public Const JPG_READ_ERR = -104
    Public Const JPG_INVALID_DATA = -105
    Public Const JPG_BAD_COMPINFO = -106
    Public Const JPG_BAD_BLOCKNO = -107
    Public Const JPG_BAD_BPPIXEL = -108
    Public Const JPG_BAD_COMPNO = -109
    Public Const JPG_BAD_FTYPE = -110
    Public Const JPG_BAD_EOI = -111
    Public Const JPG_BAD_JFIF = -112
    Public Const JPG_BAD_SCAN_PARAM = -113
    Public Const JPG_BAD_MEM = -114
    Public Const JPG_NO_DISK_SPACE = -115

    'tiff error codes
    Public Const TIF_INVALID_DATA = -100
    ''' <summary>
    ''' The TIFF family uses only -100 to -103, the same four numbers as the first four PNG and JPEG
    ''' codes.
    ''' </summary>
    Public Const TIF_READ_ERR = -101
    Public Const TIF_BAD_EOF = -102
    Public Const TIF_G4_COMPLEX = -103

    'twain data constants
    Public Const TWPT_BW As Integer = 0
    ''' <summary>
    ''' Consecutive values 0 to 8, each an exclusive pixel type rather than a bit.
    ''' </summary>
    Public Const TWPT_GRAY As Integer = 1
    Public Const TWPT_RGB As Integer = 2
    Public Const TWPT_PALETTE As Integer = 3
    Public Const TWPT_CMY As Integer = 4
    Public Const TWPT_CMYK As Integer = 5
    Public Const TWPT_YUV As Integer = 6
    Public Const TWPT_YUVK As Integer = 7
    Public Const TWPT_CIEXYZ As Integer = 8

    ' TWUNITs
    Public Const TWUN_INCHES As Integer = 0
    ''' <summary>
    ''' Consecutive values 0 to 5, each an exclusive unit.
    ''' </summary>
    Public Const TWUN_CENTIMETERS As Integer = 1
    Public Const TWUN_PICAS As Integer = 2
    Public Const TWUN_POINTS As Integer = 3
    Public Const TWUN_TWIPS As Integer = 4
    Public Const TWUN_PIXELS As Integer = 5

    ''' <summary>
    ''' As a VB Integer literal, &amp;HFFFF is 65535, not -1. A 16-bit Short holding all ones is -1
    ''' and stays -1 when widened, so it compares unequal to this constant.
    ''' </summary>
    Public Const TW_DONTCARE As Integer = &HFFFF

    'LOGFONT structure
    Public Const LF_FACESIZE As Integer = 32
    ''' <summary>
    ''' LF_FULLFACESIZE is twice LF_FACESIZE, 64 against 32.
    ''' </summary>
    Public Const LF_FULLFACESIZE As Integer = 64 ' extra room for name string

    'LOGFONT weight
    Public Const FW_NORMAL As Integer = 400

    ''' <summary>
    ''' Every LOGFONT-related constant below here is 0.
    ''' </summary>
    Public Const ANSI_CHARSET As Integer = 0

    Public Const OUT_DEFAULT_PRECIS As Integer = 0
    Public Const CLIP_DEFAULT_PRECIS As Integer = 0

    Public Const DEFAULT_QUALITY As Integer = 0
    Public Const DEFAULT_PITCH As Integer = 0
    Public Const FF_DONTCARE As Integer = 0
    Public Const DT_LEFT As Integer = 0

    ''' <summary>
    ''' Module members are shared by the whole program, so each of these five descriptors has
    ''' exactly one copy. A ByRef call that fills vimage changes what every other user of vimage
    ''' sees. Assigning one imgdes to another copies the ibuff address, so both then refer to the
    ''' same pixel memory.
    ''' </summary>
    Public vimage As imgdes
    Public vimage2 As imgdes
    Public vimage3 As imgdes
    Public vimage4 As imgdes
    Public vimage5 As imgdes
    ''' <summary>
    ''' Long is 64 bits in VB.NET, twice the width of the Integer parameters used throughout the
    ''' declarations.
    ''' </summary>
    Public lic1 As Long, lic2 As Long, lic3 As Long
    Public LZWenabled As Long
    Public annotation_txt As String
    ''' <summary>
    ''' Integer, the same type that most declarations return, so it can hold any result code
    ''' directly.
    ''' </summary>
    Public rcode As Integer
    ''' <summary>
    ''' tdata matches tiffinfo and related calls, while tdataex matches tiffinfopagebyindexex. The
    ''' two types share their first nine fields.
    ''' </summary>
    Public tdata As TiffData
    Public tdataex As TiffDataEx
    Public arr As Integer

    ''' <summary>
    ''' The three-image form takes the source, the operand and the result in that order. andimage,
    ''' orimage, xorimage, subimage and multiplyimage use the same order.
    ''' </summary>
    Public Declare Function addimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' Width, length and bits per pixel are passed by value, and the imgdes is passed ByRef so the
    ''' DLL can write the new descriptor into the caller's variable.
    ''' </summary>
    Public Declare Function allocDIB Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByVal wid As Integer, ByVal leng As Integer, ByVal BPPixel As Integer) As Integer
    Public Declare Function allocimage Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByVal wid As Integer, ByVal leng As Integer, ByVal BPPixel As Integer) As Integer
    Public Declare Function andimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function blur Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function blurthresh Lib "TIFFTEK2.DLL" (ByVal thres As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier marshals String as ANSI. Every filename in
    ''' this module reaches the DLL in the system ANSI code page.
    ''' </summary>
    Public Declare Function bmpinfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef bdat As BITMAPINFOHEADER) As Integer
    ''' <summary>
    ''' The buffer-based readers take the buffer address ByVal as a 32-bit Integer. The *tobuffer
    ''' savers take buffaddr ByRef, so the DLL can hand an address back.
    ''' </summary>
    Public Declare Function bmpinfofrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef bminfo As BITMAPINFOHEADER) As Integer
    Public Declare Function brightenmidrange Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' Three ByRef Integers receive the red, green and blue averages, so the caller passes
    ''' variables rather than constants.
    ''' </summary>
    Public Declare Function calcavglevel Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef redavg As Integer, ByRef grnavg As Integer, ByRef bluavg As Integer) As Integer
    Public Declare Function calchisto Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef redtab As Integer, ByRef grntab As Integer, ByRef blutab As Integer) As Integer
    Public Declare Function calchistorgb Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef redtab As Integer, ByRef grntab As Integer, ByRef blutab As Integer, ByVal mode As Integer) As Integer
    ''' <summary>
    ''' Scalar-first calls such as changebright, threshold, divide and multiply put the amount
    ''' before the source and result images. colordither, resizeex and convertrgbtopalex put their
    ''' extra argument last, so the argument order must be checked per call.
    ''' </summary>
    Public Declare Function changebright Lib "TIFFTEK2.DLL" (ByVal amt As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function clienttoimage Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function colordither Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes, ByVal colormode As Integer) As Integer
    Public Declare Function colorscatter Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes, ByVal colormode As Integer) As Integer
    Public Declare Function colortogray Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convert1bitto8bit Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convert1bitto8bitsmooth Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convert8bitto1bit Lib "TIFFTEK2.DLL" (ByVal mode As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convertgray8to16 Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convertgray16to8 Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convertpaltorgb Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convertrgbtopal Lib "TIFFTEK2.DLL" (ByVal palcolors As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function convertrgbtopalex Lib "TIFFTEK2.DLL" (ByVal palcolors As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes, ByVal mode As Integer) As Integer
    Public Declare Function copyimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function copyimagebits Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' A Sub returns no code, so a failure here cannot be seen through the NO_ERROR and BAD_*
    ''' constants.
    ''' </summary>
    Public Declare Sub copyimagepalette Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes)
    Public Declare Sub copyimgdes Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes)
    Public Declare Function cover Lib "TIFFTEK2.DLL" (ByVal thres As Integer, ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function coverclear Lib "TIFFTEK2.DLL" (ByVal transColor As Integer, ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' Windows handles go by value as 32-bit Integers in these declarations, unlike the IntPtr
    ''' handle fields inside imgdes.
    ''' </summary>
    Public Declare Function ddbtoimage Lib "TIFFTEK2.DLL" (ByVal hBitmap As Integer, ByVal hPal As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function defaultpalette Lib "TIFFTEK2.DLL" (ByRef image As imgdes) As Integer
    Public Declare Function dibsecttoimage Lib "TIFFTEK2.DLL" (ByVal hBitmap As Integer, ByRef image As imgdes) As Integer
    ''' <summary>
    ''' hBitmap is ByRef here, so it is an output written by the DLL. dibsecttoimage takes hBitmap
    ''' ByVal as an input.
    ''' </summary>
    Public Declare Function dibtobitmap Lib "TIFFTEK2.DLL" (ByVal hdc As Integer, ByVal dib As Integer, ByRef hBitmap As Integer) As Integer
    Public Declare Function dibtoimage Lib "TIFFTEK2.DLL" (ByVal dib As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function dilate Lib "TIFFTEK2.DLL" (ByVal amount As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function divide Lib "TIFFTEK2.DLL" (ByVal divsr As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' The parameter named RECT has the same name as the RECT structure, which VB allows. Here it
    ''' is a ByRef area for drawing the three histogram tables.
    ''' </summary>
    Public Declare Function drawhisto Lib "TIFFTEK2.DLL" (ByVal hdc As Integer, ByRef RECT As RECT, ByVal BPPixel As Integer, ByRef redtab As Integer, ByRef grntab As Integer, ByRef blutab As Integer) As Integer
    Public Declare Function erode Lib "TIFFTEK2.DLL" (ByVal amount As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function exchangelevel Lib "TIFFTEK2.DLL" (ByVal min As Integer, ByVal max As Integer, ByVal newval As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function expandcontrast Lib "TIFFTEK2.DLL" (ByVal min As Integer, ByVal max As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function flipimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Sub freeimage Lib "TIFFTEK2.DLL" (ByRef image As imgdes)
    ''' <summary>
    ''' amt is a Double passed by value. rotate is the only other declaration with a Double
    ''' argument.
    ''' </summary>
    Public Declare Function gammabrighten Lib "TIFFTEK2.DLL" (ByVal amt As Double, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' The String buffer goes by value together with a separate Integer limit. getpngcomment
    ''' follows the same pattern, with an extra comment type string.
    ''' </summary>
    Public Declare Function getgifcomment Lib "TIFFTEK2.DLL" (ByVal filename As String, ByVal buff As String, ByVal maxbuff As Integer) As Integer
    Public Declare Function getpixelcolor Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByVal xcoord As Integer, ByVal ycoord As Integer) As Integer
    Public Declare Function getpngcomment Lib "TIFFTEK2.DLL" (ByVal filename As String, ByVal commenttype As String, ByVal buffer As String, ByVal buffermax As Integer) As Integer
    ''' <summary>
    ''' The frame count comes back through the ByRef Integer, and the return value carries the
    ''' result code.
    ''' </summary>
    Public Declare Function gifframecount Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef totalFrames As Integer) As Integer
    Public Declare Function gifframecountfrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef totalFrames As Integer) As Integer
    Public Declare Function gifinfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef gdat As GifData) As Integer
    ''' <summary>
    ''' frameElem is passed by value next to a single ByRef GifFrameData.
    ''' </summary>
    Public Declare Function gifinfoallframes Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData, ByVal frameElem As Integer) As Integer
    Public Declare Function gifinfoallframesfrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData, ByVal frameElem As Integer) As Integer
    ''' <summary>
    ''' frameTarget picks the frame. One call fills the three structures GifData, GifGlobalData and
    ''' GifFrameData.
    ''' </summary>
    Public Declare Function gifinfoframe Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef ginfo As GifData, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData, ByVal frameTarget As Integer) As Integer
    Public Declare Function gifinfoframefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef ginfo As GifData, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData, ByVal frameTarget As Integer) As Integer
    Public Declare Function gifinfofrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef gdat As GifData) As Integer
    Public Declare Function histobrighten Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function histoequalize Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Sub hsv2rgb Lib "TIFFTEK2.DLL" (ByRef hsvtab As HSVTRIPLE, ByRef rgbtab As RGBQUAD, ByVal colors As Integer)
    Public Declare Sub imageareatorect Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByRef RECT As RECT)
    ''' <summary>
    ''' dib is ByRef here, so the DLL writes an address out. dibtoimage and setupimgdes take dib
    ''' ByVal as input.
    ''' </summary>
    Public Declare Function imagetodib Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef dib As Integer) As Integer
    Public Declare Function isgrayscaleimage Lib "TIFFTEK2.DLL" (ByRef image As imgdes) As Integer
    ''' <summary>
    ''' Takes no arguments. pnggeterror and tiffgeterror follow the same pattern for their own
    ''' overlapping code families.
    ''' </summary>
    Public Declare Function jpeggeterror Lib "TIFFTEK2.DLL" () As Integer
    Public Declare Function jpeginfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef jdat As JpegData) As Integer
    Public Declare Function jpeginfoex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef jdat As JpegDataEx) As Integer
    Public Declare Function jpeginfofrombuffer Lib "TIFFTEK2.DLL" (ByVal buffaddr As Integer, ByRef jdat As JpegData) As Integer
    Public Declare Function jpeginfofrombufferex Lib "TIFFTEK2.DLL" (ByVal buffaddr As Integer, ByRef jdat As JpegDataEx) As Integer
    ''' <summary>
    ''' Takes only three values and no image, file or buffer. pngsetxyresolution and
    ''' tiffsetxyresolution have the same shape.
    ''' </summary>
    Public Declare Sub jpegsetxyresolution Lib "TIFFTEK2.DLL" (ByVal xres As Integer, ByVal yres As Integer, ByVal resunit As Integer)
    Public Declare Function jpegsetthumbnailsize Lib "TIFFTEK2.DLL" (ByVal longEdge As Integer) As Integer
    Public Declare Function kodalith Lib "TIFFTEK2.DLL" (ByVal thres As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function limitlevel Lib "TIFFTEK2.DLL" (ByVal thres As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' The file loaders take a String filename. Their *frombuffer twins take a 32-bit address by
    ''' value, with the result imgdes ByRef in both cases.
    ''' </summary>
    Public Declare Function loadbif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadbmp Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadbmpfrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function loadbmppalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadbmppalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadgif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadgifframe Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData) As Integer
    Public Declare Function loadgifframefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef resimg As imgdes, ByRef gdata As GifGlobalData, ByRef fdata As GifFrameData) As Integer
    Public Declare Function loadgifframepalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD, ByVal frame As Integer) As Integer
    Public Declare Function loadgifframepalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD, ByVal frame As Integer) As Integer
    Public Declare Function loadgiffrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function loadgifglobalpalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadgifglobalpalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadgifpalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadgifpalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadjpg Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' mode is passed by value after the result descriptor. loadjpgfrombufferex has the same order.
    ''' </summary>
    Public Declare Function loadjpgex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByVal mode As Integer) As Integer
    Public Declare Function loadjpgfrombuffer Lib "TIFFTEK2.DLL" (ByVal buffaddr As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function loadjpgfrombufferex Lib "TIFFTEK2.DLL" (ByVal buffaddr As Integer, ByRef resimg As imgdes, ByVal mode As Integer) As Integer
    ''' <summary>
    ''' createThumbNail is a 32-bit Integer passed by value after the result imgdes.
    ''' </summary>
    Public Declare Function loadjpgthumbnail Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByVal createThumbNail As Integer) As Integer
    Public Declare Function loadjpgthumbnailfrombuffer Lib "TIFFTEK2.DLL" (ByVal buffaddr As Integer, ByRef resimg As imgdes, ByVal createThumbNail As Integer) As Integer
    Public Declare Function loadpcx Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadpcxpalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadpng Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef image As imgdes) As Integer
    Public Declare Function loadpngfrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function loadpngpalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadpngpalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadtga Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadtgapalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    ''' <summary>
    ''' Two descriptors are filled ByRef, one for the image and one for alpha. loadtifwithalpha uses
    ''' the same order.
    ''' </summary>
    Public Declare Function loadtgawithalpha Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByRef alphaimage As imgdes) As Integer
    Public Declare Function loadtif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes) As Integer
    Public Declare Function loadtiffrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' loadtifpage takes a page value and loadtifpagebyindex a pageIndex value. The palette and
    ''' info calls come in the same two flavors, so the caller must pick the matching one.
    ''' </summary>
    Public Declare Function loadtifpage Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByVal page As Integer) As Integer
    Public Declare Function loadtifpagebyindex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByVal pageIndex As Integer) As Integer
    Public Declare Function loadtifpalette Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadtifpalettefrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef paltab As RGBQUAD) As Integer
    Public Declare Function loadtifpalettepage Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD, ByVal page As Integer) As Integer
    Public Declare Function loadtifpalettepagebyindex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef paltab As RGBQUAD, ByVal pageIndex As Integer) As Integer
    Public Declare Function loadtifwithalpha Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef resimg As imgdes, ByRef alphaimage As imgdes) As Integer
    Public Declare Function matchcolorimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function matchcolorimageex Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes, ByVal mode As Integer) As Integer
    ''' <summary>
    ''' The kernel goes as a single ByRef Byte. matrixconvex adds an explicit ksize and divsr around
    ''' its firstelement.
    ''' </summary>
    Public Declare Function matrixconv Lib "TIFFTEK2.DLL" (ByRef kernel As Byte, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function matrixconvex Lib "TIFFTEK2.DLL" (ByVal ksize As Integer, ByRef firstelement As Byte, ByVal divsr As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function medianfilter Lib "TIFFTEK2.DLL" (ByVal ksize As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function mirrorimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function multiply Lib "TIFFTEK2.DLL" (ByVal multr As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function multiplyimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function negative Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function orimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function outline Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function pcxinfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef pdata As PcxData) As Integer
    ''' <summary>
    ''' Unlike most calls, the source image comes last, after min, max and three ByRef Integer
    ''' counts.
    ''' </summary>
    Public Declare Function pixelcount Lib "TIFFTEK2.DLL" (ByVal min As Integer, ByVal max As Integer, ByRef redct As Integer, ByRef grnct As Integer, ByRef bluct As Integer, ByRef srcimg As imgdes) As Integer
    Public Declare Function pixellize Lib "TIFFTEK2.DLL" (ByVal factr As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function pnggeterror Lib "TIFFTEK2.DLL" () As Integer
    Public Declare Function pnggetxyresolution Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef xres As Integer, ByRef yres As Integer, ByRef resunit As Integer) As Integer
    Public Declare Sub pngsetxyresolution Lib "TIFFTEK2.DLL" (ByVal xres As Integer, ByVal yres As Integer, ByVal resunit As Integer)
    Public Declare Function pnginfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef pinfo As PngData) As Integer
    Public Declare Function pnginfofrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef pdat As PngData) As Integer
    ''' <summary>
    ''' printimagestartdoc, printimagenoeject and printimageenddoc share hdcprn. printimagenoeject
    ''' has exactly the same arguments as printimage, and printimageenddoc takes an ejectPage
    ''' Integer.
    ''' </summary>
    Public Declare Function printimage Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByVal hdcprn As Integer, ByVal mode As Integer, ByRef image As imgdes, ByRef pRect As RECT, ByVal boxsiz As Integer, ByVal dspfct As Integer) As Integer
    Public Declare Sub printimageenddoc Lib "TIFFTEK2.DLL" (ByVal hdcprn As Integer, ByVal ejectPage As Integer)
    Public Declare Function printimagenoeject Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByVal hdcprn As Integer, ByVal mode As Integer, ByRef image As imgdes, ByRef pRect As RECT, ByVal boxsiz As Integer, ByVal dspfct As Integer) As Integer
    Public Declare Function printimagestartdoc Lib "TIFFTEK2.DLL" (ByVal hdcprn As Integer, ByVal docname As String) As Integer
    Public Declare Function rainbowpalette Lib "TIFFTEK2.DLL" (ByRef image As imgdes) As Integer
    Public Declare Sub recttoimagearea Lib "TIFFTEK2.DLL" (ByRef RECT As RECT, ByRef image As imgdes)
    Public Declare Function reduceimagecolors Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function removenoise Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function resizeex Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes, ByVal mode As Integer) As Integer
    Public Declare Sub rgb2hsv Lib "TIFFTEK2.DLL" (ByRef rgbtab As RGBQUAD, ByRef hsvtab As HSVTRIPLE, ByVal colors As Integer)
    ''' <summary>
    ''' rotate takes any angle as a Double. rotate90 takes an Integer direction.
    ''' </summary>
    Public Declare Function rotate Lib "TIFFTEK2.DLL" (ByVal angle As Double, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function rotate90 Lib "TIFFTEK2.DLL" (ByVal direction As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function savebif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes) As Integer
    ''' <summary>
    ''' savebmp names its compression argument cmp, and savebmptobuffer names it comp. Both take the
    ''' BMPUNC or BMPRKE values.
    ''' </summary>
    Public Declare Function savebmp Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal cmp As Integer) As Integer
    Public Declare Function savebmptobuffer Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal comp As Integer) As Integer
    Public Declare Function saveeps Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes) As Integer
    Public Declare Function savegif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes) As Integer
    ''' <summary>
    ''' transColor is passed by value after the mode flags. The GifFrameSaveData comment gives 512
    ''' as the no-transparency value.
    ''' </summary>
    Public Declare Function savegifex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal mode As Integer, ByVal transColor As Integer) As Integer
    ''' <summary>
    ''' mode comes last, after the global and frame save structures passed ByRef.
    ''' </summary>
    Public Declare Function savegifframe Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByRef gsdata As GifGlobalSaveData, ByRef fsdata As GifFrameSaveData, ByVal mode As Integer) As Integer
    Public Declare Function savegiftobufferex Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal mode As Integer, ByVal transColor As Integer) As Integer
    ''' <summary>
    ''' quality is a 32-bit Integer passed by value after the image.
    ''' </summary>
    Public Declare Function savejpg Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal quality As Integer) As Integer
    Public Declare Function savejpgex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef image As imgdes, ByVal quality As Integer, ByVal mode As Integer) As Integer
    Public Declare Function savejpgtobuffer Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal quality As Integer) As Integer
    Public Declare Function savejpgtobufferex Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal quality As Integer, ByVal mode As Integer) As Integer
    Public Declare Function savepcx Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes) As Integer
    Public Declare Function savepng Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef image As imgdes, ByVal comp As Integer) As Integer
    Public Declare Function savepngtobuffer Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal comp As Integer) As Integer
    Public Declare Function savetga Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal cmp As Integer) As Integer
    Public Declare Function savetif Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal cmp As Integer) As Integer
    Public Declare Function savetifpage Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef srcimg As imgdes, ByVal cmp As Integer, ByVal page As Integer) As Integer
    Public Declare Function savetiftobuffer Lib "TIFFTEK2.DLL" (ByRef buffaddr As Integer, ByRef srcimg As imgdes, ByVal comp As Integer) As Integer
    ''' <summary>
    ''' A Sub with no image or file argument, taking a version Integer and an ANSI comment string.
    ''' </summary>
    Public Declare Sub setgifcomment Lib "TIFFTEK2.DLL" (ByVal version As Integer, ByVal gifcomment As String)
    ''' <summary>
    ''' The four bounds go by value in imgdes field order: stx, sty, endx, endy.
    ''' </summary>
    Public Declare Sub setimagearea Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByVal stx As Integer, ByVal sty As Integer, ByVal endx As Integer, ByVal endy As Integer)
    ''' <summary>
    ''' The xcoord and ycoord order matches getpixelcolor, with the new level last.
    ''' </summary>
    Public Declare Function setpixelcolor Lib "TIFFTEK2.DLL" (ByRef image As imgdes, ByVal xcoord As Integer, ByVal ycoord As Integer, ByVal level As Integer) As Integer
    Public Declare Function setupimgdes Lib "TIFFTEK2.DLL" (ByVal dib As Integer, ByRef image As imgdes) As Integer
    Public Declare Function sharpen Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function sharpengentle Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function subimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function tgainfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef tdat As TgaData) As Integer
    Public Declare Function threshold Lib "TIFFTEK2.DLL" (ByVal thres As Integer, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function tiffgeterror Lib "TIFFTEK2.DLL" () As Integer
    ''' <summary>
    ''' totalpages comes back ByRef. pagearray is a single ByRef Integer with arrayelems passed by
    ''' value beside it.
    ''' </summary>
    Public Declare Function tiffgetpageinfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef totalpages As Integer, ByRef pagearray As Integer, ByVal arrayelems As Integer) As Integer
    Public Declare Function tiffgetxyresolution Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef xres As Integer, ByRef yres As Integer, ByRef resunit As Integer) As Integer
    Public Declare Function tiffinfo Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef tdat As TiffData) As Integer
    Public Declare Function tiffinfofrombuffer Lib "TIFFTEK2.DLL" (ByVal buff As Integer, ByRef tdat As TiffData) As Integer
    Public Declare Function tiffinfopage Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef tdat As TiffData, ByVal page As Integer) As Integer
    Public Declare Function tiffinfopagebyindex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef tdat As TiffData, ByVal pageIndex As Integer) As Integer
    Public Declare Function tiffgetxyresolutionpagebyindex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef xres As Integer, ByRef yres As Integer, ByRef resunit As Integer, ByVal targetpage As Integer) As Integer
    Public Declare Sub tiffsetxyresolution Lib "TIFFTEK2.DLL" (ByVal xres As Integer, ByVal yres As Integer, ByVal resunit As Integer)
    ''' <summary>
    ''' A Sub taking one 32-bit key by value, with no result code.
    ''' </summary>
    Public Declare Sub unlockLZW Lib "TIFFTEK2.DLL" (ByVal key As Integer)
    Public Declare Function updatebitmapcolortable Lib "TIFFTEK2.DLL" (ByRef image As imgdes) As Integer
    ''' <summary>
    ''' Three ByRef Byte tables precede the source and result images.
    ''' </summary>
    Public Declare Function usetable Lib "TIFFTEK2.DLL" (ByRef redtab As Byte, ByRef grntab As Byte, ByRef blutab As Byte, ByRef srcimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' Returns a Short, not the Integer result code that the other functions return.
    ''' </summary>
    Public Declare Function Victorversion Lib "TIFFTEK2.DLL" () As Short
    Public Declare Function Victorversionex Lib "TIFFTEK2.DLL" (ByRef vicVerInfo As VIC_VERSION_INFO) As Short
    ''' <summary>
    ''' hPal is ByRef here, so the DLL writes a palette handle out. wintovicpal takes hPal ByVal as
    ''' input.
    ''' </summary>
    Public Declare Function victowinpal Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef hPal As Integer) As Integer
    ''' <summary>
    ''' hPal is ByRef, so the caller's palette variable can be updated by the call. viewimageex
    ''' repeats the same first six arguments and adds scrx, scry and colRedMode.
    ''' </summary>
    Public Declare Function viewimage Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByVal hdc As Integer, ByRef hPal As Integer, ByVal xpos As Integer, ByVal ypos As Integer, ByRef image As imgdes) As Integer
    Public Declare Function viewimageex Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByVal hdc As Integer, ByRef hPal As Integer, ByVal xpos As Integer, ByVal ypos As Integer, ByRef image As imgdes, ByVal scrx As Integer, ByVal scry As Integer, ByVal colRedMode As Integer) As Integer
    Public Declare Function windowtoimage Lib "TIFFTEK2.DLL" (ByVal hWnd As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function wintovicpal Lib "TIFFTEK2.DLL" (ByVal hPal As Integer, ByRef resimg As imgdes) As Integer
    Public Declare Function wtaverage Lib "TIFFTEK2.DLL" (ByVal prct As Integer, ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    Public Declare Function xorimage Lib "TIFFTEK2.DLL" (ByRef srcimg As imgdes, ByRef oprimg As imgdes, ByRef resimg As imgdes) As Integer
    ''' <summary>
    ''' The fill level comes first and the image second, the reverse of getpixelcolor and
    ''' setpixelcolor.
    ''' </summary>
    Public Declare Function zeroimage Lib "TIFFTEK2.DLL" (ByVal level As Integer, ByRef image As imgdes) As Integer
    ''' <summary>
    ''' A Sub that takes only the descriptor ByRef, with no result code.
    ''' </summary>
    Public Declare Sub zeroimgdes Lib "TIFFTEK2.DLL" (ByRef image As imgdes)

    ''' <summary>
    ''' The one declaration that takes TiffDataEx. It has the same argument order as
    ''' tiffinfopagebyindex, so the two differ only in the structure they fill.
    ''' </summary>
    Public Declare Function tiffinfopagebyindexex Lib "TIFFTEK2.DLL" (ByVal filename As String, ByRef tinfo As TiffDataEx, ByVal pageIndex As Integer) As Integer
    ''' <summary>
    ''' resimg is passed ByRef, as in the other declarations that take an imgdes.
    ''' </summary>
    Public Declare Function addtext Lib "TIFFTEK2.DLL" (ByVal color As Integer, ByVal pointsize As Integer, ByVal font As String, ByVal text As String, ByRef resimg As imgdes) As Integer
End Module
