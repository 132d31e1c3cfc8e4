Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' Reads a photo and its EXIF tags (IFD0, Exif IFD and GPS IFD), lets the callers change some of
''' them and writes them back as the JPEG's APP1 Exif segment, keeping the compressed image data.
''' </summary>
Public Class ExifWorks
    Implements IDisposable

    ''' <summary>
    ''' Values 1 to 8 are those of tag 0x112; Undefined stands for a photo without the tag, and
    ''' setting it removes the tag.
    ''' </summary>
    Public Enum Orientations
        Undefined = 0
        TopLeft = 1
        TopRight = 2
        BottomRight = 3
        BottomLeft = 4
        LeftTop = 5
        RightTop = 6
        RightBottom = 7
        LeftBottom = 8
    End Enum

    Public Enum enGpsFormat
        DecDegrees
        GoogleFormat
    End Enum

    ' IFD indexes into _Ifds
    Private Const IfdMain As Integer = 0
    Private Const IfdExif As Integer = 1
    Private Const IfdGps As Integer = 2

    ' EXIF field types
    Private Const tByte As Short = 1
    ''' <summary>
    ''' These are EXIF field type codes; TypeSize and TagNumber also handle codes 6 to 9, 11 and 12
    ''' by their numbers.
    ''' </summary>
    Private Const tAscii As Short = 2
    Private Const tShort As Short = 3
    Private Const tLong As Short = 4
    Private Const tRational As Short = 5
    Private Const tSRational As Short = 10

    ''' <summary>
    ''' One tag: its field type, element count and value bytes, always little-endian here.
    ''' </summary>
    Private Class Tag
        ''' <summary>
        ''' Type is the EXIF field type code and Count counts elements (for text, bytes including
        ''' the closing NUL), so Value holds TypeSize(Type) * Count bytes.
        ''' </summary>
        Public Type As Short
        Public Count As Integer
        Public Value() As Byte
    End Class

    Private ReadOnly _FileSpec As String
    ''' <summary>
    ''' The whole file: ReadExifSegment parses it, and ExifDataSaved copies all but its Exif segment
    ''' from it.
    ''' </summary>
    Private ReadOnly _Data() As Byte
    Private _Image As Bitmap
    Private ReadOnly _Width, _Height As Integer
    ''' <summary>
    ''' One tag table per IFD, indexed by IfdMain, IfdExif and IfdGps and keyed by tag ID; the
    ''' sorting gives the ascending ID order in which WriteIfd writes the entries.
    ''' </summary>
    Private ReadOnly _Ifds() As SortedDictionary(Of Integer, Tag) = {New SortedDictionary(Of Integer, Tag), New SortedDictionary(Of Integer, Tag), New SortedDictionary(Of Integer, Tag)}
    ''' <summary>
    ''' Set by ExifDataSaved and SmallerImageDataSaved when they return False; a later success does
    ''' not clear it.
    ''' </summary>
    Private _ErrorMsg As String = ""

    ''' <summary>
    ''' Reads the whole file into memory, so the file itself stays free. Throws when it is no image.
    ''' </summary>
    Public Sub New(ByVal FileSpec As String)
        _FileSpec = FileSpec
        _Data = File.ReadAllBytes(FileSpec)
        ' Any format GDI+ decodes is accepted here, but tags are read only from data starting with
        ' FF D8, so other formats leave the tag tables empty.
        _Image = CType(Drawing.Image.FromStream(New MemoryStream(_Data)), Bitmap)
        _Width = _Image.Width
        _Height = _Image.Height
        ReadExifSegment()
    End Sub

    Public ReadOnly Property FileSpec() As String
        Get
            Return _FileSpec
        End Get
    End Property

    Public ReadOnly Property Image() As Bitmap
        Get
            Return _Image
        End Get
    End Property

    ''' <summary>The pixel size stays known after Dispose.</summary>
    Public ReadOnly Property Width() As Integer
        Get
            Return _Width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return _Height
        End Get
    End Property

    Public ReadOnly Property ErrorMsg() As String
        Get
            Return _ErrorMsg
        End Get
    End Property

    ''' <summary>
    ''' Only the bitmap is released; _Data and the tags stay, so tag properties and ExifDataSaved
    ''' still work afterwards, while SmallerImageDataSaved then fails and returns False.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _Image IsNot Nothing Then
            _Image.Dispose()
            _Image = Nothing
        End If
    End Sub

