Imports EditPhotoInfo

''' <summary>
''' The rules the EXIF jobs rest on: reading a photo's tags (a Motorola file), writing them back,
''' the date check and the GPS coordinates.
''' </summary>
Public Class ExifWorksTests

    <Fact>
    Public Sub TagsReadFromThePhotoAndWrittenBack()
        Dim Folder As String = PhotoFolder("a.jpg")
        Dim Photo As String = Path.Combine(Folder, "a.jpg")
        Dim EW As New ExifWorks(Photo)
        ' The double space in the sample's description is read back as written.
        Assert.Equal("Beach  at noon", EW.Description)
        Assert.Equal("2015:07:04 13:45:10", EW.DateTimeOrgStr)
        Assert.Equal(ExifWorks.Orientations.RightTop, EW.Orientation)
        Assert.Equal("f/2.8", EW.ApertureText)
        Assert.Equal("1/250 s", EW.ExposureTimeText)
        Assert.Equal("ISO 200", EW.IsoSpeedText)
        Assert.Equal("TestCam", EW.ModelText)
        EW.Description = "Dune"
        EW.Artist = "Bob"
        EW.Copyright = "© Bob"
        EW.DateTimeOrgStr = "2016:01:02 03:04:05"
        EW.Orientation = ExifWorks.Orientations.TopLeft
        ' The tags are saved to a second file, b.jpg, and read back from it. The tests that follow
        ' show that untouched GPS, aperture and pixel tags survive the save.
        Assert.True(EW.ExifDataSaved(Path.Combine(Folder, "b.jpg")))
        EW.Dispose()

        Dim Saved As New ExifWorks(Path.Combine(Folder, "b.jpg"))
        Assert.Equal({"Dune", "Bob", "© Bob", "2016:01:02 03:04:05"}, {Saved.Description, Saved.Artist, Saved.Copyright, Saved.DateTimeOrgStr})
        Assert.Equal(ExifWorks.Orientations.TopLeft, Saved.Orientation)
        ' Untouched tags and the picture itself stay.
        Assert.Equal("52.500000", Saved.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat))
        Assert.Equal("f/2.8", Saved.ApertureText)
        Assert.Equal("64 x 48", Saved.PixelsText)
        Assert.Contains("Model: TestCam", Saved.ToString)
        Saved.Dispose()
    End Sub

    <Fact>
    Public Sub GpsCoordinatesRoundTripWithSouthAndWestAndRefuseOutOfRange()
        Dim EW As New ExifWorks(SamplePhoto)
        Assert.Equal("-4.250000", EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat))
        Assert.True(EW.SetGpsCoord(True, -33.8568))
        Assert.True(EW.SetGpsCoord(False, -151.2153))
        Assert.Equal("-33.856800", EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat))
        Assert.Equal("-151.215300", EW.GetGpsCoord(False, ExifWorks.enGpsFormat.DecDegrees))
        ' Degrees, minutes and seconds come from one rounding: 22.95 is 22° 57' 0", not 22° 56' 60".
        Assert.True(EW.SetGpsCoord(True, 22.95))
        ' Seconds are stored as a rational with denominator 10000.
        Assert.Contains("GPSLatitude: 22/1 57/1 0/10000", EW.ToString)
        ' Latitude must stay within ±90 and longitude within ±180. Values beyond these return
        ' False.
        Assert.False(EW.SetGpsCoord(True, 90.5))
        Assert.False(EW.SetGpsCoord(False, -180.01))
        EW.Dispose()
    End Sub

    <Fact>
    Public Sub AFileThatIsNoImageIsRefused()
        Dim Folder As String = PhotoFolder()
        File.WriteAllText(Path.Combine(Folder, "notes.jpg"), "no picture")
        Dim Refused As Boolean = False
        Try
            Dim EW As New ExifWorks(Path.Combine(Folder, "notes.jpg"))
            EW.Dispose()
        Catch ex As ArgumentException
            Refused = True
        End Try
        Assert.True(Refused)
    End Sub

    <Theory>
    <InlineData("2015:13:04 13:45:10", 5, 2)>
    <InlineData("2015:02:30 13:45:10", 8, 2)>
    <InlineData("2015:07:04 24:45:10", 11, 2)>
    <InlineData("2015:07:04 13:60:10", 14, 2)>
    <InlineData("2015:07:04 13:45:6", 17, 2)>
    <InlineData("    :07:04 13:45:10", 0, 4)>
    Public Sub ValidDateTimeStringSelectsTheWrongPart(ByVal Text As String, ByVal WrongStart As Integer, ByVal WrongLength As Integer)
        ' SelStart and SelLength mark the wrong part: month at 5, day at 8, hour at 11, minute at
        ' 14 and second at 17, each 2 long, or a blank year at 0, 4 long. A one-digit second is
        ' refused too.
        Dim SelStart, SelLength As Integer
        Assert.False(ExifWorks.ValidDateTimeString(Text, SelStart, SelLength))
        Assert.Equal({WrongStart, WrongLength}, {SelStart, SelLength})
        ' 29 February 2016 is accepted because 2016 is a leap year, while 30 February above is
        ' refused.
        Assert.True(ExifWorks.ValidDateTimeString("2016:02:29 23:59:59", SelStart, SelLength))
    End Sub

End Class
