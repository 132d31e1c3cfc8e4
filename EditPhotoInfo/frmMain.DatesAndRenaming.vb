' Shifts the EXIF original date of photos, renames image files and writes EXIF changes back to
' disk. A date shift takes the difference between the current picture's saved date and the newly
' typed one, then applies it to every other JPEG in _Files, writing each file through
' ExifDataSaved. EXIF writes and the extension-case rename both go through the shared TempFile:
' they write or copy to it, copy it over the target, then delete it. The rename helpers build
' target names in _WorkingDir and step through suffix characters or sequence numbers until they
' find a free name. Long loops poll _EscKey, which btnStop sets, and _Busy stops btnCheckExt from
' re-entering.
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Applies the time shift from the current picture's edit to every other JPEG. For example,
    ''' changing the saved time 12:00:00 to 12:01:30 gives Diff = 90, so another file at 10:00:00 is
    ''' rewritten as 10:01:30.
    ''' </summary>
    Private Sub puChangeAllExpDates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles puChangeAllExpDates.Click
        Dim EW As ExifWorks = Nothing
        Dim n As Integer
        Dim Diff As Long = 0
        Dim OldDateStr, FName, ext As String
        Dim NewDateStr As String
        Dim NewDateStrPartsValid, OkToChange As Boolean
        Dim DateTimeCurrent, DateTimeNew As DateTime
        Dim Abort As Boolean = False

        NewDateStr = ""
        ' Diff stays 0 when either string fails to parse, so an invalid entry gets the same
        ' no-correction message as an unchanged date.
        If ExifWorks.ValidDateTimeStringConverted(_SavedDateTimeOrgStr, DateTimeCurrent) Then
            If ExifWorks.ValidDateTimeStringConverted(mtbExpDate.Text, DateTimeNew) Then
                Diff = DateDiff(DateInterval.Second, DateTimeCurrent, DateTimeNew)
            End If
        End If

        If Diff = 0 Then
            MsgBox(String.Format(RM.GetString("vtxNoTimeCorrection"), _SavedDateTimeOrgStr, mtbExpDate.Text))
        Else
            If MsgBox(String.Format(RM.GetString("vtxCorrectAllExpdates"), Diff), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                For n = 0 To UBound(_Files)
                    ' The current picture is skipped because its saved date is the reference that
                    ' Diff was measured from.
                    If n <> _Index Then
                        FName = Path.GetFileName(_Files(n))
                        ext = Path.GetExtension(_Files(n)).ToLower
                        ' The file type is judged only by its extension, compared
                        ' case-insensitively through ToLower.
                        OkToChange = ext = ".jpg" Or ext = ".jpeg"
                        If OkToChange Then
                            Try
                                EW = New ExifWorks(_Files(n))
                            Catch ex As Exception
                                LogLine(String.Format(RM.GetString("vtxInvFormat"), Path.GetFileName(_Files(n))))
                                OkToChange = False
                                If EW IsNot Nothing Then EW.Dispose()
                            End Try
                        End If
                        If OkToChange Then
                            ' The old date string is kept for the log line.
                            OldDateStr = EW.DateTimeOrgStr
                            ' NewDateStrPartsValid is True while no new date has been built and
                            ' False once NewDateStr is ready. If the file's own date does not
                            ' parse, the flag stays True, so the file is released unchanged and
                            ' nothing is logged.
                            NewDateStrPartsValid = True
                            If ExifWorks.ValidDateTimeStringConverted(OldDateStr, DateTimeCurrent) Then
                                Try
                                    ' AddSeconds throws if the result falls outside the DateTime
                                    ' range. The message is then shown and the flag stays True, so
                                    ' that file is skipped.
                                    DateTimeNew = DateTimeCurrent.AddSeconds(Diff)
                                    ' Builds the EXIF layout "yyyy:MM:dd HH:mm:ss" with zero
                                    ' padding, e.g. hour 9 becomes "09".
                                    NewDateStr = String.Format("{0:0000}:{1:00}:{2:00} {3:00}:{4:00}:{5:00}", DateTimeNew.Year, DateTimeNew.Month, DateTimeNew.Day, DateTimeNew.Hour, DateTimeNew.Minute, DateTimeNew.Second)
                                    NewDateStrPartsValid = False
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                            End If
                            If NewDateStrPartsValid Then
                                EW.Dispose()
                            Else
                                EW.DateTimeOrgStr = NewDateStr
                                If Not ExifDataSaved(EW, _Files(n), Abort) Then
                                    LogLine(String.Format(RM.GetString("vtxSaveError"), FName))
                                    ' Cancel in ExifDataSaved's error box stops the loop, and the
                                    ' remaining files keep their dates.
                                    If Abort Then Exit For
                                Else
                                    LogLine(String.Format(RM.GetString("vtxNewExpdate2"), FName, OldDateStr, NewDateStr))
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' Runs on every path, including a cancelled prompt, so the button can only be used once
        ' until something else enables it again.
        puChangeAllExpDates.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub puMenuViewer_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles puMenuViewer.Opening
        ' Keeps the viewer's context menu closed while the input fails ValidOrUnChangedUserInput.
        If Not ValidOrUnChangedUserInput() Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shows AskDateTimeForm prefilled with the current string. On OK, DateTime receives the edited
    ''' string and the result is True. Otherwise only CancellAll is written, from the dialog's
    ''' CancelAll, and DateTime is left as it was.
    ''' </summary>
    Private Function DateTimeEntered(ByVal TheFileSpec As String, ByVal Image As Bitmap, ByRef DateTime As String, ByRef CancellAll As Boolean) As Boolean
        Using dlg As New AskDateTimeForm
            dlg.DateTimeStr = DateTime
            dlg.FileSpec = TheFileSpec
            dlg.Image = Image
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                DateTime = dlg.DateTimeStr
                Return True
            Else
                CancellAll = dlg.CancelAll
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Rewrites the extension's letter case to match rbLowerCaseFileExt, for example IMG_1.JPG
    ''' becomes IMG_1.jpg when lower case is chosen. The new file is always placed in _WorkingDir,
    ''' and ErrorMsg is not assigned here.
    ''' </summary>
    Public Function FileExtReNamedAutomatically(ByVal OrgFileSpec As String, ByRef UsedFilename As String, ByRef ErrorMsg As String) As Boolean
        Dim NewFileSpec As String
        Dim NewExt As String
        Dim Changed As Boolean = False

        NewExt = ""
        If Me.rbLowerCaseFileExt.Checked Then
            NewExt = Path.GetExtension(OrgFileSpec).ToLower
        Else
            NewExt = Path.GetExtension(OrgFileSpec).ToUpper
        End If

        ' Changed is True here when the extension already has the wanted case. Nothing is touched
        ' then, and the function returns True with UsedFilename empty.
        Changed = Path.GetExtension(OrgFileSpec) = NewExt
        ' After a real rename, UsedFilename holds the new bare name, which btnCheckExt_Click uses
        ' to count changed files.
        UsedFilename = ""
        If Not Changed Then
            UsedFilename = Path.GetFileNameWithoutExtension(OrgFileSpec) & NewExt
            NewFileSpec = System.IO.Path.Combine(_WorkingDir, UsedFilename)
            Try
                ' The data is first parked in TempFile so the original can be deleted and then
                ' recreated under the name that differs only in letter case. Both early returns
                ' below give False, because Changed is still False at that point.
                My.Computer.FileSystem.CopyFile(OrgFileSpec, TempFile, True)
            Catch ex As Exception
                MsgBox(RM.GetString("vtxReadOnlyError") & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                Return Changed
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(OrgFileSpec)
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return Changed
            End Try
            Try
                ' If this copy fails, the original is restored from TempFile and the result stays
                ' False.
                My.Computer.FileSystem.CopyFile(TempFile, NewFileSpec, True)
                Changed = True
            Catch ex As Exception
                MsgBox(RM.GetString("vtxReadOnlyError") & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                My.Computer.FileSystem.CopyFile(TempFile, OrgFileSpec, True)
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(TempFile)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

        Return Changed
    End Function

    ''' <summary>
    ''' Renames OrgFileSpec to NewFileName plus its recased extension. When that name is taken, a
    ''' single suffix character is inserted before the extension. With rbRenameCorrespondingFiles
    ''' checked, same-named files with other extensions follow the rename.
    ''' </summary>
    Public Function FileReNamedAutomatically(ByVal OrgFileSpec As String, ByVal NewFileName As String, ByRef UsedFilename As String, ByRef ErrorMsg As String) As Boolean
        Dim NewFileSpec As String
        Dim NewOld As String
        Dim NewExt As String
        Dim Renamed As Boolean = False
        Dim Dot As Char
        ' The suffix character starts at code 65 and rises by one each time a candidate exists.
        Dim Add As Byte = 65 '65=A
        Dot = ChrW(Add)

        NewExt = ""
        If Me.rbLowerCaseFileExt.Checked Then
            NewExt = Path.GetExtension(OrgFileSpec).ToLower
        Else
            NewExt = Path.GetExtension(OrgFileSpec).ToUpper
        End If
        UsedFilename = NewFileName & NewExt
        Try
            NewFileSpec = My.Computer.FileSystem.CombinePath(_WorkingDir, UsedFilename)
        Catch ex As Exception
            ErrorMsg = ex.Message
            MsgBox(ErrorMsg)
            Return Renamed
        End Try
        NewOld = ""
        ' Each pass builds the next candidate, e.g. Trip.jpg, then TripA.jpg, then TripB.jpg.
        ' NewOld remembers the suffix so the corresponding files get the same one.
        Do While My.Computer.FileSystem.FileExists(NewFileSpec)
            UsedFilename = NewFileName & Dot & NewExt
            NewOld = Dot
            NewFileSpec = My.Computer.FileSystem.CombinePath(_WorkingDir, UsedFilename)
            Add = Add + 1
            ' The candidate built with code 122 is never tested, so the last name actually checked
            ' uses code 121. Reaching 123 fails the whole rename.
            If Add = 123 Then
                ErrorMsg = RM.GetString("vtxRenameOverflow")
                MsgBox(ErrorMsg)
                Return Renamed
            Else
                Dot = ChrW(Add)
            End If
        Loop
        Try
            ' RenameFile takes a bare name, so the file stays in its own directory under
            ' UsedFilename.
            My.Computer.FileSystem.RenameFile(OrgFileSpec, UsedFilename)
            Renamed = True
        Catch ex As Exception
            ErrorMsg = ex.Message
            MsgBox(ErrorMsg)
            Renamed = False
        End Try

        If Renamed And chkRenameCorrespondingFiles.Checked Then
            ' Rename the corresponding files as well
            Dim FileNames() As String
            Dim OrgNewExt As String
            Dim PartNewName As String
            OrgNewExt = ""
            PartNewName = ""
            Dim FileNameWoExt As String = Path.GetFileNameWithoutExtension(OrgFileSpec)
            ' Runs after the main file has been renamed, so this finds only the other files
            ' sharing the old base name, such as other formats of the same shot.
            FileNames = System.IO.Directory.GetFiles(_WorkingDir, FileNameWoExt & ".*")
            If FileNames.Length > 0 Then
                For Each strfilename As String In FileNames
                    OrgNewExt = Path.GetExtension(strfilename)
                    ' Each corresponding file keeps its own extension exactly as it was, without
                    ' the case rule, and gets the same suffix as the main file.
                    PartNewName = NewFileName & NewOld & OrgNewExt
                    NewFileSpec = My.Computer.FileSystem.CombinePath(_WorkingDir, PartNewName)
                    ' An existing target is reported and skipped, and the other corresponding
                    ' files are still processed.
                    If My.Computer.FileSystem.FileExists(NewFileSpec) Then
                        MsgBox(String.Format(vtxOtherFileExistsAlready, strfilename, PartNewName))
                    Else
                        Try
                            My.Computer.FileSystem.RenameFile(strfilename, PartNewName)
                            LogLine(String.Format(txtRenamed, Path.GetFileName(strfilename), PartNewName))
                        Catch ex As Exception
                            ErrorMsg = ex.Message
                            MsgBox(ErrorMsg)
                        End Try
                    End If
                Next
            End If
        End If

        Return Renamed
    End Function

    ''' <summary>
    ''' Builds a free name from prefix, NewFileName, a zero-padded number and postfix, then places
    ''' the original base name after it (rbFront) or before it (rbBehind). For example, with prefix
    ''' A_, Trip, SeqNr 7, width 3, postfix _x, rbBehind and IMG5.JPG, the result is
    ''' IMG5A_Trip007_x. UsedFilename is returned without an extension.
    ''' </summary>
    Public Function ValidSeqNr(ByVal OrgFileSpec As String, ByVal SeqNr As Integer, ByVal SeqNrWidth As Integer, ByVal NewFileName As String, ByRef UsedFilename As String, ByRef ErrorMsg As String) As Boolean
        Dim ext As String
        Dim NewFileSpec As String
        Dim SeqNrs As String
        Dim Valid As Boolean = False

        ext = Path.GetExtension(OrgFileSpec).ToLower

        SeqNrs = SeqNr.ToString
        ' Pads on the left only. A number with more digits than SeqNrWidth is kept in full.
        While SeqNrs.Length < SeqNrWidth
            SeqNrs = "0" & SeqNrs
        End While
        UsedFilename = NewFileName & SeqNrs
        If Trim(edtPostFix.Text).Length > 0 Then UsedFilename = UsedFilename & Trim(edtPostFix.Text)
        If Trim(edtPreFix.Text).Length > 0 Then UsedFilename = Trim(edtPreFix.Text) & UsedFilename

        ' With neither option checked, the original name is dropped entirely.
        If rbFront.Checked Then
            UsedFilename = UsedFilename & Path.GetFileNameWithoutExtension(OrgFileSpec)
        ElseIf rbBehind.Checked Then
            UsedFilename = Path.GetFileNameWithoutExtension(OrgFileSpec) & UsedFilename
        End If
        Try
            NewFileSpec = My.Computer.FileSystem.CombinePath(_WorkingDir, UsedFilename & ext)
        Catch ex As Exception
            ErrorMsg = ex.Message
            MsgBox(ErrorMsg)
            Return Valid
        End Try
        ' Raises the local SeqNr until the name is free. The caller's counter is not advanced,
        ' because SeqNr is passed ByVal.
        Do While My.Computer.FileSystem.FileExists(NewFileSpec)
            SeqNr = SeqNr + 1
            SeqNrs = SeqNr.ToString
            While SeqNrs.Length < SeqNrWidth
                SeqNrs = "0" & SeqNrs
            End While
            UsedFilename = NewFileName & SeqNrs
            If Trim(edtPostFix.Text).Length > 0 Then UsedFilename = UsedFilename & Trim(edtPostFix.Text)
            If Trim(edtPreFix.Text).Length > 0 Then UsedFilename = Trim(edtPreFix.Text) & UsedFilename
            If rbFront.Checked Then
                UsedFilename = UsedFilename & Path.GetFileNameWithoutExtension(OrgFileSpec)
            ElseIf rbBehind.Checked Then
                UsedFilename = Path.GetFileNameWithoutExtension(OrgFileSpec) & UsedFilename
            End If
            NewFileSpec = My.Computer.FileSystem.CombinePath(_WorkingDir, UsedFilename & ext)
        Loop
        ' The result is False only when CombinePath throws.
        Valid = True

        Return Valid
    End Function

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        ' Only raises the flag; loops such as btnCheckExt_Click see it after their next DoEvents.
        _EscKey = True
        btnStop.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes EW's EXIF data to TempFile, copies TempFile over FileSpec and deletes TempFile.
    ''' </summary>
    Private Function ExifDataSaved(ByRef EW As ExifWorks, ByVal FileSpec As String, ByRef Abort As Boolean) As Boolean
        '
        '   Result:     True    ExifData saved in Tempfile and next copied to OrgFileSpec
        '                       Tempfile deleted
        '               False   Error
        '
        Dim Result As Boolean = False

        ' Abort is reset on every call, so it reports only this file's Cancel choice.
        Abort = False
        If Not EW.ExifDataSaved(TempFile) Then
            If MsgBox(EW.ErrorMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Cancel Then Abort = True
            LogLine(String.Format(RM.GetString("vtxDamagedExifData"), My.Computer.FileSystem.GetName(FileSpec)))
            EW.Dispose()
        Else
            ' EW is released before its source file is overwritten. The caller's reference still
            ' points to the disposed object afterwards.
            EW.Dispose()
            Try
                My.Computer.FileSystem.CopyFile(TempFile, FileSpec, True)
                Result = True
            Catch ex As Exception
                If MsgBox(RM.GetString("vtxReadOnlyError") & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Cancel Then Abort = True
            End Try

            Try
                My.Computer.FileSystem.DeleteFile(TempFile)
            Catch ex As Exception
                MsgBox(ex.ToString)
                ' Result is True only if both the copy and the delete succeeded.
                Result = False
            End Try
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same save sequence as ExifDataSaved, but it also releases the displayed picture before
    ''' overwriting FileSpec. It can optionally show the saved file again.
    ''' </summary>
    Private Function ExifDataSavedWhilePictureDisplayed(ByRef EW As ExifWorks, ByVal FileSpec As String, ByVal ReloadImage As Boolean, ByRef Abort As Boolean) As Boolean
        '
        '   Result:     True    ExifData saved in Tempfile and next copied to OrgFileSpec
        '                       Tempfile deleted
        '               False   Error
        '
        Dim Result As Boolean = False
        Dim Copied As Boolean = False

        Abort = False
        If Not EW.ExifDataSaved(TempFile) Then
            If MsgBox(EW.ErrorMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Cancel Then Abort = True
            LogLine(String.Format(RM.GetString("vtxDamagedExifData"), My.Computer.FileSystem.GetName(FileSpec)))
            EW.Dispose()
        Else
            EW.Dispose()
            ' Frees the displayed image of FileSpec before the copy replaces that file.
            DisposePicture()
            Try
                My.Computer.FileSystem.CopyFile(TempFile, FileSpec, True)
                Copied = True
            Catch ex As Exception
                If MsgBox(RM.GetString("vtxReadOnlyError") & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Cancel Then Abort = True
            End Try

            Try
                My.Computer.FileSystem.DeleteFile(TempFile)
                ' Result here reflects only the TempFile delete; the copy outcome is combined at
                ' the end.
                Result = True
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' When ReloadImage is False, the picture box stays empty after DisposePicture.
            If Result And ReloadImage Then
                '** reload original image, since user control has been disposed
                Try
                    PictureBox1.Image = Image.FromFile(FileSpec)
                    RotateImageIfNeeded()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
        ' A copy error forces False, even after a reload.
        If Abort Or Not Copied Then Result = False
        Return Result
    End Function

    ''' <summary>
    ''' Applies the extension-case rule to every file in _Files, logs each rename and reports how
    ''' many files changed.
    ''' </summary>
    Private Sub btnCheckExt_Click(sender As Object, e As EventArgs) Handles btnCheckExt.Click
        Dim ErrorMsg As String = ""
        Dim FileNameUsed As String = ""
        Dim FileIdent As String = ""
        Dim ExtChanged As Integer = 0
        Dim n As Integer

        ' Prevents a second run from starting while DoEvents below lets clicks through.
        If _Busy Then Exit Sub
        btnStop.Enabled = True
        _Busy = True
        _EscKey = False
        ' The memo is cleared only when SrcFolderHasImages returns True.
        If SrcFolderHasImages(_WorkingDir) Then txtMemo.Clear()
        Me.Cursor = Cursors.WaitCursor
        For n = 0 To UBound(_Files)
            FileIdent = "File " & Path.GetFileName(_Files(n))
            If Not FileExtReNamedAutomatically(_Files(n), FileNameUsed, ErrorMsg) Then
                ' The resource text fills {0} and {1}, and the appended line carries ErrorMsg as
                ' {2}.
                LogLine(String.Format(RM.GetString("vtxRenameError") & vbCrLf & "{2}", FileIdent, FileNameUsed, ErrorMsg))
            ElseIf FileNameUsed.Length > 0 Then
                LogLine(String.Format(txtRenamed, FileIdent, FileNameUsed))
                ExtChanged = ExtChanged + 1
            End If
            ' Lets the Stop click be processed between files. Stopping takes effect only after the
            ' current file has finished.
            My.Application.DoEvents()
            If _EscKey Then
                _EscKey = False
                LogLine(RM.GetString("vtxAborted"))
                Exit For
            End If
        Next
        LogLine(String.Format(RM.GetString("vtxExtChanged"), ExtChanged))

        Me.Cursor = Cursors.Default
        btnStop.Enabled = False
        _Busy = False
    End Sub

End Class
