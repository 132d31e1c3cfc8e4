Imports AW
Imports EditPhotoInfo

''' <summary>The library parts: AW's edit control (L1) and FileObj (L2).</summary>
<Collection("UI")>
Public Class LibraryTests
    Inherits UiTest

    ''' <summary>Whether the control lets the typed key through.</summary>
    Private Shared Function KeyTaken(ByVal Edit As ExtEditCtrl, ByVal Key As Char) As Boolean
        ' Raises the key event on the inner box, Controls(0), where the filter runs; the filter
        ' refuses a key by setting Handled, so the result is Not Handled.
        Dim Args As New KeyPressEventArgs(Key)
        CallHandler(Edit.Controls(0), "OnKeyPress", Args)
        Return Not Args.Handled
    End Function

    <Fact>
    Public Sub L1_TypedInputIsFilteredByItsKind()
        ' PosIntChar lets only digits through: "7" passes, while the minus sign and a letter are
        ' refused.
        Dim Edit As New ExtEditCtrl With {.InputType = ExtEditCtrl.enInputChar.PosIntChar}
        Assert.Equal({True, False, False}, {KeyTaken(Edit, "7"c), KeyTaken(Edit, "-"c), KeyTaken(Edit, "a"c)})
        Edit.InputType = ExtEditCtrl.enInputChar.IntChar
        Assert.True(KeyTaken(Edit, "-"c))
        ' In an empty IntChar field a minus is taken, but once the text already holds "-5" a
        ' second one is refused.
        Edit.Text = "-5"
        Assert.False(KeyTaken(Edit, "-"c))
        ' The file-name kind refuses "/", which the URL kind accepts; the URL kind refuses "<";
        ' the e-mail kind takes "@" but no space.
        Edit.InputType = ExtEditCtrl.enInputChar.FileNameChar
        Assert.Equal({True, False}, {KeyTaken(Edit, "a"c), KeyTaken(Edit, "/"c)})
        Edit.InputType = ExtEditCtrl.enInputChar.URLChar
        Assert.Equal({True, False}, {KeyTaken(Edit, "/"c), KeyTaken(Edit, "<"c)})
        Edit.InputType = ExtEditCtrl.enInputChar.EmailAdressChar
        Assert.Equal({True, False}, {KeyTaken(Edit, "@"c), KeyTaken(Edit, " "c)})
    End Sub

    <Fact>
    Public Sub L1_OutOfRangeIsCorrectedOrRestoredAndAcceptedInputIsMarked()
        Dim Host As New Form
        ' MinValue and MaxValue are given as strings, and the range check works on the whole
        ' number typed.
        Dim Edit As New ExtEditCtrl With {.InputType = ExtEditCtrl.enInputChar.IntChar, .MinValue = "-10", .MaxValue = "10"}
        Host.Controls.Add(Edit)
        Host.Show()
        Edit.Text = "3"
        ' DataChanged is read through the class, not the instance, so it is reset here so that it
        ' shows whether anything after this point was accepted.
        ExtEditCtrl.DataChanged = False
        ' Yes: correct it, the focus stays; No: the last accepted value comes back.
        Answer(DialogResult.Yes, DialogResult.No)
        ' 12 is above MaxValue 10; the first queued answer, Yes, asks for a correction, so the
        ' control keeps the focus and Type returns False.
        Assert.False(Type(Edit, "12"))
        Assert.Contains("smaller or equal to 10", Seen.Last)
        ' -11 is below MinValue -10; the answer No brings back "3", the last accepted value, and
        ' nothing is accepted, so DataChanged stays False.
        Assert.True(Type(Edit, "-11"))
        Assert.Equal("3", Edit.Text)
        Assert.False(ExtEditCtrl.DataChanged)
        ' -4 lies within -10 to 10, so no window is shown, and both InputChanged and the shared
        ' DataChanged become True.
        Assert.True(Type(Edit, "-4"))
        Assert.True(Edit.InputChanged And ExtEditCtrl.DataChanged)
        ' A pasted fraction, or a sign in a positive field, is no whole number: No restores.
        Edit.InputType = ExtEditCtrl.enInputChar.PosIntChar
        ' One No is queued for each of the two entries below, each of which is refused.
        Answer(DialogResult.No, DialogResult.No)
        Assert.True(Type(Edit, "2.5"))
        Assert.True(Type(Edit, "-5"))
        Assert.Equal("-4", Edit.Text)
        Assert.Contains("Invalid number", Seen.Last)
        ' A required field shows that it is empty by its colour.
        Edit.InputRequired = True
        Edit.Text = ""
        Assert.Equal(Edit.InputRequiredColor, Edit.Controls(0).BackColor)
        Host.Close()
    End Sub

    <Fact>
    Public Sub L2_TheLogIsFlushedPerLineAndCsvFieldsRoundTripWithQuotes()
        Dim Folder As String = PhotoFolder()
        Dim Log As New FileObj With {.FileSpec = Path.Combine(Folder, "run.log")}
        Assert.True(Log.LogFileOpened())
        Log.LogLine("first line")
        ' FileShare.ReadWrite is needed because the log still holds the file open for writing;
        ' reading the line back at this point shows that LogLine flushed it without a close.
        Using Reader As New FileStream(Log.FileSpec, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Assert.Equal("first line", New StreamReader(Reader).ReadLine)
        End Using
        Log.Closed()
        ' Opening the log again adds to the file rather than replacing it, as the final check on
        ' both lines shows.
        Assert.True(Log.LogFileOpened())
        Log.LogLine("second line")
        Log.Closed()
        ' A line for a closed log is dropped, and the caller goes on.
        Log.LogLine("third line")
        Assert.Equal({"first line", "second line"}, File.ReadAllLines(Log.FileSpec))

        Dim Csv As New FileObj
        Dim CsvFile As String = Path.Combine(Folder, "data.csv")
        Assert.True(Csv.Opened(CsvFile, FileObj.FileOpenModeT.TextWriteC))
        ' A field holding a comma or a quote is written inside quotes with each inner quote
        ' doubled, for example a,b"c becomes "a,b""c"; "plain" is written bare; True as the last
        ' argument ends the line.
        Csv.WriteField("a,b""c", False)
        Csv.WriteField("x""y""z,w", False)
        Csv.WriteField("plain", False)
        Csv.WriteBoolField(True, True)
        Csv.Closed()
        Assert.Equal("""a,b""""c"",""x""""y""""z,w"",plain,True", File.ReadAllText(CsvFile).TrimEnd)
        ' An existing file is not written over.
        Assert.False(Csv.Opened(CsvFile, FileObj.FileOpenModeT.TextWriteC))
        Assert.True(Csv.Opened(CsvFile, FileObj.FileOpenModeT.TextReadC))
        ' A line is read first, and each field read after it takes the next field of that line
        ' with the quoting undone.
        Assert.True(Csv.FieldsLineRead())
        Dim Field As String = ""
        Dim Flag As Boolean
        Assert.True(Csv.StringFieldRead(Field))
        Assert.Equal("a,b""c", Field)
        Assert.True(Csv.StringFieldRead(Field))
        Assert.Equal("x""y""z,w", Field)
        Assert.True(Csv.StringFieldRead(Field))
        Assert.Equal("plain", Field)
        Assert.True(Csv.BooleanFieldRead(Flag) And Flag)
        Csv.Closed()
    End Sub

End Class
