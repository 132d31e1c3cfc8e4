' Wraps a text box in a user control that filters keystrokes by a chosen input kind and checks the
' whole entry when focus leaves. KeyDown records whether the numeric keypad decimal key was
' pressed, so that KeyPress can turn that keystroke into the culture's decimal separator before
' ValidChar accepts or rejects it. On Validating, CorrectTheInput picks an integer, double, e-mail
' or per-character check by InputType. A failed check asks the user whether to correct: Yes
' cancels validation to keep focus, No restores the last accepted text. Accepted text becomes the
' new last valid value and raises the change flags, and background colours mark the focus,
' required-empty and normal states.
Imports System.Threading, System.Globalization, System.IO, System.Text.RegularExpressions

#Region " Portable "
Partial Public Class ExtEditCtrl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared by every instance. InputAccepted in any of these controls sets it True and nothing
    ''' here sets it back, so callers clear it themselves to notice later edits.
    ''' </summary>
    Public Shared DataChanged As Boolean

    ''' <summary>
    ''' Shared by all instances. It is set True at the start of each Validating check and stays True
    ''' after a cancelled check, until some later check passes. While True, the Enter handler leaves
    ''' the background colour unchanged.
    ''' </summary>
    Private Shared _BackForCorrection As Boolean = False

    Private _InputRequired As Boolean = True
    Private _EnterFocusColor As Color = Color.Aqua
    Private _InputRequiredColor As Color = Color.LightCoral
    Private _InputType As enInputChar = enInputChar.AnyChar
    Private _BackgroundColor As Color
    Private _MinValue As String = String.Empty
    Private _MaxValue As String = String.Empty
    ''' <summary>
    ''' Text last accepted, written by the constructor, the Text/Text2 setters and InputAccepted.
    ''' The Correct... methods skip the check when the text still equals it, and put it back when
    ''' the user answers No.
    ''' </summary>
    Private _LastValidValue As String
    Private _TextChanged As Boolean = False
    ''' <summary>
    ''' Captured once per instance from the current culture. Keystroke filtering keeps this
    ''' separator even if the culture changes later; under a culture whose separator is ",", the ","
    ''' key is the decimal point.
    ''' </summary>
    Private _NumberFormatInfo As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
    Private _DecimalSeparator As String = _NumberFormatInfo.NumberDecimalSeparator
    Private _InvalidFileNameChars() As Char = Path.GetInvalidFileNameChars()
    Private _InvalidPathChars() As Char = Path.GetInvalidPathChars()
    Private _Dutch As Boolean = False
    ''' <summary>
    ''' Written by KeyDown just before the KeyPress of the same key, so it only describes the
    ''' keystroke being handled.
    ''' </summary>
    Private _KeypadDecimalKey As Boolean = False
    ''' <summary>
    ''' AnyChar, LetterChar, HexChar and WebComputerNameChar have no case in ValidChar, so every
    ''' character passes the keystroke filter for them. At validation they go to the per-character
    ''' string check.
    ''' </summary>
    Public Enum enInputChar
        AnyChar
        PosIntChar
        IntChar
        PosRealChar
        RealChar
        CurrencyChar
        PosCurrencyChar
        LetterChar
        SQLMaskChar
        FileNameChar
        FolderNameChar
        WebFolderNameChar
        URLChar
        HexChar
        WebComputerNameChar
        EmailAdressChar
        PathChar
    End Enum

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
        _Dutch = (Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName = "nl")
        ' Message texts are chosen once from the UI culture's two-letter language code: "nl"
        ' selects Dutch, anything else English. {0} in the range texts receives MinValue or
        ' MaxValue. In the invalid-characters text, {0} is the count and {1} the quoted list.
        If _Dutch Then
            vtxEmptFieldNotAllowed = "Een leeg veld is niet toegestaan."
            vtxLargerThen = "Het getal moet groter of gelijk zijn aan {0}."
            vtxSmallerThen = "Het getal moet kleiner of gelijk zijn aan {0}."
            vtxInvalidnumber = "Ongeldig getal."
            vtxInvalidEntry = "Ongeldige invoer"
            vtxCorrectEntry = "Corrigeer de invoer?"
            vtxInvalidEmail = "Ongeldig e-mail adres, voorbeeld van een geldig adres: name@example.com"
            vtxInvalidChars = "Dit veld bevat {0} ongeldige teken(s): {1}"
        Else
            vtxEmptFieldNotAllowed = "An empty field is not allowed."
            vtxLargerThen = "The number must be greater or equal to {0}."
            vtxSmallerThen = "The number must be smaller or equal to {0}."
            vtxInvalidnumber = "Invalid number."
            vtxInvalidEntry = "Invalid entry"
            vtxCorrectEntry = "Corrct the entry?"
            vtxInvalidEmail = "Invalid e-mail address, example of a valid address: name@example.com"
            vtxInvalidChars = "This field contains invalid character(s): {1}"
        End If
        ' The designer-set text and background become the starting point. A later No restores that
        ' text, and leaving a filled field returns to that colour.
        _LastValidValue = txtEditCtrl.Text
        _BackgroundColor = txtEditCtrl.BackColor
    End Sub

    Public Sub SelectAll()
        txtEditCtrl.SelectAll()
    End Sub

    ''' <summary>
    ''' Assigning Text makes the value accepted at once, without any check and without raising
    ''' InputChanged or DataChanged. Empty text gets the required colour only when input is
    ''' required; otherwise the colour is left as it was.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return txtEditCtrl.Text
        End Get
        Set(ByVal Value As String)
            txtEditCtrl.Text = Value
            _LastValidValue = txtEditCtrl.Text
            If txtEditCtrl.Text.Length > 0 Then
                txtEditCtrl.BackColor = _BackgroundColor
            ElseIf _InputRequired Then
                txtEditCtrl.BackColor = _InputRequiredColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Behaves exactly like Text, under a separate name.
    ''' </summary>
    Public Property Text2() As String
        Get
            Return txtEditCtrl.Text
        End Get
        Set(ByVal Value As String)
            txtEditCtrl.Text = Value
            _LastValidValue = txtEditCtrl.Text
            If txtEditCtrl.Text.Length > 0 Then
                txtEditCtrl.BackColor = _BackgroundColor
            ElseIf _InputRequired Then
                txtEditCtrl.BackColor = _InputRequiredColor
            End If
        End Set
    End Property

    Public Overrides Property ForeColor() As Color
        Get
            Return txtEditCtrl.ForeColor
        End Get
        Set(ByVal Value As Color)
            txtEditCtrl.ForeColor = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return txtEditCtrl.MaxLength
        End Get
        Set(ByVal Value As Integer)
            txtEditCtrl.MaxLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Only later keystrokes and checks use the new kind; text already present is not re-filtered
    ''' until the next Validating.
    ''' </summary>
    Public Property InputType() As enInputChar
        Get
            Return _InputType
        End Get
        Set(ByVal Value As enInputChar)
            _InputType = Value
        End Set
    End Property

    ''' <summary>
    ''' Bounds are kept as strings, and an empty string means no bound. They are converted with CInt
    ''' or CDbl only during validation, so a bound that cannot be converted shows up then as the
    ''' invalid-number message.
    ''' </summary>
    Public Property MinValue() As String
        Get
            MinValue = _MinValue
        End Get
        Set(ByVal Value As String)
            _MinValue = Value
        End Set
    End Property

    Public Property MaxValue() As String
        Get
            MaxValue = _MaxValue
        End Get
        Set(ByVal Value As String)
            _MaxValue = Value
        End Set
    End Property

    Public Property InputRequired() As Boolean
        Get
            Return _InputRequired
        End Get
        Set(ByVal Value As Boolean)
            _InputRequired = Value
            ' Trim treats whitespace-only text as empty when choosing the colour. The validation
            ' checks count only the exact empty string as empty.
            If _InputRequired And Trim(Me.Text).Length = 0 Then
                txtEditCtrl.BackColor = _InputRequiredColor
            Else
                txtEditCtrl.BackColor = _BackgroundColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True by InputAccepted and never set False here; callers write False to start tracking
    ''' again.
    ''' </summary>
    Public Property InputChanged() As Boolean
        Get
            Return _TextChanged
        End Get
        Set(ByVal Value As Boolean)
            _TextChanged = Value
        End Set
    End Property

    Public Property InputRequiredColor() As Color
        Get
            Return _InputRequiredColor
        End Get
        Set(ByVal Value As Color)
            _InputRequiredColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports focus of the inner text box, which holds the focus rather than the user control
    ''' itself.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Focused = txtEditCtrl.Focused
        End Get
    End Property

#Region "Focus is on"
    Private Sub txtEditCtrl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditCtrl.Enter
        ' The focus colour is skipped while a correction is pending in any instance.
        If _BackForCorrection = False Then
            txtEditCtrl.BackColor = _EnterFocusColor
        End If
    End Sub
    ''' <summary>
    ''' KeyPress follows KeyDown for the same key, so _KeypadDecimalKey belongs to this keystroke.
    ''' For example, the keypad "." under a "," culture becomes "," (CChar takes the separator's
    ''' first character). A rejected character is swallowed through e.Handled, with a beep.
    ''' </summary>
    Private Sub txtEditCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditCtrl.KeyPress
        'Detect the decimal key from the number pad to convert it to the correct siginificate 
        If _KeypadDecimalKey Then
            e.KeyChar = CChar(_DecimalSeparator)
        End If
        If Not ValidChar(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Judges one character against the text as it is before the character is inserted. Kinds with
    ''' no case return True. For most kinds, control characters such as Backspace pass, so editing
    ''' keys keep working.
    ''' </summary>
    Private Function ValidChar(ByVal c As Char) As Boolean
        Dim blnvalid As Boolean = True
        Dim MinIndex As Integer
        Dim DecimalIndex As Integer

        Select Case _InputType
            Case enInputChar.IntChar
                ' A minus is accepted only when the text has none yet and the caret is at position
                ' 0. For text "12", caret at 0 accepts "-"; caret at 2 rejects it. With "-12"
                ' fully selected, a new "-" is still rejected, because the old minus is counted.
                MinIndex = txtEditCtrl.Text.IndexOf("-")
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                blnvalid = (Char.IsDigit(c) Or c = "-" Or c = ControlChars.Back Or Char.IsControl(c))
                'minimaal een "-" op positie 0.
                If blnvalid And c = "-" Then
                    blnvalid = (MinIndex < 0) And (txtEditCtrl.SelectionStart <= 0)
                End If
            Case enInputChar.PosIntChar
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                blnvalid = (Char.IsDigit(c) Or c = ControlChars.Back Or Char.IsControl(c))
            Case enInputChar.PosRealChar, enInputChar.RealChar, enInputChar.CurrencyChar, enInputChar.PosCurrencyChar
                ' Both positions are read from the current text, selection included. A second
                ' separator is rejected even when it would replace a selected one: in "3,5" with
                ' "," as separator, typing "," fails.
                DecimalIndex = txtEditCtrl.Text.IndexOf(_DecimalSeparator)
                MinIndex = txtEditCtrl.Text.IndexOf("-")
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                If _InputType = enInputChar.RealChar Or _InputType = enInputChar.CurrencyChar Then
                    ' The signed real and currency kinds allow a minus under the same
                    ' first-position rule. The positive kinds below leave the minus out entirely.
                    blnvalid = (Char.IsDigit(c) Or c = _DecimalSeparator Or c = "-" Or c = ControlChars.Back Or Char.IsControl(c))
                    'minimaal een "-" op positie 0.
                    If blnvalid And c = "-" Then
                        blnvalid = (MinIndex < 0) And (txtEditCtrl.SelectionStart <= 0)
                    End If
                Else
                    blnvalid = (Char.IsDigit(c) Or c = _DecimalSeparator Or c = ControlChars.Back Or Char.IsControl(c))
                End If
                'Don't put logic that look for NumberThousandsSeparator, people outside Europe use ','
                'Decimal point/separator should be single, thousand separator totally useless 
                'minimaal een ","
                If blnvalid And c = _DecimalSeparator Then
                    '_DecimalIndex andere dan -1?
                    blnvalid = (DecimalIndex < 0)
                End If
            Case enInputChar.EmailAdressChar
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                blnvalid = (Char.IsLetterOrDigit(c) Or c = "@" Or c = "." Or c = "_" Or c = "-" Or c = ControlChars.Back Or Char.IsControl(c))
            Case enInputChar.SQLMaskChar
                ' Blocks double quote, single quote, pipe and semicolon. Control characters are
                ' not listed, so they pass.
                blnvalid = Not (c = """" Or c = "'" Or c = "|" Or c = ";")
            Case enInputChar.FileNameChar
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                If c = ControlChars.Back Or Char.IsControl(c) Then Return blnvalid
                ' Control keys have already returned True. Each other character is compared with
                ' the platform's invalid file-name characters, captured when the instance was
                ' built.
                For Each InvalidChar As Char In _InvalidFileNameChars
                    If c = InvalidChar Then
                        blnvalid = False
                        Exit For
                    End If
                Next InvalidChar
            Case enInputChar.FolderNameChar
                ' A fixed list; the backslash is not in it, so nested folder names can be typed.
                blnvalid = Not (c = """" Or c = "|" Or c = ">" Or c = "<" Or c = "/" Or c = ":" Or c = "*" Or c = "?")
            Case enInputChar.PathChar
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                If c = ControlChars.Back Or Char.IsControl(c) Then Return blnvalid
                ' Same scan as for file names, but against the platform's invalid path characters,
                ' which allow separators.
                For Each InvalidChar As Char In _InvalidPathChars
                    If c = InvalidChar Then
                        blnvalid = False
                        Exit For
                    End If
                Next InvalidChar
            ' Excludes the backslash but keeps forward slash and colon, so URL-style text can be
            ' typed.
            Case enInputChar.WebFolderNameChar, enInputChar.URLChar
                'BackSpace-> like DELETE; make _validchar(CHR$(8) = true
                blnvalid = Not (c = """" Or c = "|" Or c = ">" Or c = "<" Or c = "\" Or c = "*")
        End Select
        ValidChar = blnvalid
    End Function
#End Region

    ''' <summary>
    ''' Runs only after a check passes on changed text. Selecting all means the next keystroke
    ''' replaces the accepted value.
    ''' </summary>
    Private Sub InputAccepted()
        _TextChanged = True
        DataChanged = True
        _LastValidValue = txtEditCtrl.Text
        txtEditCtrl.SelectAll()
    End Sub

#Region "Focus goes away"

    Private vtxEmptFieldNotAllowed As String
    Private vtxLargerThen As String
    Private vtxSmallerThen As String
    Private vtxInvalidnumber As String
    Private vtxInvalidEntry As String
    Private vtxCorrectEntry As String
    Private vtxInvalidEmail As String
    Private vtxInvalidChars As String
    ''' <summary>
    ''' Returns True when validation should be cancelled. It checks only when the text differs from
    ''' the last valid value or is required and empty; unchanged text returns False with no message.
    ''' Empty text that is not required is accepted. If both bounds fail, the maximum message wins
    ''' because it is assigned last. Example: MinValue "10" and text "5" give "The number must be
    ''' greater or equal to 10."
    ''' </summary>
    Public Function CorrectTheIntegerInput() As Boolean
        Dim CancelValidating As Boolean = False
        Dim sErrMessage As String
        Dim EmptyField As Boolean = False
        Dim Number As Integer
        sErrMessage = String.Empty
        ' Comparisons bind before And, so this reads as (input required) And (text exactly empty).
        EmptyField = _InputRequired = True And txtEditCtrl.Text = String.Empty
        If _LastValidValue <> txtEditCtrl.Text Or EmptyField Then
            If EmptyField Then
                sErrMessage = vtxEmptFieldNotAllowed
            Else
                If txtEditCtrl.Text <> String.Empty Then
                    Try
                        ' Only whole numbers parse, and a sign only where the type allows one; a
                        ' pasted "2.5", or "-5" in a positive field, throws, as does text outside
                        ' the Integer range or a MinValue or MaxValue that cannot be parsed: all are
                        ' reported as an invalid number.
                        Number = Integer.Parse(txtEditCtrl.Text, If(_InputType = enInputChar.PosIntChar, NumberStyles.None, NumberStyles.Integer))
                        'Check MinValue
                        If _MinValue <> String.Empty Then
                            If Number < CInt(_MinValue) Then
                                sErrMessage = String.Format(vtxLargerThen, _MinValue)
                            End If
                        End If
                        If _MaxValue <> String.Empty Then
                            If Number > CInt(_MaxValue) Then
                                sErrMessage = String.Format(vtxSmallerThen, _MaxValue)
                            End If
                        End If
                    Catch ex As Exception
                        sErrMessage = vtxInvalidnumber
                    End Try
                End If
            End If
            If sErrMessage.Length > 0 Then
                ' Yes keeps focus and selects the text for retyping. No restores the last valid
                ' text and returns False, so focus may leave; the change flags stay unset.
                If MsgBox(sErrMessage & ControlChars.NewLine & vtxCorrectEntry, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, vtxInvalidEntry) = MsgBoxResult.No Then
                    txtEditCtrl.Text = _LastValidValue
                Else
                    CancelValidating = True
                    txtEditCtrl.SelectAll()
                End If
            Else
                InputAccepted()
            End If
        End If
        CorrectTheIntegerInput = CancelValidating
    End Function
    ''' <summary>
    ''' Same flow as the integer check, except that CDbl parses with the current culture. Pasted
    ''' text is never passed through the keystroke filter, so the parse alone decides. The bounds
    ''' are converted the same way, so under "nl" a MinValue of "0,5" means one half.
    ''' </summary>
    Public Function CorrectTheDoubleInput() As Boolean
        Dim CancelValidating As Boolean = False
        Dim sErrMessage As String
        Dim EmptyField As Boolean = False
        Dim Number As Double
        sErrMessage = String.Empty
        EmptyField = _InputRequired = True And txtEditCtrl.Text = String.Empty
        If _LastValidValue <> txtEditCtrl.Text Or EmptyField Then
            If EmptyField Then
                sErrMessage = vtxEmptFieldNotAllowed
            Else
                If txtEditCtrl.Text <> String.Empty Then
                    Try
                        Number = CDbl(txtEditCtrl.Text)
                        'Check MinValue
                        If _MinValue <> String.Empty Then
                            If Number < CDbl(_MinValue) Then
                                sErrMessage = String.Format(vtxLargerThen, _MinValue)
                            End If
                        End If
                        If _MaxValue <> String.Empty Then
                            If Number > CDbl(_MaxValue) Then
                                sErrMessage = String.Format(vtxSmallerThen, _MaxValue)
                            End If
                        End If
                    Catch ex As Exception
                        sErrMessage = vtxInvalidnumber
                    End Try
                End If
            End If
            If sErrMessage.Length > 0 Then
                If MsgBox(sErrMessage & ControlChars.NewLine & vtxCorrectEntry, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, vtxInvalidEntry) = MsgBoxResult.No Then
                    txtEditCtrl.Text = _LastValidValue
                Else
                    CancelValidating = True
                    txtEditCtrl.SelectAll()
                End If
            Else
                InputAccepted()
            End If
        End If
        CorrectTheDoubleInput = CancelValidating
    End Function

    Public Function CorrectTheEmailAdressInput() As Boolean
        Dim CancelValidating As Boolean = False
        Dim sErrMessage As String
        Dim EmptyField As Boolean = False
        Dim EmailCheck As Regex
        sErrMessage = String.Empty
        EmptyField = _InputRequired = True And txtEditCtrl.Text = String.Empty
        If _LastValidValue <> txtEditCtrl.Text Or EmptyField Then
            If EmptyField Then
                sErrMessage = vtxEmptFieldNotAllowed
            Else
                If txtEditCtrl.Text <> String.Empty Then
                    EmailCheck = New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
                    If Not EmailCheck.IsMatch(txtEditCtrl.Text) Then
                        sErrMessage = vtxInvalidEmail
                    End If
                End If
            End If
            If sErrMessage.Length > 0 Then
                If MsgBox(sErrMessage & ControlChars.NewLine & vtxCorrectEntry, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, vtxInvalidEntry) = MsgBoxResult.No Then
                    txtEditCtrl.Text = _LastValidValue
                Else
                    CancelValidating = True
                    txtEditCtrl.SelectAll()
                End If
            Else
                InputAccepted()
            End If
        End If
        CorrectTheEmailAdressInput = CancelValidating
    End Function

    ''' <summary>
    ''' Runs ValidChar over every character, so pasted text that bypassed the keystroke filter is
    ''' caught too. An empty required field has no characters, so the empty-field message stands.
    ''' Example: with FileNameChar, "a?b*" builds the list "'?', '*'" with count 2, and each invalid
    ''' character rebuilds the message.
    ''' </summary>
    Public Function CorrectTheStringInput() As Boolean
        Dim CancelValidating As Boolean = False
        Dim sErrMessage As String
        Dim EmptyField As Boolean = False
        Dim invchars As Char
        Dim invcnt As Integer
        Dim invlist As String
        sErrMessage = String.Empty
        invcnt = 0
        invlist = ""
        EmptyField = _InputRequired = True And txtEditCtrl.Text = String.Empty
        If _LastValidValue <> txtEditCtrl.Text Or EmptyField Then
            If EmptyField Then
                sErrMessage = vtxEmptFieldNotAllowed
            End If
            For Each invchars In txtEditCtrl.Text
                If Not ValidChar(invchars) Then
                    If invcnt = 0 Then
                        invlist = "'" & invchars & "'"
                    Else
                        invlist &= ", '" & invchars & "'"
                    End If
                    invcnt += 1
                    sErrMessage = String.Format(vtxInvalidChars, invcnt, invlist)
                End If
            Next invchars
            If sErrMessage.Length > 0 Then
                If MsgBox(sErrMessage & ControlChars.NewLine & vtxCorrectEntry, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, vtxInvalidEntry) = MsgBoxResult.No Then
                    txtEditCtrl.Text = _LastValidValue
                Else
                    CancelValidating = True
                    txtEditCtrl.SelectAll()
                End If
            Else
                InputAccepted()
            End If
        End If
        CorrectTheStringInput = CancelValidating
    End Function

    ''' <summary>
    ''' Numeric kinds go to the parse checks and e-mail to the pattern check. Every other kind,
    ''' AnyChar included, goes to the per-character check.
    ''' </summary>
    Private Function CorrectTheInput() As Boolean
        Dim bln_CancelValidating As Boolean = False
        Select Case _InputType
            Case enInputChar.PosIntChar, enInputChar.IntChar
                bln_CancelValidating = CorrectTheIntegerInput()
            Case enInputChar.RealChar, enInputChar.PosRealChar, enInputChar.CurrencyChar, enInputChar.PosCurrencyChar
                bln_CancelValidating = CorrectTheDoubleInput()
            Case enInputChar.EmailAdressChar
                bln_CancelValidating = CorrectTheEmailAdressInput()
            Case Else
                bln_CancelValidating = CorrectTheStringInput()
        End Select
        CorrectTheInput = bln_CancelValidating
    End Function

    ''' <summary>
    ''' The shared flag is raised before checking, so a check that cancels leaves it raised.
    ''' Whitespace-only text can pass validation as non-empty, yet it still gets the required colour
    ''' below because of the Trim.
    ''' </summary>
    Private Sub txtEditCtrl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEditCtrl.Validating
        _BackForCorrection = True
        If CorrectTheInput() Then
            e.Cancel = True
        Else
            If Trim(Me.Text).Length = 0 And _InputRequired Then
                txtEditCtrl.BackColor = _InputRequiredColor
                _BackForCorrection = False
            Else
                txtEditCtrl.BackColor = _BackgroundColor
                _BackForCorrection = False
            End If
        End If
    End Sub
    Private Sub txtEditCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditCtrl.KeyDown
        ' Keys.Decimal identifies the numeric keypad key, separately from the main keyboard's
        ' period and comma keys.
        If e.KeyCode = Keys.Decimal Then
            _KeypadDecimalKey = True
        Else
            _KeypadDecimalKey = False
        End If
    End Sub
#End Region
End Class
#End Region
