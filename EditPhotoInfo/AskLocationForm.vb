' A dialog that collects a latitude and longitude as text, validates each, and reports through
' DialogResult whether the caller should use them. The caller sets LatStr and LonStr before
' showing it; Load copies them into the edit boxes and clears the ExtEditCtrl.DataChanged flag,
' which later decides whether OK must validate and whether closing asks to save. InputError writes
' each accepted entry back to the backing fields in normalized form. Closing with pending edits
' offers to save by running the OK handler.
Imports AW
Public Class AskLocationForm

    Inherits Form
    Private RM As New Resources.ResourceManager( _
       My.Application.Info.AssemblyName & ".WinFormStrings", _
       System.Reflection.Assembly.GetExecutingAssembly())
    Property LatStr As String
    Property LonStr As String
    Dim _StartupReady As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _LatStr = ""
        _LonStr = ""
    End Sub

    ''' <summary>
    ''' Returns True when the text is rejected. It trims and uppercases, drops a trailing degree
    ''' sign, turns a decimal comma into a point, and requires a separator after the first
    ''' character, so "45" is refused. A leading N or E becomes a space and S or W a minus; "s33,5°"
    ''' becomes "-33.5". The swap keeps the length, so N still indexes the separator.
    ''' </summary>
    Private Function InputError(Lat As Boolean, InpString As String) As Boolean
        Dim Result As Boolean = False
        Dim N As Integer
        Dim LatLonString As String = Trim(InpString).ToUpper
        If LatLonString.Length = 0 Then Return True
        Dim P As Integer = LatLonString.Length - 1
        If LatLonString(P) = "°" Then
            LatLonString = LatLonString.Remove(P, 1)
        End If
        N = LatLonString.IndexOf(".")
        If N < 0 Then
            N = LatLonString.IndexOf(",")
            If N >= 0 Then
                LatLonString = LatLonString.Replace(",", ".")
            End If
        End If
        Result = N > 0
        If Result Then
            If Char.IsLetter(LatLonString(0)) Then
                If Lat Then
                    If LatLonString(0) = "N" Then
                        LatLonString = LatLonString.Replace("N", " ")
                    ElseIf LatLonString(0) = "S" Then
                        LatLonString = LatLonString.Replace("S", "-")
                    Else
                        Result = False
                    End If
                Else
                    If LatLonString(0) = "E" Then
                        LatLonString = LatLonString.Replace("E", " ")
                    ElseIf LatLonString(0) = "W" Then
                        LatLonString = LatLonString.Replace("W", "-")
                    Else
                        Result = False
                    End If
                End If
            Else
                Result = (LatLonString(0) = "+") Or (LatLonString(0) = "-") Or (Char.IsDigit(LatLonString(0)))
            End If
            P = LatLonString.Length - 1
            ' Index 0 is left out of this loop because it may hold the sign or the space left by N
            ' or E.
            Do While Result And (P > 0)
                Result = Char.IsDigit(LatLonString(P)) Or ((LatLonString(P) = ".") And (P = N))
                P -= 1
            Loop
            If Result Then ' check range of value
                ' The whole value is compared, without its sign. For "-33.5", 33.5 is checked
                ' against 90; Val reads the "." whatever the culture.
                Dim Value As Double = Math.Abs(Val(LatLonString))
                If Lat Then
                    Result = Value <= 90
                Else
                    Result = Value <= 180
                End If
            End If
            If Result Then
                If Lat Then
                    ' Only an accepted value is stored, e.g. " 48.1" with the leading space that
                    ' replaced N.
                    _LatStr = LatLonString
                Else
                    _LonStr = LatLonString
                End If
            End If
        End If
        Return Not Result
    End Function

    ''' <summary>
    ''' Handles both buttons. Paste returns Yes and OK returns OK; a refused entry keeps the dialog
    ''' open.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click, Past_Button.Click
        ' With no edits, the preloaded values are not validated again; OK or Paste then needs only
        ' both to be non-empty.
        If ExtEditCtrl.DataChanged Then
            If InputError(True, edtLat.Text) Then
                Beep()
                edtLat.Focus()
                Exit Sub
            ElseIf InputError(False, edtLon.Text) Then
                Beep()
                edtLon.Focus()
                Exit Sub
            Else
                ' Clearing the flag before Close keeps FormClosing from asking to save again.
                ExtEditCtrl.DataChanged = False
                If sender Is Past_Button Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Yes
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If
        Else
            If _LatStr.Length > 0 And _LonStr.Length > 0 Then
                'coordinate available
                If sender Is Past_Button Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Yes
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            Else
                'nothing changed and no coordinates
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Clearing the flag lets FormClosing discard the edits without a prompt.
        ExtEditCtrl.DataChanged = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AskLocationForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        edtLat.Text = LatStr
        edtLon.Text = LonStr
        ' Cleared after the boxes are filled so the dialog starts with no pending edits.
        ExtEditCtrl.DataChanged = False
        edtLon.Focus()
    End Sub

    Private Sub AskLocationForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Focus set in Load can be lost before the form is visible, so the first activation sets
        ' it once more.
        If Not _StartupReady Then
            edtLon.Focus()
            _StartupReady = True
        End If
    End Sub

    Private Sub AskLocationForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ExtEditCtrl.DataChanged Then
            Dim MB_Result As MsgBoxResult = MsgBox(RM.GetString("vtxDataChangedSaveIt"), MsgBoxStyle.YesNo _
                                                   Or MsgBoxStyle.Question _
                                                   , RM.GetString("vtxDataNotSaved"))
            If MB_Result = MsgBoxResult.Yes Then
                ' Yes runs the same validation as the OK button; a refused entry keeps the dialog
                ' open for its correction.
                OK_Button.PerformClick()
                ' When the OK handler refused an entry, the flag is still set, so closing is
                ' cancelled and the dialog stays open.
                e.Cancel = ExtEditCtrl.DataChanged
            Else
                ExtEditCtrl.DataChanged = False
            End If
        End If
    End Sub

End Class
