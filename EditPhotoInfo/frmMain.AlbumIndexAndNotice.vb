' Works with jAlbum-style HTML index pages and handles some form-level actions and events.
' GetImageNames reads an index page and the numbered pages after it (index.html, index2.html, …),
' adding each slide file name it finds to a caller-supplied collection; it reports the first
' failure through a localized message. AdRemoved cuts a widget block out of an index page and
' rewrites the file in place. GetAlbumIndexFilePath picks the dialog's start folder from the
' settings. The remaining handlers show the notice when a new version runs for the first time,
' save the current image, and pass focus-leave and popup events to validation and DoAction.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False and leaves the file untouched when the widget container div is missing.
    ''' Otherwise it keeps the text before the div, minus one more character, closes body and html,
    ''' and overwrites the file. Example: div at index 500 keeps characters 0 to 498.
    ''' </summary>
    Private Function AdRemoved(ByVal HtmlPath As String) As Boolean
        Dim sr As New StreamReader(HtmlPath)
        Dim fc As String
        Dim fPos As Integer
        fc = sr.ReadToEnd()
        sr.Close()
        fPos = fc.IndexOf("<div id=""jalbumwidgetcontainer"">")
        If fPos < 0 Then
            Return False
        End If
        Dim sw As New StreamWriter(HtmlPath)
        fc = fc.Substring(0, fPos - 1) & "</body></html>"
        sw.Write(fc)
        sw.Close()
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when ReturnVal stays 0. The collection is never cleared, so names from
    ''' every page read are appended to what the caller passed in.
    ''' </summary>
    Private Function GetImageNames(ByVal HtmlPath As String, _
                                   ByVal imgNames As Specialized.StringCollection) _
                       As Boolean
        Dim cs As String = ""
        Dim sPos As Integer = -1
        Dim ePos As Integer = -1
        Dim ReturnVal As Integer = 0
        Dim HP As String = HtmlPath
        Dim ic As Integer = 1
        Dim L As Boolean = False
        ' L becomes True either on a missing closing quote or when the next numbered page does not
        ' exist; only the second case leaves ReturnVal at 0.
        Do While Not L 'Last index file reached
            Dim sr As New StreamReader(HtmlPath)
            cs = sr.ReadToEnd()
            sr.Close()
            sPos = cs.IndexOf("var preloadImages = [")
            'SS3 init code beginning not found:
            If sPos < 0 Then
                ReturnVal = 1 'No styleshow found
                Exit Do
            End If
            'SS3 init file found
            If cs.IndexOf("movie.png") > 0 Then
                ReturnVal = 2 'Movie-slides not supported
                Exit Do
            End If
            'Look for image names
            Do While sPos > 0
                sPos = cs.IndexOf("slides/", sPos)
                If sPos > 0 Then
                    ' Skips the seven characters of "slides/", so `slides/img1.jpg"` adds
                    ' img1.jpg. The search restarts from here, which finds each later occurrence
                    ' in turn.
                    sPos += 7
                    ePos = cs.IndexOf("""", sPos)
                    If ePos > 0 Then
                        imgNames.Add(cs.Substring(sPos, ePos - sPos))
                    Else
                        ReturnVal = 1
                        L = True
                        Exit Do
                    End If
                End If
            Loop
            ' An error ends the reading here, so the message names this page.
            If L Then Exit Do
            LogLine("Read file " & ic.ToString & ": " & Path.GetFileName(HtmlPath))
            ic += 1
            ' Example: "C:\album\index.html" with ic = 2 gives "C:\album\index2.html". Only the
            ' file name is changed, not a folder with "index" in its name.
            HtmlPath = Path.Combine(Path.GetDirectoryName(HP), Path.GetFileName(HP).Replace("index", "index" & ic.ToString))
            ' Ends the loop normally when no further numbered page exists.
            L = Not File.Exists(HtmlPath)
        Loop
        Select Case ReturnVal
            Case 1
                ' HtmlPath still holds the page where reading stopped.
                ShowAndLogLine(String.Format(RM.GetString("vtxNoSS3IndexFile"), HtmlPath))
            Case 2
                ShowAndLogLine(String.Format(RM.GetString("vtxMovieFile"), HtmlPath))
        End Select
        If ReturnVal = 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True on the first non-empty entry; an empty collection or one holding only empty
    ''' strings gives False.
    ''' </summary>
    Private Function ContainsData(ByVal sc As Specialized.StringCollection) As Boolean
        Dim s As String
        For Each s In sc
            If s.Length > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Start folder priority: the IndexFolder setting if it exists, else AlbumFolder cut at its
    ''' last "\slides" (for example "C:\album\slides" gives "C:\album"), else _WorkingDir. Returns
    ''' "" when the dialog is not confirmed.
    ''' </summary>
    Private Function GetAlbumIndexFilePath() As String
        With OpenFileDialog1
            Dim p As Integer
            .Filter = txtAlbumIndexFilter
            .Title = RM.GetString("vtxAlbumIndexFile")
            'Windows XP doesn't show the directory path if using a
            '   localized title text, so we have to set it explicitely:
            If My.Settings.IndexFolder.Length > 0 And _
                     My.Computer.FileSystem.DirectoryExists(My.Settings.IndexFolder) Then
                .InitialDirectory = My.Settings.IndexFolder
            ElseIf My.Settings.AlbumFolder.Length <> 0 And _
                My.Computer.FileSystem.DirectoryExists(My.Settings.AlbumFolder) Then
                p = My.Settings.AlbumFolder.LastIndexOf(Path.DirectorySeparatorChar & "slides")
                If p > 0 Then
                    .InitialDirectory = My.Settings.AlbumFolder.Substring(0, p)
                Else
                    .InitialDirectory = My.Settings.AlbumFolder
                End If
            Else
                .InitialDirectory = _WorkingDir
            End If
            ' Cleared so no earlier selection is offered as the default name.
            .FileName = ""
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return .FileName
            End If
            Return ""
        End With
    End Function

    Private Sub btnAddExifData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddExifData.Click
        ' Clicks are ignored while _Busy is set.
        If _Busy Then
            Exit Sub
        End If
        AddExifDataToSlides()
    End Sub
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Show the notice in the about box, if no other version or no version
        '   at all was started before:
        If My.Settings.LastVersionNr = My.Application.Info.Version.ToString Then
            Exit Sub
        End If
        ' Declining closes the form without storing the version, so the notice comes up again on
        ' the next start.
        If Not (dlgLicText.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Close()
            Exit Sub
        End If
        My.Settings.LastVersionNr = My.Application.Info.Version.ToString
    End Sub

    Public Sub SaveInLowRes()
        Dim frm As New frmSaveImage
        ' The file at the current _Index is handed to the modal form, which is disposed once it
        ' closes.
        frm.FileSpec = _Files(_Index)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        SaveInLowRes()
    End Sub
    Private Sub puSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles puSave.Click
        DoAction(enuAction.actSave)
    End Sub
    Private Sub puEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles puEdit.Click
        DoAction(enuAction.actEdit)
    End Sub
    Private Sub edtDescr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtDescr.Leave
        ValidOrUnChangedDescrInput()
    End Sub
    Private Sub edtFile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtFile.Leave
        ValidOrUnChangedFilenameInput(True)
    End Sub
    Private Sub mtbExpDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbExpDate.Leave
        ValidOrUnChangedDateTimeInput(True)
    End Sub

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Calling the base Dispose in Finally ensures it still runs if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

End Class
