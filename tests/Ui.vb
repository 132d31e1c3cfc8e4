Imports System.Reflection

''' <summary>
''' Drives the program's forms inside the test process: answers the modal windows (message boxes and
''' dialogs) they open, as a user would, and calls their handlers.
''' </summary>
Module Ui
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private WithEvents Tick As New Timer With {.Interval = 40}
    ''' <summary>The texts of the modal windows answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    ''' <summary>Queues one answer for each next modal window: the button with that result.</summary>
    Sub Answer(ParamArray Results() As DialogResult)
        For Each Result As DialogResult In Results
            Dim R As DialogResult = Result
            AnswerWith(Sub(F) Press(F, R))
        Next
    End Sub

    ''' <summary>Queues an action on the next modal window; it must close the window itself.</summary>
    Sub AnswerWith(ByVal Act As Action(Of Form))
        Answers.Enqueue(Act)
        Tick.Start()
    End Sub

    ''' <summary>Presses the button of the window that gives Result, or else sets the result.</summary>
    Sub Press(ByVal F As Form, ByVal Result As DialogResult)
        For Each B As Button In AllControls(F).OfType(Of Button)()
            If B.DialogResult = Result And B.Enabled Then
                B.PerformClick()
                Exit Sub
            End If
        Next
        F.DialogResult = Result
    End Sub

    ''' <summary>
    ''' Types a text into an edit control as a user does and leaves it: its check runs (Validating),
    ''' then the form's Validated handler. False when the control kept the focus for a correction.
    ''' </summary>
    Function Type(ByVal Edit As AW.ExtEditCtrl, ByVal Text As String) As Boolean
        Dim Box As Control = Edit.Controls(0)
        Box.Text = Text
        Dim Args As New ComponentModel.CancelEventArgs
        CallHandler(Box, "OnValidating", Args)
        If Args.Cancel Then Return False
        CallHandler(Edit, "OnValidated")
        Return True
    End Function

    ''' <summary>
    ''' Answers a file dialog with the chosen file, as its Open button does. Mono's dialog is a form
    ''' whose field owner holds the FileDialog. Its Open button is not pressed: closing its file list
    ''' was seen to hang (a lock in MWFFileView's thumbnail thread). The dialog is given time to
    ''' make its thumbnails first: that thread was seen to crash when its dialog closed before.
    ''' </summary>
    Sub ChooseFile(ByVal Dialog As Form, ByVal FileSpec As String)
        Pump(40)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Owner As FileDialog = CType(Dialog.GetType.GetField("owner", Flags).GetValue(Dialog), FileDialog)
        Owner.FileName = FileSpec
        GetType(FileDialog).GetField("disable_form_closed_event", Flags).SetValue(Owner, True)
        Dialog.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Answers a folder dialog with the chosen folder, as its OK button does.</summary>
    Sub ChooseFolder(ByVal Dialog As Form, ByVal Folder As String)
        Dim Owner As Object = Dialog.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog)
        CType(Owner, FolderBrowserDialog).SelectedPath = Folder
        Dialog.DialogResult = DialogResult.OK
    End Sub

    Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim Result As New List(Of Control)
        For Each C As Control In Parent.Controls
            Result.Add(C)
            Result.AddRange(AllControls(C))
        Next
        Return Result
    End Function

    ''' <summary>The windows answered while they show; a dialog shown again is answered again.</summary>
    Private ReadOnly Answered As New HashSet(Of Form)

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        Answered.RemoveWhere(Function(F) Not F.Visible)
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If F.Modal AndAlso F.Visible AndAlso Not Answered.Contains(F) Then
                Answered.Add(F)
                ' A message box draws its text itself; Mono keeps it in the field msgbox_text.
                Dim Message As FieldInfo = F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(F.Text & ": " & If(Message Is Nothing, String.Join(" ", AllControls(F).Select(Function(C) C.Text)), CStr(Message.GetValue(F))))
                If Answers.Count = 0 Then
                    ' A window that no test expected is closed, and the test sees it in Seen.
                    Press(F, DialogResult.Cancel)
                Else
                    ' Posted, so that a window the answer opens in turn is answered too. An answer that
                    ' fails closes its window, so that the test goes on and fails on what it checks.
                    Dim Act As Action(Of Form) = Answers.Dequeue()
                    F.BeginInvoke(New Action(Sub()
                                                 Try
                                                     Act(F)
                                                 Catch ex As Exception
                                                     Seen.Add("answer failed: " & ex.Message)
                                                     F.DialogResult = DialogResult.Cancel
                                                 End Try
                                             End Sub))
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls a handler of a form or control, such as "mtbExpDate_Leave", or raises an event through
    ''' its On... method, such as "OnValidated".
    ''' </summary>
    Sub CallHandler(ByVal Target As Object, ByVal Name As String, Optional ByVal Args As EventArgs = Nothing)
        Dim Method As MethodInfo = Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Dim Arguments() As Object = {Target, If(Args, EventArgs.Empty)}
        ' An On... method raises the event itself and takes only its arguments.
        If Method.GetParameters.Length = 1 Then Arguments = {Arguments(1)}
        Method.Invoke(Target, Arguments)
    End Sub

    Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Target, Value)
    End Sub

    ''' <summary>Lets the forms handle their pending messages.</summary>
    Sub Pump(Optional ByVal Times As Integer = 5)
        For i As Integer = 1 To Times
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub
End Module