#Region " Tags read and written "

    Public Property Description() As String
        Get
            Return GetString(IfdMain, &H10E)
        End Get
        Set(ByVal value As String)
            ' Setting any text, even an empty one, keeps the tag: an empty value is stored as a
            ' single NUL with count 1.
            SetString(IfdMain, &H10E, value)
        End Set
    End Property

    Public Property Artist() As String
        Get
            Return GetString(IfdMain, &H13B)
        End Get
        Set(ByVal value As String)
            SetString(IfdMain, &H13B, value)
        End Set
    End Property

    Public Property Copyright() As String
        Get
            Return GetString(IfdMain, &H8298)
        End Get
        Set(ByVal value As String)
            SetString(IfdMain, &H8298, value)
        End Set
    End Property

    Public Property DateTimeOrgStr() As String
        Get
            Return GetString(IfdExif, &H9003)
        End Get
        Set(ByVal value As String)
            ' The text is stored as given, without a check of its form.
            SetString(IfdExif, &H9003, value)
        End Set
    End Property

    Public Property Orientation() As Orientations
        Get
            Dim Value As Double
            ' A Short 6 comes back as 6.0 and is cast to RightTop; a value outside 0 to 8 gives a
            ' number the enum has no name for.
            If GetNumber(IfdMain, &H112, 0, Value) Then Return CType(CInt(Value), Orientations)
            Return Orientations.Undefined
        End Get
        Set(ByVal value As Orientations)
            If value = Orientations.Undefined Then
                _Ifds(IfdMain).Remove(&H112)
            Else
                ' One Short of 2 little-endian bytes, which WriteIfd places inline in the entry.
                SetTag(IfdMain, &H112, tShort, 1, BitConverter.GetBytes(CShort(value)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Signed decimal degrees with "." whatever the culture; south and west are negative. Empty
    ''' when the photo has no GPS position.
    ''' </summary>
    Public Function GetGpsCoord(ByVal Latitude As Boolean, ByVal Format As enGpsFormat) As String
        ' GPS tags 1 and 2 hold the latitude reference and value, 3 and 4 those of longitude, so
        ' RefTag + 1 is the value tag.
        Dim RefTag As Integer = If(Latitude, 1, 3)
        Dim Deg, Min, Sec As Double
        ' All three rationals must be present with non-zero denominators, otherwise the result is
        ' empty.
        If Not (GetNumber(IfdGps, RefTag + 1, 0, Deg) AndAlso GetNumber(IfdGps, RefTag + 1, 1, Min) AndAlso GetNumber(IfdGps, RefTag + 1, 2, Sec)) Then
            Return ""
        End If
        ' Example: 48/1, 51/1 and 2916/100 give 48 + 0.85 + 0.0081 = 48.8581, returned as
        ' "48.858100", or "-48.858100" with reference S.
        Dim Value As Double = Deg + Min / 60 + Sec / 3600
        Dim RefStr As String = GetString(IfdGps, RefTag)
        ' Any other reference, a missing one included, leaves the value positive.
        If RefStr = "S" Or RefStr = "W" Then Value = -Value
        Return Value.ToString("0.000000", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes the reference and the degrees, minutes and seconds; False for a value out of range.
    ''' </summary>
    Public Function SetGpsCoord(ByVal Latitude As Boolean, ByVal Value As Double) As Boolean
        Dim RefTag As Integer = If(Latitude, 1, 3)
        ' Exactly 90 or 180, either sign, are still accepted.
        If Math.Abs(Value) > If(Latitude, 90, 180) Then Return False
        If Not _Ifds(IfdGps).ContainsKey(0) Then SetTag(IfdGps, 0, tByte, 4, New Byte() {2, 2, 0, 0})
        If Latitude Then
            SetString(IfdGps, RefTag, If(Value < 0, "S", "N"))
        Else
            SetString(IfdGps, RefTag, If(Value < 0, "W", "E"))
        End If
        ' Rounded once to whole 1/10000 seconds, so that the seconds never come out as 60.
        Dim Total As Long = CLng(Math.Round(Math.Abs(Value) * 3600 * 10000))
        ' Example: -33.8568 gives Total 1218844800, so Deg 33, Min 2031 Mod 60 = 51 and Sec
        ' 244800, that is 24.48 seconds, with reference S.
        Dim Deg As Long = Total \ 36000000
        Dim Min As Long = (Total \ 600000) Mod 60
        Dim Sec As Long = Total Mod 600000
        Dim Bytes As New List(Of Byte)
        ' Each part becomes an unsigned rational, numerator then denominator, so the seconds keep
        ' four decimals as n/10000.
        For Each Part As Long() In {New Long() {Deg, 1}, New Long() {Min, 1}, New Long() {Sec, 10000}}
            Bytes.AddRange(BitConverter.GetBytes(CUInt(Part(0))))
            Bytes.AddRange(BitConverter.GetBytes(CUInt(Part(1))))
        Next
        ' Replaces the whole earlier value tag.
        SetTag(IfdGps, RefTag + 1, tRational, 3, Bytes.ToArray)
        Return True
    End Function
#End Region

#Region " Display texts "

    Public ReadOnly Property ApertureText() As String
        Get
            Dim F As Double
            ' FNumber 28/10 gives "f/2.8"; a zero denominator makes GetNumber fail and the text
            ' empty.
            If GetNumber(IfdExif, &H829D, 0, F) Then Return "f/" & F.ToString("0.0")
            Return ""
        End Get
    End Property

    Public ReadOnly Property ExposureTimeText() As String
        Get
            Dim T As Double
            If Not GetNumber(IfdExif, &H829A, 0, T) Then Return ""
            ' Under one second the reciprocal is rounded: 0.004 gives "1/250 s"; 2.5 gives "2.5 s"
            ' and 0 gives "0 s".
            If T > 0 And T < 1 Then Return "1/" & Math.Round(1 / T).ToString & " s"
            Return T.ToString("0.#") & " s"
        End Get
    End Property

    Public ReadOnly Property PixelsText() As String
        Get
            Return Width.ToString & " x " & Height.ToString
        End Get
    End Property

    Public ReadOnly Property ExposureBiasValueText() As String
        Get
            Dim B As Double
            ' Sections for positive, negative and zero: 0.333 gives "+0.3 EV", -1 gives "-1.0 EV",
            ' 0 gives "0 EV".
            If GetNumber(IfdExif, &H9204, 0, B) Then Return B.ToString("+0.0;-0.0;0") & " EV"
            Return ""
        End Get
    End Property

    Public ReadOnly Property IsoSpeedText() As String
        Get
            Dim Iso As Double
            ' Only the first element is shown when the tag holds several.
            If GetNumber(IfdExif, &H8827, 0, Iso) Then Return "ISO " & Iso.ToString
            Return ""
        End Get
    End Property

    Public ReadOnly Property FocalLengthText() As String
        Get
            Dim F As Double
            If GetNumber(IfdExif, &H920A, 0, F) Then Return F.ToString("0.#") & " mm"
            Return ""
        End Get
    End Property

    Public ReadOnly Property FlashModeText() As String
        Get
            Dim F As Double
            If Not GetNumber(IfdExif, &H9209, 0, F) Then Return ""
            ' Only bit 0 is tested: 25 (binary 11001) counts as fired, 16 as no flash.
            Return If((CInt(F) And 1) = 1, "Flash fired", "No flash")
        End Get
    End Property

    Public ReadOnly Property ExposureProgramText() As String
        Get
            Return ValueName(IfdExif, &H8822, {"Not defined", "Manual", "Normal program", "Aperture priority", "Shutter priority", "Creative program", "Action program", "Portrait mode", "Landscape mode"})
        End Get
    End Property

    Public ReadOnly Property ExposureMeteringModeText() As String
        Get
            Return ValueName(IfdExif, &H9207, {"Unknown", "Average", "Center weighted average", "Spot", "Multi-spot", "Pattern", "Partial"})
        End Get
    End Property

    Public ReadOnly Property ModelText() As String
        Get
            Return GetString(IfdMain, &H110)
        End Get
    End Property

    Public ReadOnly Property LightSourceText() As String
        Get
            ' The empty names at 5 to 8 and 16 make ValueName show those codes as "Other (n)".
            Return ValueName(IfdExif, &H9208, {"Unknown", "Daylight", "Fluorescent", "Tungsten", "Flash", "", "", "", "", "Fine weather", "Cloudy", "Shade", "Daylight fluorescent", "Day white fluorescent", "Cool white fluorescent", "White fluorescent", "", "Standard light A", "Standard light B", "Standard light C", "D55", "D65", "D75", "D50", "ISO studio tungsten"})
        End Get
    End Property

    ''' <summary>
    ''' Every tag of the photo, one per line: its name (or number) and its value.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Names for IFD0 and Exif tags; an ID not listed is shown as "Tag 0x" with four hex
        ' digits.
        Dim Names As New Dictionary(Of Integer, String) From {
            {&H10E, "ImageDescription"}, {&H10F, "Make"}, {&H110, "Model"}, {&H112, "Orientation"},
            {&H11A, "XResolution"}, {&H11B, "YResolution"}, {&H128, "ResolutionUnit"}, {&H131, "Software"},
            {&H132, "DateTime"}, {&H13B, "Artist"}, {&H213, "YCbCrPositioning"}, {&H8298, "Copyright"},
            {&H829A, "ExposureTime"}, {&H829D, "FNumber"}, {&H8822, "ExposureProgram"}, {&H8827, "ISOSpeedRatings"},
            {&H9000, "ExifVersion"}, {&H9003, "DateTimeOriginal"}, {&H9004, "DateTimeDigitized"},
            {&H9204, "ExposureBiasValue"}, {&H9207, "MeteringMode"}, {&H9208, "LightSource"}, {&H9209, "Flash"},
            {&H920A, "FocalLength"}, {&H927C, "MakerNote"}, {&H9286, "UserComment"}, {&HA001, "ColorSpace"},
            {&HA002, "PixelXDimension"}, {&HA003, "PixelYDimension"}}
        ' GPS tags are named by using their ID as index, so only IDs 0 to 7 get a name, e.g. 2 is
        ' GPSLatitude.
        Dim GpsNames() As String = {"GPSVersionID", "GPSLatitudeRef", "GPSLatitude", "GPSLongitudeRef", "GPSLongitude", "GPSAltitudeRef", "GPSAltitude", "GPSTimeStamp"}
        Dim SB As New StringBuilder
        ' The IFDs are not named in the output, so the same ID in two IFDs looks alike.
        For Ifd As Integer = IfdMain To IfdGps
            For Each Pair As KeyValuePair(Of Integer, Tag) In _Ifds(Ifd)
                Dim Name As String = "Tag 0x" & Pair.Key.ToString("X4")
                If Ifd = IfdGps Then
                    If Pair.Key < GpsNames.Length Then Name = GpsNames(Pair.Key)
                ElseIf Names.ContainsKey(Pair.Key) Then
                    Name = Names(Pair.Key)
                End If
                SB.AppendLine(Name & ": " & ValueText(Pair.Value))
            Next
        Next
        ' TrimEnd drops the last line break; a photo without tags gives an empty string.
        Return SB.ToString.TrimEnd
    End Function
#End Region

#Region " Shared helpers "

    ''' <summary>
    ''' Checks a "yyyy:MM:dd HH:mm:ss" text. When a part is wrong, False is returned with the start
    ''' and length of that part.
    ''' </summary>
    Public Shared Function ValidDateTimeString(ByVal Text As String, ByRef SelStart As Integer, ByRef SelLength As Integer) As Boolean
        ' Padding turns a short text into spaces, which NumberStyles.None rejects, so the first
        ' missing part is the one selected.
        Dim T As String = If(Text, "").PadRight(19)
        ' Positions of year, month, day, hour, minute and second; the separator characters between
        ' them are not checked.
        Dim Starts() As Integer = {0, 5, 8, 11, 14, 17}
        Dim Lengths() As Integer = {4, 2, 2, 2, 2, 2}
        Dim Values(5) As Integer
        For i As Integer = 0 To 5
            Dim Part As String = T.Substring(Starts(i), Lengths(i))
            Dim Valid As Boolean = Integer.TryParse(Part, NumberStyles.None, CultureInfo.InvariantCulture, Values(i))
            Select Case i
                Case 0 : Valid = Valid AndAlso Values(0) >= 1
                Case 1 : Valid = Valid AndAlso Values(1) >= 1 AndAlso Values(1) <= 12
                ' The day limit uses the year and month already accepted: "2023:02:29" fails at
                ' the day, "2024:02:29" passes.
                Case 2 : Valid = Valid AndAlso Values(2) >= 1 AndAlso Values(2) <= DateTime.DaysInMonth(Values(0), Values(1))
                Case 3 : Valid = Valid AndAlso Values(3) <= 23
                Case Else : Valid = Valid AndAlso Values(i) <= 59
            End Select
            ' A text longer than 19 characters fails on the first pass, so the year gets selected.
            If Not Valid Or T.Length > 19 Then
                SelStart = Starts(i)
                SelLength = Lengths(i)
                Return False
            End If
        Next
        SelStart = 0
        SelLength = 0
        Return True
    End Function

    Public Shared Function ValidDateTimeStringConverted(ByVal Text As String, ByRef Value As DateTime) As Boolean
        ' The same form read with the invariant culture; it yields the DateTime but not the part
        ' that is wrong.
        Return DateTime.TryParseExact(Text, "yyyy:MM:dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, Value)
    End Function

    Public Shared Function GetEncoderInfo(ByVal Format As ImageFormat) As ImageCodecInfo
        For Each Codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If Codec.FormatID = Format.Guid Then Return Codec
        Next
        ' No installed encoder for the format.
        Return Nothing
    End Function
#End Region

#Region " Saving "

    ''' <summary>
    ''' Writes the photo to DstFile with its current tags as the APP1 Exif segment. The compressed
    ''' image data and all other segments are copied as they are.
    ''' </summary>
    Public Function ExifDataSaved(ByVal DstFile As String) As Boolean
        Try
            ' The same start-of-image test as in ReadExifSegment.
            If _Data.Length < 4 OrElse _Data(0) <> &HFF OrElse _Data(1) <> &HD8 Then
                _ErrorMsg = String.Format("{0} is not a JPEG file.", _FileSpec)
                Return False
            End If
            Using Output As New MemoryStream
                Output.Write(_Data, 0, 2)
                Dim Pos As Integer = 2
                Dim Inserted As Boolean = False
                ' Each pass handles one header segment; the walk stops at start of scan (DA), at
                ' the end of data or at a byte that is no marker.
                Do While Pos + 4 <= _Data.Length AndAlso _Data(Pos) = &HFF
                    Dim Marker As Byte = _Data(Pos + 1)
                    If Marker = &HDA Then Exit Do
                    ' The big-endian length field counts itself but not the marker: field 0x0010
                    ' gives 18 bytes.
                    Dim SegLength As Integer = _Data(Pos + 2) * 256 + _Data(Pos + 3) + 2
                    ' The new Exif segment follows a JFIF APP0 segment, or else the start marker.
                    If Not Inserted And Marker <> &HE0 Then
                        WriteExifSegment(Output)
                        Inserted = True
                    End If
                    ' Existing Exif APP1 segments are dropped, so only the newly written one is
                    ' left among the header segments.
                    If Not IsExifSegment(Pos) Then Output.Write(_Data, Pos, SegLength)
                    Pos += SegLength
                Loop
                ' Reached when start of scan comes first or only APP0 segments precede it; the
                ' Exif segment then goes right before the remaining data.
                If Not Inserted Then WriteExifSegment(Output)
                ' Start of scan, compressed data and all after it are copied untouched.
                Output.Write(_Data, Pos, _Data.Length - Pos)
                ' The bytes come from _Data, so DstFile may be the source file itself.
                File.WriteAllBytes(DstFile, Output.ToArray)
            End Using
            Return True
        Catch ex As Exception
            _ErrorMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves a JPEG copy scaled to the given pixel height, keeping the aspect ratio.
    ''' </summary>
    Public Function SmallerImageDataSaved(ByVal DstFile As String, ByVal Quality As String, ByVal Height As String) As Boolean
        Try
            Dim NewHeight As Integer = CInt(Height)
            ' The parameter Height hides the property, hence Me.Height; 4000 x 3000 scaled to 600
            ' gives 800 x 600.
            Dim NewWidth As Integer = CInt(Math.Round(NewHeight * Me.Width / Me.Height))
            ' A new Bitmap, so the copy carries none of the photo's tags.
            Using Small As New Bitmap(NewWidth, NewHeight)
                Using G As Graphics = Graphics.FromImage(Small)
                    G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    G.DrawImage(_Image, 0, 0, NewWidth, NewHeight)
                End Using
                Dim Params As New EncoderParameters(1)
                ' A non-numeric Quality or Height throws and is reported through ErrorMsg and
                ' False.
                Params.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, CLng(Quality))
                Small.Save(DstFile, GetEncoderInfo(ImageFormat.Jpeg), Params)
            End Using
            Return True
        Catch ex As Exception
            _ErrorMsg = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region " Reading and writing the Exif segment "

    Private Function IsExifSegment(ByVal Pos As Integer) As Boolean
        ' The identifier follows the 2 marker and 2 length bytes; the TIFF data start after it, at
        ' Pos + 10.
        Return _Data(Pos + 1) = &HE1 AndAlso Pos + 10 <= _Data.Length AndAlso Encoding.ASCII.GetString(_Data, Pos + 4, 6) = "Exif" & ChrW(0) & ChrW(0)
    End Function

    ''' <summary>
    ''' Finds the APP1 Exif segment and reads IFD0 with its Exif and GPS IFDs. The pointers to the
    ''' sub-IFDs and the thumbnail are not kept; they are written anew on saving.
    ''' </summary>
    Private Sub ReadExifSegment()
        If _Data.Length < 4 OrElse _Data(0) <> &HFF OrElse _Data(1) <> &HD8 Then Exit Sub
        Dim Pos As Integer = 2
        ' Only header segments before start of scan are searched, and only the first Exif segment
        ' is read.
        Do While Pos + 4 <= _Data.Length AndAlso _Data(Pos) = &HFF AndAlso _Data(Pos + 1) <> &HDA
            If IsExifSegment(Pos) Then
                Try
                    Dim Base As Integer = Pos + 10
                    ' 0x49 ("II") marks little-endian TIFF data; any other byte means big-endian.
                    Dim Intel As Boolean = _Data(Base) = &H49
                    ' All offsets count from Base; bytes 4 to 7 of the header give IFD0's offset.
                    ReadIfd(Base, Intel, ReadInt(Base + 4, 4, Intel), IfdMain)
                Catch ex As Exception
                    ' A damaged segment (an offset or count out of range) keeps the tags read so far.
                End Try
                Exit Sub
            End If
            ' Length field plus the two marker bytes, as in ExifDataSaved.
            Pos += _Data(Pos + 2) * 256 + _Data(Pos + 3) + 2
        Loop
    End Sub

    Private Sub ReadIfd(ByVal Base As Integer, ByVal Intel As Boolean, ByVal Offset As Long, ByVal Ifd As Integer)
        ' A 2-byte entry count, then 12-byte entries: tag ID, type, count and a 4-byte value or
        ' offset.
        Dim Entries As Integer = CInt(ReadInt(Base + Offset, 2, Intel))
        For i As Integer = 0 To Entries - 1
            Dim Entry As Integer = CInt(Base + Offset + 2 + i * 12)
            Dim TagId As Integer = CInt(ReadInt(Entry, 2, Intel))
            Dim Type As Short = CShort(ReadInt(Entry + 2, 2, Intel))
            Dim Count As Integer = CInt(ReadInt(Entry + 4, 4, Intel))
            ' The Exif and GPS pointers are followed only from IFD0 and not stored, since
            ' WriteExifSegment makes them anew.
            If Ifd = IfdMain And TagId = &H8769 Then
                ReadIfd(Base, Intel, ReadInt(Entry + 8, 4, Intel), IfdExif)
            ElseIf Ifd = IfdMain And TagId = &H8825 Then
                ReadIfd(Base, Intel, ReadInt(Entry + 8, 4, Intel), IfdGps)
            ElseIf TypeSize(Type) > 0 And TagId <> &HA005 And Not (TagId >= &H5000 And TagId <= &H5FFF) Then
                Dim Size As Integer = TypeSize(Type) * Count
                ' Values up to 4 bytes sit in the entry itself, longer ones at their offset from
                ' Base; 3 Shorts (6 bytes) are fetched by offset.
                Dim ValuePos As Integer = If(Size <= 4, Entry + 8, CInt(Base + ReadInt(Entry + 8, 4, Intel)))
                ' Count 0 gives Size 0 and an empty array.
                Dim Value(Size - 1) As Byte
                Array.Copy(_Data, ValuePos, Value, 0, Size)
                ' Values are kept little-endian: each element of a Motorola file is turned.
                Dim Element As Integer = If(Type = tRational Or Type = tSRational, 4, TypeSize(Type))
                ' A big-endian Short 00 06 becomes 06 00, read as 6 by BitConverter.
                If Not Intel And Element > 1 Then
                    For e As Integer = 0 To Size - Element Step Element
                        Array.Reverse(Value, e, Element)
                    Next
                End If
                ' A repeated ID within one IFD keeps the last entry.
                _Ifds(Ifd)(TagId) = New Tag With {.Type = Type, .Count = Count, .Value = Value}
            End If
        Next
    End Sub

    Private Function ReadInt(ByVal Pos As Long, ByVal Size As Integer, ByVal Intel As Boolean) As Long
        Dim Result As Long = 0
        For i As Integer = 0 To Size - 1
            ' Builds the number from its most significant byte, which for Intel order is the last:
            ' 08 00 00 00 gives 8.
            Result = Result * 256 + _Data(CInt(If(Intel, Pos + Size - 1 - i, Pos + i)))
        Next
        Return Result
    End Function

    Private Shared Function TypeSize(ByVal Type As Short) As Integer
        Select Case Type
            ' Byte sizes of EXIF types 1 to 12; 0 marks an unknown type, which ReadIfd skips.
            Case 1, 2, 6, 7 : Return 1
            Case 3, 8 : Return 2
            Case 4, 9, 11 : Return 4
            Case 5, 10, 12 : Return 8
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Writes the APP1 segment: a little-endian TIFF header, IFD0 with the pointers to the Exif
    ''' and GPS IFDs that hold tags, then those IFDs; each IFD is followed by its long values.
    ''' </summary>
    Private Sub WriteExifSegment(ByVal Output As Stream)
        Dim Tiff As New MemoryStream
        Dim W As New BinaryWriter(Tiff)
        ' Little-endian header with IFD0 at offset 8, matching the byte order BinaryWriter writes.
        W.Write(New Byte() {&H49, &H49, &H2A, 0, 8, 0, 0, 0})
        ' A copy, so the pointer tags added next never enter _Ifds(IfdMain).
        Dim Main As New SortedDictionary(Of Integer, Tag)(_Ifds(IfdMain))
        Dim Pointers As New Dictionary(Of Integer, Integer) From {{IfdExif, &H8769}, {IfdGps, &H8825}}
        For Each Pair As KeyValuePair(Of Integer, Integer) In Pointers
            ' A pointer is added only for a sub-IFD holding tags; its 4 zero bytes are a
            ' placeholder patched below.
            If _Ifds(Pair.Key).Count > 0 Then Main(Pair.Value) = New Tag With {.Type = tLong, .Count = 1, .Value = New Byte(3) {}}
        Next
        Dim PointerPos As New Dictionary(Of Integer, Long)
        ' WriteIfd records where each inline value lands, which is how the placeholders are found.
        WriteIfd(W, Main, PointerPos)
        For Each Pair As KeyValuePair(Of Integer, Integer) In Pointers
            If PointerPos.ContainsKey(Pair.Value) Then
                Dim IfdStart As Long = Tiff.Position
                ' The TIFF header is at position 0 of Tiff, so a stream position is already the
                ' offset the format needs.
                Tiff.Position = PointerPos(Pair.Value)
                W.Write(CUInt(IfdStart))
                Tiff.Position = IfdStart
                WriteIfd(W, _Ifds(Pair.Key), PointerPos)
            End If
        Next
        Dim Body() As Byte = Tiff.ToArray
        ' Counts the 2 length bytes and the 6 identifier bytes: a body of 1000 bytes gives 1008,
        ' written 03 F0; from 65536 on CByte throws and ExifDataSaved returns False.
        Dim SegLength As Integer = Body.Length + 8
        Output.Write(New Byte() {&HFF, &HE1, CByte(SegLength \ 256), CByte(SegLength Mod 256), &H45, &H78, &H69, &H66, 0, 0}, 0, 10)
        Output.Write(Body, 0, Body.Length)
    End Sub

    Private Shared Sub WriteIfd(ByVal W As BinaryWriter, ByVal Tags As SortedDictionary(Of Integer, Tag), ByVal PointerPos As Dictionary(Of Integer, Long))
        ' Long values start after the count (2), the entries (12 each) and the next-IFD offset
        ' (4): IFD0 at 8 with 5 tags puts them at 74.
        Dim DataPos As Long = W.BaseStream.Position + 2 + Tags.Count * 12 + 4
        Dim LongValues As New MemoryStream
        W.Write(CUShort(Tags.Count))
        For Each Pair As KeyValuePair(Of Integer, Tag) In Tags
            W.Write(CUShort(Pair.Key))
            W.Write(Pair.Value.Type)
            W.Write(Pair.Value.Count)
            ' Values of up to 4 bytes are padded to 4 with zeros; New Byte(3 - n) {} holds 4 - n
            ' bytes.
            If Pair.Value.Value.Length <= 4 Then
                ' Keyed by tag ID alone, across every IFD written with the same dictionary.
                PointerPos(Pair.Key) = W.BaseStream.Position
                W.Write(Pair.Value.Value)
                W.Write(New Byte(3 - Pair.Value.Value.Length) {})
            Else
                ' Offset of this value in the TIFF data: 74 for the first long value in the
                ' example above, then 74 plus the lengths before it.
                W.Write(CUInt(DataPos + LongValues.Length))
                LongValues.Write(Pair.Value.Value, 0, Pair.Value.Value.Length)
                ' Values start on a word boundary.
                If LongValues.Length Mod 2 = 1 Then LongValues.WriteByte(0)
            End If
        Next
        ' A next-IFD offset of 0, so no further IFD follows.
        W.Write(0UI)
        W.Write(LongValues.ToArray)
    End Sub
#End Region

#Region " Tag values "

    Private Sub SetTag(ByVal Ifd As Integer, ByVal TagId As Integer, ByVal Type As Short, ByVal Count As Integer, ByVal Value() As Byte)
        ' Replaces any earlier entry with this ID.
        _Ifds(Ifd)(TagId) = New Tag With {.Type = Type, .Count = Count, .Value = Value}
    End Sub

    Private Function GetString(ByVal Ifd As Integer, ByVal TagId As Integer) As String
        Dim T As Tag = Nothing
        If Not _Ifds(Ifd).TryGetValue(TagId, T) Then Return ""
        ' UTF-8 reads plain ASCII unchanged; trailing NULs are cut.
        Return Encoding.UTF8.GetString(T.Value).TrimEnd(ChrW(0))
    End Function

    Private Sub SetString(ByVal Ifd As Integer, ByVal TagId As Integer, ByVal Value As String)
        ' A null value is stored like an empty one; "N" becomes 2 bytes with count 2, small enough
        ' to go inline.
        Dim Bytes As New List(Of Byte)(Encoding.UTF8.GetBytes(If(Value, "")))
        Bytes.Add(0)
        SetTag(Ifd, TagId, tAscii, Bytes.Count, Bytes.ToArray)
    End Sub

    ''' <summary>
    ''' Reads element Index of a numeric tag; rationals are divided out. False when absent.
    ''' </summary>
    Private Function GetNumber(ByVal Ifd As Integer, ByVal TagId As Integer, ByVal Index As Integer, ByRef Value As Double) As Boolean
        Dim T As Tag = Nothing
        ' An absent tag, an index past Count or an unreadable type all give False and leave Value
        ' as it was.
        Return _Ifds(Ifd).TryGetValue(TagId, T) AndAlso TagNumber(T, Index, Value)
    End Function

    Private Shared Function TagNumber(ByVal T As Tag, ByVal Index As Integer, ByRef Value As Double) As Boolean
        ' Failing here keeps BitConverter from reading past the elements of a tag whose bytes
        ' match its count.
        If Index >= T.Count Then Return False
        Dim Size As Integer = TypeSize(T.Type)
        Select Case T.Type
            Case 1, 7 : Value = T.Value(Index)
            ' The bytes are little-endian as ReadIfd stores them, which is the order BitConverter
            ' reads on little-endian machines.
            Case 3 : Value = BitConverter.ToUInt16(T.Value, Index * Size)
            Case 8 : Value = BitConverter.ToInt16(T.Value, Index * Size)
            Case 4 : Value = BitConverter.ToUInt32(T.Value, Index * Size)
            Case 9 : Value = BitConverter.ToInt32(T.Value, Index * Size)
            Case 5, 10
                ' Numerator at Index * 8, denominator 4 bytes later; a zero denominator fails
                ' rather than dividing.
                Dim Denominator As Double = If(T.Type = 5, BitConverter.ToUInt32(T.Value, Index * Size + 4), BitConverter.ToInt32(T.Value, Index * Size + 4))
                If Denominator = 0 Then Return False
                Value = If(T.Type = 5, BitConverter.ToUInt32(T.Value, Index * Size), BitConverter.ToInt32(T.Value, Index * Size)) / Denominator
            Case Else : Return False
        End Select
        Return True
    End Function

    Private Function ValueName(ByVal Ifd As Integer, ByVal TagId As Integer, ByVal Names() As String) As String
        Dim Value As Double
        If Not GetNumber(Ifd, TagId, 0, Value) Then Return ""
        ' Codes past the list or with an empty name show as "Other (n)".
        If Value < Names.Length AndAlso Names(CInt(Value)).Length > 0 Then Return Names(CInt(Value))
        Return "Other (" & Value.ToString & ")"
    End Function

    Private Function ValueText(ByVal T As Tag) As String
        If T.Type = tAscii Then Return Encoding.UTF8.GetString(T.Value).TrimEnd(ChrW(0))
        If T.Type = 7 Or T.Type = tByte Then
            ' Longer byte values are summed up by size; shorter ones become hex pairs such as
            ' "02-02-00-00".
            If T.Count > 32 Then Return "(" & T.Count.ToString & " bytes)"
            Return BitConverter.ToString(T.Value)
        End If
        Dim Parts As New List(Of String)
        ' At most 32 elements are listed; rationals are shown as stored, e.g. "28/10", not
        ' divided.
        For i As Integer = 0 To Math.Min(T.Count, 32) - 1
            If T.Type = tRational Or T.Type = tSRational Then
                Parts.Add(If(T.Type = tRational, BitConverter.ToUInt32(T.Value, i * 8).ToString, BitConverter.ToInt32(T.Value, i * 8).ToString) & "/" &
                          If(T.Type = tRational, BitConverter.ToUInt32(T.Value, i * 8 + 4).ToString, BitConverter.ToInt32(T.Value, i * 8 + 4).ToString))
            Else
                Dim Value As Double
                If TagNumber(T, i, Value) Then Parts.Add(Value.ToString(CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(" ", Parts)
    End Function
#End Region

End Class
