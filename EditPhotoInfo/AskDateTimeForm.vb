' A modal dialog asks the user for a date-time for one image file, showing the image and putting
' the file name in the title. The caller sets DateTimeStr, FileSpec and Image before showing it,
' then reads DialogResult, DateTimeStr and CancelAll afterwards. The OK button, the masked box's
' Validating event and FormClosing all check input through ValidOrUnChangedUserInput. The
' _DataChanged and _FormShouldBeClosed flags carry state between these handlers, so closing asks
' about the input only when no button path has already decided the outcome.
Imports System.ComponentModel
Imports System.IO
Imports System.Resources

Public Class AskDateTimeForm
    ''' <summary>
    ''' All captions and message texts are looked up in the WinFormStrings resource of the executing
    ''' assembly.
    ''' </summary>
    Private RM As New System.Resources.ResourceManager(My.Application.Info.AssemblyName & ".WinFormStrings", System.Reflection.Assembly.GetExecutingAssembly)
    Private _DateTimeStr As String
    Private _FileSpec As String
    Private _DataChanged As Boolean = False
    ''' <summary>
    ''' Each button path sets this just before Close, so FormClosing skips its checks and prompts.
    ''' </summary>
    Private _FormShouldBeClosed As Boolean = False
    Private _CancelAll As Boolean = False
    Private _CancelClose As Boolean = False
    Private _StartupReady As Boolean = False

    Public Property DateTimeStr() As String
        Get
            Return _DateTimeStr
        End Get
        Set(ByVal value As String)
            _DateTimeStr = value
        End Set
    End Property

    Public Property FileSpec() As String
        Get
            Return _FileSpec
        End Get
        Set(ByVal value As String)
            _FileSpec = value
        End Set
    End Property

    Public Property Image() As Bitmap
        Get
            Return PictureBox1.Image
        End Get
        Set(ByVal value As Bitmap)
            PictureBox1.Image = value
        End Set
    End Property


    ''' <summary>
    ''' True only after btnCancelAll was clicked, so the caller can tell it apart from a plain
    ''' Cancel on this one file.
    ''' </summary>
    Public ReadOnly Property CancelAll() As Boolean
        Get
            Return _CancelAll
        End Get
    End Property

    Private Sub AskDateTimeForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus set during Load may not take effect because the form is not yet shown. The flag
        ' repeats it on the first activation only, so later reactivations leave the focus where
        ' the user put it.
        If _StartupReady = False Then
            mtbExpDate.Focus()
            _StartupReady = True
        End If
    End Sub

    Private Sub AskDateTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mtbExpDate.Text = DateTimeStr
        Me.Text = RM.GetString("vtxTitleAskDateTime") & Path.GetFileNameWithoutExtension(_FileSpec)
        mtbExpDate.Focus()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ValidOrUnChangedUserInput() = False Then
            mtbExpDate.Focus()
        Else
            ' This literal is the box's text with nothing typed. With no starting value, answering
            ' No keeps DateTimeStr empty, which then gives Cancel below.
            If mtbExpDate.Text = "    :  :     :  :" And _DateTimeStr.Length = 0 Then
                mtbExpDate.SelectAll()
                If MsgBox(RM.GetString("vtxEmptyDateCorrrectIt"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No Then
                    _DataChanged = False ' Continue with default default DateTimeStr
                Else
                    mtbExpDate.Focus() ' Continue with Value entry 
                    Exit Sub
                End If
            End If
            If _DataChanged Then
                DateTimeStr = mtbExpDate.Text
                _DataChanged = False
            End If
            _FormShouldBeClosed = True  ' Don't bother the user about the data entry being lost.
            ' A string of 14 characters or fewer counts as no date, so an empty DateTimeStr
            ' (length 0) closes with Cancel instead of OK.
            If DateTimeStr.Length > 14 Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.Cancel
            End If
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        _DataChanged = False ' Don't ask the user for saving changes in the closing event
        _FormShouldBeClosed = True ' Don't ask the user about loosing data in the closing event
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close() ' This will fire the closing event.
    End Sub

    Private Sub btnCancelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAll.Click
        _CancelAll = True
        _DataChanged = False ' Don't ask the user for saving changes in the closing event
        _FormShouldBeClosed = True ' Don't ask the user about loosing data in the closing event
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close() ' This will fire the closing event.
    End Sub

    ''' <summary>
    ''' Returns True when the text equals the stored value, or when both are empty, or when
    ''' ExifWorks.ValidDateTimeString accepts it. Accepted text is stored at once and marks
    ''' _DataChanged. For rejected text, answering No restores the stored value and also returns
    ''' True.
    ''' </summary>
    Private Function ValidOrUnChangedUserInput() As Boolean
        ValidOrUnChangedUserInput = True
        If String.Compare(mtbExpDate.Text, _DateTimeStr) = 0 Then
            ' User input has not changed. Don't spend time on validating it.
        ElseIf mtbExpDate.Text = "    :  :     :  :" And _DateTimeStr.Length = 0 Then
            ' Don't validate a new user input field if it is empty
        Else
            Dim SelStart, SelEnd As Integer
            ValidOrUnChangedUserInput = ExifWorks.ValidDateTimeString(mtbExpDate.Text, SelStart, SelEnd)
            If ValidOrUnChangedUserInput Then
                _DateTimeStr = mtbExpDate.Text
                _DataChanged = True
            Else
                ' Highlights the span given by SelStart and SelEnd after the check, so the user
                ' sees which part to correct.
                mtbExpDate.Select(SelStart, SelEnd)
                If MsgBox(RM.GetString("vtxInvalidDateCorrrectIt"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No Then
                    mtbExpDate.Text = _DateTimeStr
                    ValidOrUnChangedUserInput = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Cancelling keeps the focus in the box until the input is valid or reverted.
    ''' </summary>
    Private Sub mtbExpDate_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbExpDate.Validating
        If ValidOrUnChangedUserInput() = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order. A button-forced close passes, and invalid input blocks the close.
    ''' Changed input, or a non-empty starting value, prompts to save. Yes routes through OK_Button,
    ''' so the same result rules apply there and its own Close is then forced.
    ''' </summary>
    Private Sub AskDateTimeForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _FormShouldBeClosed Then
            ' Must be closed
        ElseIf _CancelClose Then
            _CancelClose = False
            e.Cancel = True
        ElseIf ValidOrUnChangedUserInput() = False Then
            e.Cancel = True
        ElseIf _DataChanged Then
            If MsgBox(RM.GetString("vtxSaveRecDate"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, RM.GetString("vtxDataNotSaved")) = MsgBoxResult.Yes Then
                OK_Button.PerformClick()
            Else
                _DataChanged = False
            End If
        ElseIf _DateTimeStr.Length Then
            If MsgBox(RM.GetString("vtxSaveDefaultRecDate"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, RM.GetString("vtxDataNotSaved")) = MsgBoxResult.Yes Then
                ' Marking the data as changed makes OK copy the box text into DateTimeStr.
                _DataChanged = True
                OK_Button.PerformClick()
            Else
                _DataChanged = False
            End If
        End If
    End Sub

End Class
