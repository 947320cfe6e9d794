''' <summary>Keys pressed through user32's keybd_event, as Windows hands them to the hook.</summary>
Public Class TypingTests
    Private Shared Function Typed() As String
        Return OnUi(Function() Form().TextBox1.Text)
    End Function

    <Fact>
    Public Sub PhoneticTwoKeyLetterAndBackspace()
        TypingOn(0)
        Dim f = Form()
        Press(Keys.K, Keys.H)
        Assert.Equal("kh", Typed())
        Assert.Equal("k", f.preCha)
        Assert.Equal("h", f.previousChar)
        ' Backspace undoes the h and replays the k, so the word is k again.
        Press(Keys.Back)
        Assert.Equal("k", Typed())
        Assert.Equal("k", f.previousChar)
        Assert.Equal("", f.preCha)
        Assert.False(f.di_live)
    End Sub

    <Fact>
    Public Sub PhoneticRaPhalaThenVowel()
        TypingOn(0)
        Dim f = Form()
        Press(Keys.K, Keys.R, Keys.I)
        Assert.Equal("kri", Typed())
        Assert.Equal(1, f.r_kar)
        Assert.Equal("kr", f.lastTwoKeys)
        Assert.Equal(0, f.curBionj)
        ' A consonant other than r clears r_kar.
        Press(Keys.T)
        Assert.Equal(0, f.r_kar)
        Assert.Equal(1, f.curBionj)
    End Sub

    <Fact>
    Public Sub PhoneticDigitsPunctuationAndWordEnds()
        TypingOn(0)
        Dim f = Form()
        Press(Keys.K, Keys.D1)
        Assert.Equal("k1", Typed())
        Assert.Equal("1", f.previousChar)
        Assert.Equal(0, f.curBionj)
        Chord(Keys.OemSemicolon, Keys.ShiftKey)
        Assert.Equal("k1:", Typed())
        Chord(Keys.D5, Keys.ShiftKey)
        Assert.Equal("k1:%", Typed())
        Press(Keys.Space)
        Assert.Equal("", Typed())
        Assert.Equal("", f.previousChar)
        ' Ctrl+Alt+4 sends the rupee sign and ends the word.
        Press(Keys.K)
        Chord(Keys.D4, Keys.ControlKey, Keys.Menu)
        Assert.Equal("", Typed())
        Assert.True(f.EN_DI)
    End Sub

    <Fact>
    Public Sub PhoneticSwallowedKeysAndBackspaceOnAnEmptyWord()
        TypingOn(0)
        Dim f = Form()
        Press(Keys.Q)
        Chord(Keys.Y, Keys.ShiftKey)
        Chord(Keys.J, Keys.ShiftKey)
        Assert.Equal("", Typed())
        Press(Keys.Back)
        Assert.Equal("", Typed())
        Assert.Equal("", f.previousChar)
        ' Ctrl+A, then Backspace, resets the word instead of trimming it.
        Press(Keys.K, Keys.A)
        Chord(Keys.A, Keys.ControlKey)
        Assert.True(f.ctrl_a)
        Press(Keys.Back)
        Assert.Equal("", Typed())
        Assert.False(f.ctrl_a)
        Assert.Equal("", f.lastThreeKeys)
    End Sub

    <Fact>
    Public Sub CapsLockAndShiftPickTheLetterCase()
        TypingOn(0)
        Press(Keys.Capital, Keys.K)
        Chord(Keys.K, Keys.ShiftKey)
        Press(Keys.Capital, Keys.K)
        Assert.Equal("Kkk", Typed())
    End Sub

    <Fact>
    Public Sub InscriptKeys()
        TypingOn(0)
        Dim f = Form()
        ' Choosing Inscript after a Phonetic word leaves no pair that m_Hook_KeyUp would answer
        ' each Backspace with a vowel for.
        Press(Keys.K, Keys.E, Keys.E, Keys.T)
        OnUi(Sub() f.ComboBox1.SelectedIndex = 1)
        Assert.Equal("", f.lastThreeKeys)
        Press(Keys.D)
        Assert.Equal("d", f.previousChar)
        Press(Keys.D)
        Assert.Equal("dd", Typed())
        Assert.Equal("", f.previousChar)
        ' [ sets previousChar so that ] can make the nukta letter; ] ends the pair, and the next
        ' Backspace is the user's and trims the word.
        Press(Keys.OemOpenBrackets)
        Assert.Equal("[", f.previousChar)
        Press(Keys.OemCloseBrackets)
        Assert.Equal("", f.previousChar)
        Press(Keys.Back)
        Assert.Equal("dd[", Typed())
        Assert.False(f.di_live)
        ' Any other key between [ and ], a Backspace too, ends the pair.
        For Each other In New Keys() {Keys.OemSemicolon, Keys.D1, Keys.Back}
            Press(Keys.OemOpenBrackets, other)
            Assert.Equal("", f.previousChar)
        Next
        ' \ types ?, which comes back through the hook and goes through as it is; the user's own ? is য.
        Press(Keys.Space, Keys.OemPipe)
        Assert.Equal("", Typed())
        Assert.True(Chord(Keys.OemQuestion, Keys.ShiftKey))
        Assert.False(Chord(Keys.OemQuestion, Keys.ShiftKey))
        Chord(Keys.D3, Keys.ShiftKey)
        Chord(Keys.B, Keys.ShiftKey)
        Assert.Equal("??#", Typed())
        Chord(Keys.D5, Keys.ShiftKey)
        Assert.Equal("%", f.previousChar)
        Press(Keys.Space)
        Assert.Equal("", Typed())
        Assert.Equal(1, f.layoutFlag)
    End Sub

    <Fact>
    Public Sub CustomLayoutTakesEveryKeyThroughTheTable()
        TypingOn(2)
        Dim all As New List(Of Keys)
        For k = 65 To 90 : all.Add(k) : Next
        For k = 48 To 57 : all.Add(k) : Next
        For k = 186 To 192 : all.Add(k) : Next
        For k = 219 To 222 : all.Add(k) : Next
        For Each k In all
            Press(k)
            Chord(k, Keys.ShiftKey)
        Next
        Assert.Equal("aAbBcCdDeEfFgGhHiIjJkKlLmMnNoOpPqQrRsStTuUvVwWxXyYzZ0)1!2@3#4$5%6^7&8*9(;:=+,<-_.>/?`~[{\|]}'""", Typed())
        Assert.Equal(2, Form().layoutFlag)
    End Sub
End Class
