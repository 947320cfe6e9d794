' Turns keystrokes caught by a KeyboardHook into Assamese-script output under one of three
' layouts, chosen by layoutFlag. In layout 0, letters go to DENA. In layout 1, keys are mapped
' directly or passed through DENAINSC. In layout 2, keys are looked up in dv and changed ones go
' to DENACUSTOM. m_Hook_KeyDown lets Alt+Shift toggle EN_DI; while it is on, each key is mirrored
' into TextBox1 as a buffer and is either replaced through SendKeys or left unhandled. Feed turns
' a virtual-key code into its US character, and m_Hook_KeyUp sends characters again after a
' Backspace, based on key-history fields that this code only reads.
Option Explicit On

Partial Public Class KBHookTestForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the branch of m_Hook_KeyDown that runs: 0, 1 or 2. With any other value a key-down
    ''' does nothing at all, not even the Alt+Shift toggle.
    ''' </summary>
    Public layoutFlag As Integer
    ''' <summary>
    ''' Is set True only around the code's own "{BS}" and replacement sends in layout 1. While it is
    ''' True, a Backspace skips buffer trimming in KeyDown and the resends in KeyUp.
    ''' </summary>
    Public di_live As Boolean
    ''' <summary>
    ''' In layout 1, holds "[" or "{" so that a following "]" can replace the character just sent,
    ''' or holds a conjunct key ("%", "^", "&amp;", "*"). Any other punctuation or digit key clears
    ''' it.
    ''' </summary>
    Public previousChar As String
    ''' <summary>
    ''' Read only in m_Hook_KeyUp: 1 or 0 picks which "rri" resend is used, and any other value
    ''' sends nothing there.
    ''' </summary>
    Public rflag As Integer
    ''' <summary>
    ''' Read only in m_Hook_KeyUp: for the repeated-vowel resends, 1 picks the vowel sign and 0
    ''' picks the full vowel.
    ''' </summary>
    Public preBionjflag As Integer
    ''' <summary>
    ''' Set to 0 by layout 0 each time a punctuation or digit key is passed to redo.
    ''' </summary>
    Public curBionj As Integer
    ''' <summary>
    ''' Conversion on or off. It is toggled by Alt+Shift and shown by the image on btnClear, and
    ''' while it is False both hook handlers do nothing else.
    ''' </summary>
    Public EN_DI As Boolean
    ''' <summary>
    ''' Set by Ctrl+A. The next Delete or Backspace key-down then calls the reset routine and exits
    ''' early. The KeyUp of that key clears the flag, so the whole key-down is handled first.
    ''' </summary>
    Public ctrl_a As Boolean
    Dim Y As Integer
    Dim unblock As Boolean
    ''' <summary>
    ''' Used by layout 2 only. dv.Find searches by the view's sort key, so each typed punctuation or
    ''' digit character must be a value of that key. The row it returns is read through its
    ''' "Roman_char" and "Assamese_char" columns.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' Compared in m_Hook_KeyUp against two-key sequences such as "oi", "uu" and "ee".
    ''' </summary>
    Public lastTwoKeys As String
    ''' <summary>
    ''' Compared in m_Hook_KeyUp against "rri", and against "eee" to exclude a third "e".
    ''' </summary>
    Public lastThreeKeys As String

    Friend WithEvents btnClear As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Created together with the form. Its KeyDown and KeyUp events drive all conversion, and Feed
    ''' uses its shared GetAsyncKeyState and GetKeyState.
    ''' </summary>
    Private WithEvents m_Hook As New KeyboardHook

    ''' <summary>
    ''' The three layout branches share one shape: first the Alt+Shift toggle, then the resets for
    ''' Ctrl+A, Space, Enter, Tab, Delete and Backspace, then separate handling for letters,
    ''' punctuation and digits. Only keys pressed without Ctrl are converted.
    ''' </summary>
    Private Sub m_Hook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_Hook.KeyDown
        Dim phoneticChar As String
        Dim inscriptChar As String
        Dim customChar As String
        Dim punctuationRow As Integer
        Dim digitRow As Integer

        If layoutFlag = 0 Then
            ' The toggle is checked on every key-down that arrives with Alt and Shift held,
            ' whatever the key. When it turns conversion on, the same key then goes on through the
            ' enabled block below.
            If e.Alt Then
                If e.Shift Then

                    If EN_DI = False Then
                        EN_DI = True
                        btnClear.Image = My.Resources.ena
                    ElseIf EN_DI = True Then
                        EN_DI = False
                        btnClear.Image = My.Resources.dis
                        ' Only the switch to off calls Init; switching on leaves the existing
                        ' state as it is.
                        Init()
                    End If
                End If
            End If

            If EN_DI = True Then
                If e.Control Then
                    If e.KeyCode = Keys.A Then
                        ctrl_a = True
                    End If
                End If
                ' Ctrl+Alt+4 sends the rupee sign and resets. The 4 key itself is not marked
                ' handled.
                If e.Control Then
                    If e.Alt Then
                        If e.KeyCode = Keys.D4 Then
                            SendKeys.Send("₹")
                            Init()
                        End If
                    End If
                End If

                ' Space, Enter and Tab each reset through Init but do not set Handled, so these
                ' keys are not withheld here.
                If e.KeyCode = Keys.Space Then
                    Init()
                End If

                If e.KeyCode = Keys.Enter Then
                    Init()
                End If

                If e.KeyCode = Keys.Tab Then
                    Init()
                End If

                ' After Ctrl+A, a Delete resets and exits, which skips everything below; ctrl_a
                ' stays set until the KeyUp.
                If e.KeyCode = Keys.Delete Then
                    If ctrl_a = True Then
                        Init()
                        Exit Sub
                    End If
                End If

                ' Trims one character from the buffer, for example "ka" becomes "k". An already
                ' empty buffer is reset instead. DENA then receives "bksp" in both cases.
                If e.KeyCode = Keys.Back Then
                    If di_live = False Then
                        If ctrl_a = True Then
                            Init()
                            Exit Sub
                        End If
                        If TextBox1.Text.Length > 0 Then
                            TextBox1.Text = TextBox1.Text.Substring(0, TextBox1.Text.Length - 1)
                        Else
                            TextBox1.Text = ""
                            Init()
                        End If
                        DENA("bksp")
                    ElseIf di_live = True Then
                    End If
                End If

                ' Keys pressed with Ctrl are never converted, so shortcuts such as Ctrl+C reach
                ' their target unchanged.
                If e.Control = False Then
                    If e.KeyCode > 64 And e.KeyCode < 91 Then
                        ' Letter keys (codes 65-90) are always marked handled, even the ones
                        ' dropped below, so no Latin letter comes through.
                        e.Handled = True
                        phoneticChar = Feed(e.KeyCode)
                        ' Uppercase "Y" and "J" and "q" in either case are swallowed: nothing is
                        ' buffered or sent. Example: Shift+Y gives "Y" and is dropped, while a
                        ' plain y gives "y" and goes to DENA.
                        If phoneticChar = "Y" Or phoneticChar.ToLower = "q" Or phoneticChar = "J" Then
                        Else
                            TextBox1.Text += phoneticChar
                            DENA(phoneticChar)
                        End If
                    ElseIf e.KeyCode > 185 And e.KeyCode < 223 Then
                        ' Covers codes 186-222. Feed returns "" for 193-218, so those keys append
                        ' nothing.
                        phoneticChar = Feed(e.KeyCode)
                        ' Only these four characters are handled and given to DENA. Any other
                        ' punctuation is left unhandled, is buffered and goes to redo with
                        ' curBionj cleared.
                        If phoneticChar = "." Or phoneticChar = "~" Or phoneticChar = "`" Or phoneticChar = "<" Then
                            TextBox1.Text += phoneticChar
                            e.Handled = True
                            DENA(phoneticChar)
                        Else
                            curBionj = 0
                            TextBox1.Text += phoneticChar
                            redo(phoneticChar)
                        End If
                    ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
                        ' Every digit-row key goes to redo first. After that, unshifted digits and
                        ' three shifted signs are replaced.
                        curBionj = 0
                        phoneticChar = Feed(e.KeyCode)
                        TextBox1.Text += phoneticChar
                        redo(phoneticChar)
                        ' Example: the 5 key gives "5", which sends ৫ and is handled. Shift+5
                        ' gives "%", which matches no case, so the "%" key is left unhandled.
                        Select Case phoneticChar
                            Case "^"
                                e.Handled = True
                                SendKeys.Send("ঁ")
                            Case "&"
                                e.Handled = True
                                SendKeys.Send("°")
                            Case "*"
                                e.Handled = True
                                SendKeys.Send("৺")
                            Case "0"
                                e.Handled = True
                                SendKeys.Send("০")
                            Case "1"
                                e.Handled = True
                                SendKeys.Send("১")
                            Case "2"
                                e.Handled = True
                                SendKeys.Send("২")
                            Case "3"
                                e.Handled = True
                                SendKeys.Send("৩")
                            Case "4"
                                e.Handled = True
                                SendKeys.Send("৪")
                            Case "5"
                                e.Handled = True
                                SendKeys.Send("৫")
                            Case "6"
                                e.Handled = True
                                SendKeys.Send("৬")
                            Case "7"
                                e.Handled = True
                                SendKeys.Send("৭")
                            Case "8"
                                e.Handled = True
                                SendKeys.Send("৮")
                            Case "9"
                                e.Handled = True
                                SendKeys.Send("৯")
                        End Select
                    End If
                End If
            End If
        ElseIf layoutFlag = 1 Then
            ' Works as in layout 0, but resets through Init2.
            If e.Alt Then
                If e.Shift Then

                    If EN_DI = False Then
                        EN_DI = True
                        btnClear.Image = My.Resources.ena
                    ElseIf EN_DI = True Then
                        EN_DI = False
                        btnClear.Image = My.Resources.dis
                        Init2()
                    End If
                End If
            End If

            If EN_DI = True Then
                If e.Control Then
                    If e.KeyCode = Keys.A Then
                        ctrl_a = True
                    End If
                End If
                If e.Control Then
                    If e.Alt Then
                        ' In this layout, Ctrl+Alt+4 sends the rupee sign without calling Init2.
                        If e.KeyCode = Keys.D4 Then
                            SendKeys.Send("₹")
                        End If
                    End If
                End If

                If e.KeyCode = Keys.Space Then
                    Init2()
                End If

                If e.KeyCode = Keys.Enter Then
                    Init2()
                End If

                If e.KeyCode = Keys.Tab Then
                    Init2()
                End If

                If e.KeyCode = Keys.Delete Then
                    If ctrl_a = True Then
                        Init2()
                        Exit Sub
                    End If
                End If

                ' Works as in layout 0, but the "bksp" notice goes to DENAINSC.
                If e.KeyCode = Keys.Back Then
                    If di_live = False Then
                        If ctrl_a = True Then
                            Init2()
                            Exit Sub
                        End If
                        If TextBox1.Text.Length > 0 Then
                            TextBox1.Text = TextBox1.Text.Substring(0, TextBox1.Text.Length - 1)
                        Else
                            TextBox1.Text = ""
                            Init2()
                        End If
                        DENAINSC("bksp")
                    ElseIf di_live = True Then
                    End If
                End If

                If e.Control = False Then
                    If e.KeyCode > 64 And e.KeyCode < 91 Then
                        e.Handled = True
                        inscriptChar = Feed(e.KeyCode)
                        ' Only these uppercase letters are swallowed; their lowercase forms go to
                        ' DENAINSC.
                        If inscriptChar = "B" Or inscriptChar = "N" Or inscriptChar = "J" Or inscriptChar = "Z" Then
                        Else
                            TextBox1.Text += inscriptChar
                            DENAINSC(inscriptChar)
                        End If
                    ElseIf e.KeyCode > 185 And e.KeyCode < 223 Then
                        ' Each key in this range is buffered. Keys with a case below are handled
                        ' and replaced, while ",", "-", "." and "~" have no case and stay
                        ' unhandled.
                        inscriptChar = Feed(e.KeyCode)
                        TextBox1.Text += inscriptChar
                        ' Any key but "]" ends a pending "d", "[" or "{", as a letter does in
                        ' DENAINSC.
                        If inscriptChar <> "]" Then previousChar = ""
                        Select Case inscriptChar
                            Case "="
                                e.Handled = True
                                SendKeys.Send("ৃ")
                            Case "+"
                                e.Handled = True
                                SendKeys.Send("ঋ")
                            Case "_"
                                e.Handled = True
                                SendKeys.Send("ঃ")
                            Case ">"
                                e.Handled = True
                                SendKeys.Send("।")
                            Case "<"
                                e.Handled = True
                                SendKeys.Send("ষ")
                            Case "`"
                                e.Handled = True
                                SendKeys.Send("॥")
                            Case "|"
                                e.Handled = True
                                SendKeys.Send("°")
                            Case "["
                                ' Example: "[" sends ড and remembers "["; a following "]" then
                                ' sends a backspace and ড়, which replaces the ড.
                                e.Handled = True
                                SendKeys.Send("ড")
                                previousChar = "["
                            Case "]"
                                e.Handled = True
                                If previousChar = "[" Then
                                    di_live = True
                                    SendKeys.Send("{BS}") 'to press backspace
                                    SendKeys.Send("ড়")
                                    di_live = False
                                ElseIf previousChar = "{" Then
                                    di_live = True
                                    SendKeys.Send("{BS}") 'to press backspace
                                    SendKeys.Send("ঢ়")
                                    di_live = False
                                Else
                                    SendKeys.Send("়")
                                End If
                                ' Cleared after every "]", so in "[]]" the first "]" gives ড় and
                                ' the second gives the plain ় sign.
                                previousChar = ""
                            Case "{"
                                ' Works like "[": sends ঢ, which a following "]" turns into ঢ়.
                                e.Handled = True
                                SendKeys.Send("ঢ")
                                previousChar = "{"
                            Case "}"
                                e.Handled = True
                                SendKeys.Send("ঞ")
                            Case "'"
                                e.Handled = True
                                SendKeys.Send("ট")
                            Case """"
                                e.Handled = True
                                SendKeys.Send("ঠ")
                            Case ";"
                                e.Handled = True
                                SendKeys.Send("চ")
                            Case ":"
                                e.Handled = True
                                SendKeys.Send("ছ")
                            Case "/"
                                e.Handled = True
                                SendKeys.Send("য়")
                            Case "?"
                                ' While unblock is True, a "?" is passed through rather than
                                ' converted to য. "\" raises it before its own SendKeys of "?",
                                ' and that "?", which reaches the hook after "\" is handled,
                                ' lowers it.
                                If unblock Then
                                    e.Handled = False
                                    unblock = False
                                Else
                                    e.Handled = True
                                    SendKeys.Send("য")
                                End If
                            Case "\"
                                unblock = True
                                e.Handled = True
                                SendKeys.Send("?")
                                ' This drops the "\" appended above, so the buffer does not
                                ' hold it. Its length is at least one because inscriptChar was
                                ' just added.
                                TextBox1.Text = TextBox1.Text.Substring(0, TextBox1.Text.Length - 1)
                        End Select
                    ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
                        inscriptChar = Feed(e.KeyCode)
                        TextBox1.Text += inscriptChar
                        ' A digit key ends a pending "d", "[" or "{" too; the conjunct keys below
                        ' set their own.
                        previousChar = ""
                        Select Case inscriptChar
                            ' Shifted digit keys send these ligatures or conjuncts. The unshifted
                            ' ones send script digits, and "!", "@", "(" and ")" fall through
                            ' unhandled.
                            Case "#"
                                e.Handled = True
                                SendKeys.Send("্ৰ")
                            Case "$"
                                e.Handled = True
                                SendKeys.Send("ৰ্")
                            Case "%"
                                e.Handled = True
                                SendKeys.Send("জ্ঞ")
                                ' The conjunct keys store their own character and clear di_live.
                                ' The "]" case only matches "[" or "{", so a "]" after these sends
                                ' the plain sign.
                                previousChar = "%"
                                di_live = False
                            Case "^"
                                e.Handled = True
                                SendKeys.Send("ত্ৰ")
                                previousChar = "^"
                                di_live = False
                            Case "&"
                                e.Handled = True
                                SendKeys.Send("ক্ষ")
                                previousChar = "&"
                                di_live = False
                            Case "*"
                                e.Handled = True
                                SendKeys.Send("শ্ৰ")
                                previousChar = "*"
                                di_live = False
                            Case "0"
                                e.Handled = True
                                SendKeys.Send("০")
                            Case "1"
                                e.Handled = True
                                SendKeys.Send("১")
                            Case "2"
                                e.Handled = True
                                SendKeys.Send("২")
                            Case "3"
                                e.Handled = True
                                SendKeys.Send("৩")
                            Case "4"
                                e.Handled = True
                                SendKeys.Send("৪")
                            Case "5"
                                e.Handled = True
                                SendKeys.Send("৫")
                            Case "6"
                                e.Handled = True
                                SendKeys.Send("৬")
                            Case "7"
                                e.Handled = True
                                SendKeys.Send("৭")
                            Case "8"
                                e.Handled = True
                                SendKeys.Send("৮")
                            Case "9"
                                e.Handled = True
                                SendKeys.Send("৯")
                        End Select
                    End If
                End If
            End If
        ElseIf layoutFlag = 2 Then
            ' Works as in layout 0, but resets through Init2.
            If e.Alt Then
                If e.Shift Then

                    If EN_DI = False Then
                        EN_DI = True
                        btnClear.Image = My.Resources.ena
                    ElseIf EN_DI = True Then
                        EN_DI = False
                        btnClear.Image = My.Resources.dis
                        Init2()
                    End If
                End If
            End If

            If EN_DI = True Then
                If e.Control Then
                    If e.KeyCode = Keys.A Then
                        ctrl_a = True
                    End If
                End If
                If e.Control Then
                    If e.Alt Then
                        If e.KeyCode = Keys.D4 Then
                            ' Unlike layout 1, this layout resets after sending the rupee sign.
                            SendKeys.Send("₹")
                            Init2()
                        End If
                    End If
                End If

                If e.KeyCode = Keys.Space Then
                    Init2()
                End If

                If e.KeyCode = Keys.Enter Then
                    Init2()
                End If

                If e.KeyCode = Keys.Tab Then
                    Init2()
                End If

                If e.KeyCode = Keys.Delete Then
                    If ctrl_a = True Then
                        Init2()
                        Exit Sub
                    End If
                End If

                ' Only the buffer is trimmed here; DENACUSTOM gets no "bksp" notice in this
                ' layout.
                If e.KeyCode = Keys.Back Then
                    If di_live = False Then
                        If ctrl_a = True Then
                            Init2()
                            Exit Sub
                        End If
                        If TextBox1.Text.Length > 0 Then
                            TextBox1.Text = TextBox1.Text.Substring(0, TextBox1.Text.Length - 1)
                        Else
                            TextBox1.Text = ""
                            Init2()
                        End If
                    ElseIf di_live = True Then
                    End If
                End If

                If e.Control = False Then
                    If e.KeyCode > 64 And e.KeyCode < 91 Then
                        ' Every letter, in either case, is handled, buffered and passed to
                        ' DENACUSTOM, with no exceptions.
                        e.Handled = True
                        customChar = Feed(e.KeyCode)
                        TextBox1.Text += customChar
                        DENACUSTOM(customChar)
                    ElseIf e.KeyCode > 185 And e.KeyCode < 223 Then
                        customChar = Feed(e.KeyCode)
                        TextBox1.Text += customChar
                        ' The table decides whether the key is converted. Example: if the row for
                        ' "," has "," in both columns, the key passes through unhandled; if its
                        ' Assamese_char differs, the key is handled and given to DENACUSTOM.
                        punctuationRow = dv.Find(customChar)
                        If dv(punctuationRow)("Roman_char").ToString = dv(punctuationRow)("Assamese_char").ToString Then
                            e.Handled = False
                        ElseIf dv(punctuationRow)("Roman_char").ToString <> dv(punctuationRow)("Assamese_char").ToString Then
                            e.Handled = True
                            DENACUSTOM(customChar)
                        End If
                    ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
                        customChar = Feed(e.KeyCode)
                        TextBox1.Text += customChar
                        ' Same table rule as punctuation, applied to digit-row characters such as
                        ' "7" or "&".
                        digitRow = dv.Find(customChar)
                        If dv(digitRow)("Roman_char").ToString = dv(digitRow)("Assamese_char").ToString Then
                            e.Handled = False
                        ElseIf dv(digitRow)("Roman_char").ToString <> dv(digitRow)("Assamese_char").ToString Then
                            e.Handled = True
                            DENACUSTOM(customChar)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for every key release. Apart from clearing ctrl_a, it acts only on a Backspace release
    ''' while conversion is on.
    ''' </summary>
    Private Sub m_Hook_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_Hook.KeyUp
        If EN_DI = True Then
            ' The release of Delete clears the Ctrl+A state, after its key-down has already reset
            ' and exited.
            If e.KeyCode = Keys.Delete Then
                If ctrl_a = True Then
                    ctrl_a = False
                End If
            End If

            ' Backspaces that the code sends itself while di_live is True are skipped, as in
            ' KeyDown.
            If e.KeyCode = Keys.Back Then
                If di_live = False Then
                    If ctrl_a = True Then
                        ctrl_a = False
                    End If
                    ' After a user backspace, the matching character is sent again based on the
                    ' last typed sequences in lastThreeKeys and lastTwoKeys. Example: lastThreeKeys
                    ' "rri" with rflag 1 sends "্ৰৰ", and with rflag 0 sends "ৰৰ".
                    If lastThreeKeys = "rri" Then
                        If rflag = 1 Then
                            SendKeys.Send("্ৰৰ")
                        ElseIf rflag = 0 Then
                            SendKeys.Send("ৰৰ")
                        End If
                    End If
                    ' Each check below is a separate If, so any that match will send. Example:
                    ' with lastTwoKeys "oi", preBionjflag 1 sends the sign ো and 0 sends the vowel
                    ' ও.
                    If lastTwoKeys = "oi" Or lastTwoKeys = "ou" Then
                        If preBionjflag = 1 Then
                            SendKeys.Send("ো")
                        ElseIf preBionjflag = 0 Then
                            SendKeys.Send("ও")
                        End If
                    End If
                    If lastTwoKeys = "uu" Then
                        If preBionjflag = 1 Then
                            SendKeys.Send("ু")
                        ElseIf preBionjflag = 0 Then
                            SendKeys.Send("উ")
                        End If
                    End If
                    ' An "ee" that ends "eee" sends nothing here.
                    If lastTwoKeys = "ee" And lastThreeKeys <> "eee" Then
                        If preBionjflag = 1 Then
                            SendKeys.Send("ে")
                        ElseIf preBionjflag = 0 Then
                            SendKeys.Send("এ")
                        End If
                    End If
                    ' For "aa", only preBionjflag 0 sends something (অ); with flag 1 nothing is
                    ' sent.
                    If lastTwoKeys = "aa" Then
                        If preBionjflag = 1 Then
                        ElseIf preBionjflag = 0 Then
                            SendKeys.Send("অ")
                        End If
                    End If
                    If lastTwoKeys = "ii" Then
                        If preBionjflag = 1 Then
                            SendKeys.Send("ি")
                        ElseIf preBionjflag = 0 Then
                            SendKeys.Send("ই")
                        End If
                    End If
                ElseIf di_live = True Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the character that the key types on a US keyboard, with Shift and Caps Lock applied:
    ''' a letter, a top-row digit or its shifted sign, or an OEM punctuation key (186-192, 219-222).
    ''' Any other key gives "".
    ''' </summary>
    Public Function Feed(ByVal keyCode As Integer) As String
        ' GetAsyncKeyState sets its high bit while the key is down, so a negative value means
        ' Shift is held when Feed runs, which is not necessarily when the key was pressed.
        Dim shift As Boolean = KeyboardHook.GetAsyncKeyState(Keys.ShiftKey) < 0
        Dim index As Integer
        If keyCode > 64 And keyCode < 91 Then
            ' The low bit of GetKeyState for Caps Lock is its toggle state. Xor gives uppercase
            ' when exactly one of Shift or Caps Lock is active. Example: code 65 with Caps Lock on
            ' and Shift held gives "a".
            If shift Xor (KeyboardHook.GetKeyState(Keys.CapsLock) And 1) = 1 Then
                Return ChrW(keyCode)
            End If
            ' Adding 32 moves A-Z to a-z, so 65 becomes 97, which is "a".
            Return ChrW(keyCode + 32)
        ElseIf keyCode > 47 And keyCode < 58 Then
            ' Digit keys 48-57 map to table positions 0-9.
            index = keyCode - 48
        ElseIf keyCode > 185 And keyCode < 193 Then
            ' Keys 186-192 map to positions 10-16. Example: 186 gives position 10, which is ";",
            ' or ":" with Shift.
            index = keyCode - 176
        ElseIf keyCode > 218 And keyCode < 223 Then
            ' Keys 219-222 map to positions 17-20. Example: 219 gives 17, which is "[" or "{"; 222
            ' gives 20, the apostrophe or the double quote.
            index = keyCode - 202
        Else
            Return ""
        End If
        If shift Then
            ' Both tables hold 21 characters in matching order, so one position is one physical
            ' key. Example: position 2 is "2" unshifted and "@" shifted.
            Return ")!@#$%^&*(:+<_>?~{|}""".Substring(index, 1)
        End If
        Return "0123456789;=,-./`[\]'".Substring(index, 1)
    End Function
End Class
