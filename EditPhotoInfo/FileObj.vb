' Wraps one text file at a time, opened for reading, writing, overwriting or appending, and
' records failures instead of throwing: each operation catches exceptions and passes a message to
' SaveError, which keeps only the first message until ResetError clears it, as Opened also does
' once no other file is open. A caller opens with Opened, reads or writes lines or comma-separated
' fields, then calls Closed, and checks ErrorOccured and ErrorMsgText afterwards. The whole-file
' helpers wrap that open, loop and close sequence in one call. Field reading is stateful:
' FieldsLineRead loads a line and rewinds the field position, and each StringFieldRead or
' BooleanFieldRead call consumes the next field. A second FileObj can be attached as a log that
' receives the recorded error messages.
Imports System.IO
Public Class FileObj
    ''' <summary>
    ''' FileIsClosedC is the only state in which Opened accepts a new file; TextWriteC refuses an
    ''' existing file while TextOverWriteC replaces its contents.
    ''' </summary>
    Enum FileOpenModeT
        FileIsClosedC
        TextReadC
        TextWriteC
        TextOverWriteC
        TextAppendC
    End Enum

    Private fFieldSeparator As Char = ","c
    ''' <summary>
    ''' Line loaded by FieldsLineRead; fFieldIndex marks where its next field starts and moves one
    ''' past each separator that StringFieldRead consumes.
    ''' </summary>
    Private fFieldsLine As String
    Private fFieldIndex As Integer 'First char has index 0
    Private fFileSpec As String = ""
    Private fsw As StreamWriter
    Private fsr As StreamReader
    Private fFileOpenMode As FileOpenModeT = FileOpenModeT.FileIsClosedC
    ''' <summary>
    ''' When True, every write method returns without writing, and the whole-file writers return
    ''' False without opening a file.
    ''' </summary>
    Private fStopOutput As Boolean
    ''' <summary>
    ''' When False, WriteField writes each text as it is, with no quoting and no separator, so
    ''' consecutive fields run together.
    ''' </summary>
    Private fWriteToCSV As Boolean = True
    Private fErrorMsg As String
    Private fError As Boolean
    Private fShowError As Boolean = False
    ''' <summary>
    ''' Optional second FileObj that SaveError writes each recorded error to; it is only written to
    ''' here, so its owner opens it, for example through LogFileOpened.
    ''' </summary>
    Private fLogFileObj As FileObj

    ''' <summary>
    ''' Records only the first error after a reset, so follow-on failures caused by the first one do
    ''' not overwrite its message; the message box and the log line are likewise produced only for
    ''' that first error.
    ''' </summary>
    Private Sub SaveError(ByVal ErrorMsg As String)
        If Not fError Then
            fErrorMsg = ErrorMsg
            fError = True
            If fShowError Then
                MsgBox(ErrorMsg, MsgBoxStyle.Critical)
            End If
            If Not IsNothing(fLogFileObj) Then
                fLogFileObj.WriteLine("*** " & ErrorMsg)
            End If
        End If
    End Sub

    Public Sub New()
        ResetError()
    End Sub

    Public Property FileSpec() As String
        Get
            Return fFileSpec
        End Get
        Set(ByVal FileSpec As String)
            fFileSpec = FileSpec
        End Set
    End Property

    Public Property StopOutput() As Boolean
        Get
            Return fStopOutput
        End Get
        Set(ByVal StopOutput As Boolean)
            fStopOutput = StopOutput
        End Set
    End Property

    ''' <summary>
    ''' Reports True, not False, when the state cannot be determined, so read loops such as the one
    ''' in StringsArrayRead stop instead of running on; it is meaningful only after opening in
    ''' TextReadC mode.
    ''' </summary>
    Public ReadOnly Property EndOfFile() As Boolean
        Get
            EndOfFile = True
            If fFileOpenMode = FileOpenModeT.FileIsClosedC Then
                SaveError("Kan EndOfFile niet bepalen omdat de file niet open is")
            Else
                Try
                    EndOfFile = fsr.EndOfStream
                Catch ex As Exception
                    SaveError("Kan EndOfFile niet bepalen" & Environment.NewLine & ex.Message)
                    EndOfFile = True
                End Try
            End If
        End Get
    End Property

    Public ReadOnly Property ErrorOccured() As Boolean
        Get
            ErrorOccured = fError
        End Get
    End Property

    Public ReadOnly Property ErrorMsgText() As String
        Get
            ErrorMsgText = fErrorMsg
        End Get
    End Property

    Public Property ShowError() As Boolean
        Get
            Return fShowError
        End Get
        Set(ByVal ShowError As Boolean)
            fShowError = ShowError
        End Set
    End Property


    Public ReadOnly Property FileOpenMode() As FileOpenModeT
        Get
            Return fFileOpenMode
        End Get
    End Property

    Public Property WriteToCSV() As Boolean
        Get
            Return fWriteToCSV
        End Get
        Set(ByVal value As Boolean)
            fWriteToCSV = value
        End Set
    End Property


    REM kies geen ; als field separator omdat in Europeese locales de decimal separator
    REM ook een ; is
    Public Property FieldSeparator() As Char
        Get
            Return fFieldSeparator
        End Get
        Set(ByVal value As Char)
            fFieldSeparator = value
        End Set
    End Property

    Public ReadOnly Property FieldsLine() As String
        Get
            Return fFieldsLine
        End Get
    End Property

    Public Property LogFileObj() As FileObj
        Get
            Return fLogFileObj
        End Get
        Set(ByVal value As FileObj)
            fLogFileObj = value
        End Set
    End Property

    ''' <summary>
    ''' Must run, directly or through Opened, before a new error can be recorded, because SaveError
    ''' ignores errors while one is pending.
    ''' </summary>
    Public Sub ResetError()
        fErrorMsg = ""
        fError = False
    End Sub


    ''' <summary>
    ''' Returns False without touching the current file when another file is still open; otherwise
    ''' clears the previous error and opens in the requested mode. On success the full path and the
    ''' mode are stored, which Closed and EndOfFile rely on; on any failure the state stays
    ''' FileIsClosedC.
    ''' </summary>
    Public Function Opened(ByVal FileSpec As String, ByVal FileOpenMode As FileOpenModeT) As Boolean
        Opened = fFileOpenMode = FileOpenModeT.FileIsClosedC
        If Not Opened Then
            SaveError("Kan file '" & FileSpec & "' niet openen of maken als file '" & fFileSpec & "' nog open is")
            Exit Function
        End If
        ResetError()
        Select Case FileOpenMode
            Case FileOpenModeT.TextWriteC, FileOpenModeT.TextOverWriteC
                Try
                    ' An existing file is refused only in TextWriteC, so writing a list to a file
                    ' that is already there fails, while TextOverWriteC falls through to
                    ' CreateText, which replaces the contents.
                    If (FileOpenMode = FileOpenModeT.TextWriteC And File.Exists(FileSpec)) Then
                        Opened = False
                        SaveError("File '" & FileSpec & "' bestaat al")
                    Else
                        fsw = File.CreateText(FileSpec)
                    End If
                Catch ex As Exception
                    SaveError("Kan file '" & FileSpec & _
                              "' niet maken:" & Environment.NewLine & ex.Message & _
                              Environment.NewLine + Environment.NewLine & _
                               "Sluit deze file als hij al in een ander programma b.v. Excel geopend is.")
                    Opened = False
                End Try
            Case FileOpenModeT.TextAppendC
                Try
                    ' Append mode never fails because the file is missing; a new file is created
                    ' instead.
                    If File.Exists(FileSpec) Then
                        fsw = File.AppendText(FileSpec)
                    Else
                        fsw = File.CreateText(FileSpec)
                    End If
                Catch ex As Exception
                    SaveError("Kan file niets aan '" & FileSpec & _
                            "' toevoegen :" & Environment.NewLine & ex.Message)
                    Opened = False
                End Try
            Case FileOpenModeT.TextReadC
                Try
                    If Not System.IO.File.Exists(FileSpec) Then
                        Opened = False
                        SaveError(String.Format("File {0} betaat niet", FileSpec))
                    Else
                        fsr = File.OpenText(FileSpec)
                    End If
                Catch ex As Exception
                    SaveError("Kan file '" & FileSpec & _
                        "' niet openen om te lezen:" & Environment.NewLine & ex.Message)
                    Opened = False
                End Try
        End Select
        If Opened Then
            ' Stored as an absolute path, so later messages and LogFileExists name the exact file
            ' even if the current directory changes.
            fFileSpec = System.IO.Path.GetFullPath(FileSpec)
            fFileOpenMode = FileOpenMode
        Else
            fFileOpenMode = FileOpenModeT.FileIsClosedC
        End If
    End Function

    ''' <summary>
    ''' Mirrors Opened: returns True only when a file was open and its stream closed without an
    ''' exception, and only then does the mode return to FileIsClosedC, so a failed close leaves the
    ''' file reported as open.
    ''' </summary>
    Public Function Closed() As Boolean
        Closed = fFileOpenMode <> FileOpenModeT.FileIsClosedC
        If Closed Then
            Try
                ' Read mode owns fsr and every other open mode owns fsw, so the mode alone decides
                ' which stream to close.
                If fFileOpenMode = FileOpenModeT.TextReadC Then
                    fsr.Close()
                Else
                    fsw.Close()
                End If
            Catch ex As Exception
                SaveError(String.Format("Kan file '{0}' niet sluiten : {1}{2}", fFileSpec, Environment.NewLine, ex.Message))
                Closed = False
            End Try
        Else
            SaveError("File '" & fFileSpec & "' is niet open")
        End If
        If Closed Then
            fFileOpenMode = FileOpenModeT.FileIsClosedC
        End If
    End Function

    ''' <summary>
    ''' Writes without a line ending; if no usable writer is open the call throws inside the Try and
    ''' the failure is only recorded, so callers check ErrorOccured.
    ''' </summary>
    Public Sub WriteString(ByVal TextToWrite As String)
        If Not fStopOutput Then
            Try
                fsw.Write(TextToWrite)
            Catch ex As Exception
                SaveError("Kan string '" & TextToWrite & "' niet naar '" & _
                    fFileSpec & "' schrijven :" & Environment.NewLine & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SaveError sends errors to the attached log through this method on the log's own FileObj, so
    ''' a failing log write is recorded on that log object, not on the object that raised the
    ''' original error.
    ''' </summary>
    Public Sub WriteLine(ByVal TextToWrite As String)
        If Not fStopOutput Then
            Try
                fsw.WriteLine(TextToWrite)
            Catch ex As Exception
                SaveError("Kan line '" & TextToWrite & "' niet naar " & fFileSpec & _
                    "' schrijven :" & Environment.NewLine & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes only the line terminator, ending a line built from WriteString calls or from
    ''' WriteField calls without WithCrLf.
    ''' </summary>
    Public Sub WriteCrLf()
        If Not fStopOutput Then
            Try
                fsw.WriteLine("")
            Catch ex As Exception
                SaveError("Kan geen CrLf naar '" & fFileSpec & _
                    "' schrijven :" & Environment.NewLine & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The default path is the current directory plus the assembly name without extension and a
    ''' .log suffix, so an assembly named Viewer gives Viewer.log there; a FileSpec that is already
    ''' set is checked instead.
    ''' </summary>
    Public Function LogFileExists() As Boolean
        Dim FileSpec As String = My.Computer.FileSystem.CurrentDirectory & _
         "\" & Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName) & ".log"
        If fFileSpec.Length > 0 Then FileSpec = fFileSpec
        Return My.Computer.FileSystem.FileExists(FileSpec)
    End Function

    ''' <summary>
    ''' Clears StopOutput so logging is active, then keeps a previously set FileSpec only when its
    ''' directory exists; otherwise the default path replaces it, and a bare file name also falls
    ''' back because its directory name is empty. Appending keeps earlier log entries.
    ''' </summary>
    Public Function LogFileOpened() As Boolean
        Dim FileSpec As String = My.Computer.FileSystem.CurrentDirectory & _
          "\" & Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName) & ".log"
        fStopOutput = False
        If fFileSpec.Length > 0 Then
            If (Directory.Exists(Path.GetDirectoryName(fFileSpec))) Then
                FileSpec = fFileSpec
            End If
        End If
        fFileSpec = FileSpec
        Return Opened(FileSpec, FileOpenModeT.TextAppendC)
    End Function

    ' FOR LOG FILE ONLY!
    ' behaves like WriteLine with StopOutPut = False 
    ' but ensures that the buffer is flushed,
    ' no output gets lost after an exceptions 
    Public Sub LogLine(ByVal TextToWrite As String)
        If Not fStopOutput Then
            WriteLine(TextToWrite)
            ' A log that failed to open or is closed has nothing to flush; WriteLine saved the error.
            If fFileOpenMode <> FileOpenModeT.FileIsClosedC Then fsw.Flush()
        End If
    End Sub

#Region " CSV/comma separated file "

    ''' <summary>
    ''' Leaves TextLine unchanged when reading throws; the whole-file readers test EndOfFile before
    ''' each call.
    ''' </summary>
    Public Sub ReadLine(ByRef TextLine As String)
        Try
            TextLine = fsr.ReadLine
        Catch ex As Exception
            SaveError("Kan geen line uit file '" & fFileSpec & _
                "' lezen :" & Environment.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Grows Buffer by one element per line with ReDim Preserve, so a three-line file yields
    ''' Buffer(0) to Buffer(2), and an empty file leaves Buffer as it was. Returns False when the
    ''' file is missing or cannot be opened, or when any read or close error was recorded;
    ''' ErrorOccured is checked because Closed reports only on the close itself.
    ''' </summary>
    Public Function StringsArrayRead(ByVal FileSpec As String, _
            ByRef Buffer() As String) As Boolean

        Dim TextLine As String = ""
        StringsArrayRead = False
        Dim i As Integer = 0
        If File.Exists(FileSpec) Then
            If Opened(FileSpec, FileOpenModeT.TextReadC) Then
                Do Until EndOfFile
                    ReadLine(TextLine)
                    ReDim Preserve Buffer(i)
                    Buffer(i) = TextLine
                    i = i + 1
                Loop
                StringsArrayRead = Closed()
                If ErrorOccured Then StringsArrayRead = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Opens with TextWriteC, so an existing target makes it return False, as does StopOutput;
    ''' looping from GetLowerBound to GetUpperBound writes every element whatever the array's base.
    ''' </summary>
    Public Function StringsArrayWritten(ByVal FileSpec As String, _
      ByVal Buffer() As String) As Boolean
        StringsArrayWritten = False
        Dim i As Integer = 0
        If Not fStopOutput Then
            If Opened(FileSpec, FileOpenModeT.TextWriteC) Then
                For i = Buffer.GetLowerBound(0) To Buffer.GetUpperBound(0)
                    WriteLine(Buffer(i))
                Next
                StringsArrayWritten = Closed()
                If ErrorOccured Then StringsArrayWritten = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Same contract as StringsArrayWritten, for an ArrayList whose items are converted with CStr
    ''' before writing.
    ''' </summary>
    Public Function StringsListWritten(ByVal FileSpec As String, _
         ByVal Buffer As ArrayList) As Boolean
        StringsListWritten = False
        Dim i As Integer = 0
        If Not fStopOutput Then
            If Opened(FileSpec, FileOpenModeT.TextWriteC) Then
                For i = 0 To Buffer.Count - 1
                    WriteLine(CStr(Buffer(i)))
                Next
                StringsListWritten = Closed()
                If ErrorOccured Then StringsListWritten = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Appends to the caller's list instead of replacing it, so Buffer must already exist and any
    ''' items it holds stay in front of the file's lines.
    ''' </summary>
    Public Function StringsListRead(ByVal FileSpec As String, _
        ByRef Buffer As ArrayList) As Boolean

        Dim TextLine As String = ""
        StringsListRead = False
        If File.Exists(FileSpec) Then
            If Opened(FileSpec, FileOpenModeT.TextReadC) Then
                Do Until EndOfFile
                    ReadLine(TextLine)
                    Buffer.Add(TextLine)
                Loop
                StringsListRead = Closed()
                If ErrorOccured Then StringsListRead = False
            End If
        End If
    End Function


    ' Zie ook FieldsLineRead; daar wordt fFieldIndex nul gemaakt
    Public Sub WriteField(ByVal TextToWrite As String, ByVal WithCrLf As Boolean)
        ' With CSV output on, a text containing the separator is wrapped in quotes with its inner
        ' quotes doubled, and a separator follows unless the field ends the line: writing a,b and
        ' then x with WithCrLf gives "a,b",x and a line break. StringFieldRead reverses this
        ' encoding.
        Dim TextOutPut As String
        If Not fStopOutput Then
            TextOutPut = TextToWrite
            If fWriteToCSV Then
                REM als een tekst veld (value) de fieldseparator
                REM bevat moet de tekst wordt omsloten door quotes
                REM en elke quot verdubbeld wordn in de uitvoer.
                ' So is a text that begins with a quote, which the reader would take as quoted.
                If TextOutPut.IndexOf(fFieldSeparator) >= 0 Or TextOutPut.StartsWith(QuotesC) Then
                    TextOutPut = TextToWrite.Replace(QuotesC, QuotesC + QuotesC)
                    TextOutPut = QuotesC + TextOutPut + QuotesC
                End If
                If Not WithCrLf Then
                    TextOutPut = TextOutPut + fFieldSeparator
                End If
            End If
            Try
                If WithCrLf Then
                    fsw.WriteLine(TextOutPut)
                Else
                    REM de output kan een komma of een spatie zijn....
                    fsw.Write(TextOutPut)
                End If
            Catch ex As Exception
                SaveError("Writefield naar '" & fFileSpec & _
                    "' geeft fout :" & Environment.NewLine & ex.Message)
            End Try
        End If
    End Sub

    ' fields line zijn ingelezen, resett kolom index en
    ' controleerr of string length > 0 Bron ExtEditCtrl
    Public Function FieldsLineRead() As Boolean

        ' Returns False at end of stream and also for an empty line, so a blank line in the middle
        ' of a file looks like the end to a loop driven by this result; fFieldIndex is reset in
        ' every case.
        FieldsLineRead = False
        fFieldIndex = 0

        Try
            If Not fsr.EndOfStream Then
                fFieldsLine = fsr.ReadLine
                FieldsLineRead = fFieldsLine.Length > 0
            End If
        Catch ex As Exception
            SaveError("Kan geen line met velden uit file '" & fFileSpec & _
                "' lezen :" & Environment.NewLine & ex.Message)
        End Try
    End Function

    ' Wordt sub/funcion neit uitgevoerd wordt er geen error msgbox afgeschetn
    Public Function StringFieldRead(ByRef Value As String) As Boolean
        ' code copy van ExtEditCtrl
        Dim fldText As String = ""
        Dim fldSepIndex As Integer = -1
        Dim fldClosingQuoteIndex As Integer = -1
        Dim IsQuotedText As Boolean = False
        ' FieldsLineRead must have loaded a line first. Reading succeeds while the field position
        ' is at most the line length, so a line ending in a separator yields one extra empty
        ' field: for a,b the calls give a, then b, then False; for a, they give a, then an empty
        ' string, then False.
        StringFieldRead = fFieldIndex <= fFieldsLine.Length
        Value = ""
        If Not StringFieldRead Then Return False
        ' 
        ' zoek fld separator (fFieldIndex = positie in line)
        ' 
        fldSepIndex = fFieldsLine.IndexOf(fFieldSeparator, fFieldIndex)
        ' Without a further separator the field runs to the end of the line.
        If fldSepIndex < 0 Then fldSepIndex = fFieldsLine.Length
        '
        ' begint kolom link postitie a text
        '
        IsQuotedText = False
        If fFieldIndex <= fFieldsLine.Length - 1 Then
            IsQuotedText = fFieldsLine(fFieldIndex) = QuotesC
        End If
        If IsQuotedText Then
            ' zoek closing quote 
            fldClosingQuoteIndex = fFieldsLine.IndexOf(QuotesC, fFieldIndex + 1)
            ' 
            ' column value  is   "aaaa = , bbbb"  
            '                        ^         ^ = fldsepindex,closing quote
            ' Line lengt -1 = fldCloing Index dit is het enige text veld
            ' 
            If fldClosingQuoteIndex = fFieldsLine.Length - 1 Then
                ' When the closing quote is the last character, the field ends at the line end
                ' even if a separator appears inside the quotes, as for "a,b" alone on a line.
                fldSepIndex = fFieldsLine.Length
            End If
            '
            ' Hier wordt aangenome dat de kolom waarde tussen quotes NIET een
            ' separator heeft. Als de waarde einigt op een fld separtor is
            ' closing quote = field sep index - 1
            ' Per definition is de column quoted als de waarde quotes bevat
            '
            If Not (fldClosingQuoteIndex < 0 Or fldClosingQuoteIndex = fldSepIndex - 1 _
                Or fldClosingQuoteIndex = fFieldsLine.Length - 1) Then
                ' 
                ' er zijn closing en start qout
                ' value, wat tussen de quotes staat, mag ook een quote
                ' bevatten; die staat dan verdubbeld
                ' 
                '
                '  column = "aaaa""bbbb"  
                '                  ^       = quoted Closing quote 
                '
                Do While fldClosingQuoteIndex < fFieldsLine.Length - 1 AndAlso fFieldsLine(fldClosingQuoteIndex + 1) = QuotesC
                    ' 
                    ' er is weer een closing quote gevonden, dit geeft een
                    ' geneste quote
                    ' 
                    fldClosingQuoteIndex = fldClosingQuoteIndex + 1
                    ' Each doubled quote is skipped; the first quote not followed by another is the
                    ' closing quote.
                    Dim i As Integer = fFieldsLine.IndexOf(QuotesC, fldClosingQuoteIndex + 1)
                    ' When IndexOf finds no further quote it returns -1 and the index stays put,
                    ' so the loop ends once the next character is not a quote.
                    If i > 0 Then fldClosingQuoteIndex = i
                Loop
                '
                ' Zet field separator na de volgende closing quote
                ' Gebruik vooruit buitten column = fldClosingquoteIndex
                '
                fldSepIndex = fFieldsLine.IndexOf(fFieldSeparator, fldClosingQuoteIndex + 1)
                ' The separator is searched only after the closing quote, so separators inside the
                ' quotes are part of the value: for "a,b",c the closing quote is at 4 and the
                ' separator at 5, not 2.
                If fldSepIndex < 0 Then fldSepIndex = fFieldsLine.Length
            End If
        End If
        ' For the line "x""y",z the loop above skips the doubled pair at 2 and 3 and stops at the
        ' quote at 5, and the separator is at 6, so fldText is "x""y" with its outer quotes, which
        ' the next lines turn into x"y.
        fldText = fFieldsLine.Substring(fFieldIndex, fldSepIndex - fFieldIndex)
        ' Moving one past the separator starts the next call at the following field; after the
        ' last field this exceeds the line length, which makes the next call return False.
        fFieldIndex = fldSepIndex + 1
        ' Quotes are removed only when the text both starts and ends with one, so an unquoted
        ' field such as x"y keeps its quote as written.
        If fldText.Length > 0 AndAlso (fldText(0) = QuotesC And fldText(fldText.Length - 1) = QuotesC) Then
            fldText = fldText.Substring(1, fldText.Length - 2)
            fldText = fldText.Replace(QuotesC + QuotesC, QuotesC)
        End If
        Value = fldText
    End Function


    ''' <summary>
    ''' WriteBoolField writes exactly these strings and BooleanFieldRead accepts only these, so
    ''' booleans written here read back unchanged.
    ''' </summary>
    Const FalseStringC As String = "False"
    Const TrueStringC As String = "True"
    ''' <summary>
    ''' The quote character used by WriteField for quoting and by StringFieldRead for detecting and
    ''' undoubling quotes.
    ''' </summary>
    Const QuotesC As Char = """"c

    Public Sub WriteBoolField(ByVal BoolToWrite As Boolean, ByVal WithCrLf As Boolean)
        If BoolToWrite Then
            WriteField(TrueStringC, WithCrLf)
        Else
            WriteField(FalseStringC, WithCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Consumes one field even when it is not a boolean, so a False result still advances to the
    ''' next field; any text other than the two constants gives False with Value False.
    ''' </summary>
    Public Function BooleanFieldRead(ByRef Value As Boolean) As Boolean
        Dim boolstring As String = ""
        BooleanFieldRead = StringFieldRead(boolstring)
        Value = False
        If BooleanFieldRead Then
            If boolstring = FalseStringC Then
                Value = False
            ElseIf boolstring = TrueStringC Then
                Value = True
            Else
                BooleanFieldRead = False
            End If
        End If
    End Function

#End Region


End Class
