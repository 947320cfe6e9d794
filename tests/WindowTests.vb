''' <summary>The forms that the panel opens: the Mouse Click keyboard, Form8 and the layout views.</summary>
Public Class WindowTests
    <Fact>
    Public Sub MouseClickOpensTheKeyboardAndAKeyWithNoTargetOpensForm8()
        ' TypingOn(0) switches typing on first, so the EN_DI assert below proves that choosing
        ' Mouse Click turns it off.
        TypingOn(0)
        Dim f = Form()
        OnUi(Sub()
                 f.ComboBox1.SelectedIndex = 3
                 Assert.Equal(3, f.layoutFlag)
                 Assert.False(f.EN_DI)
                 Dim keyboard = Application.OpenForms.OfType(Of Rodali.mouseLayoutForm)().Single()
                 ' Only the key labels carry a Tag, which holds the letter the key types; other
                 ' labels are left out.
                 Dim keys = keyboard.Controls.OfType(Of Label)().Where(Function(l) l.Tag IsNot Nothing).ToList()
                 Assert.Equal(144, keys.Count)
                 Assert.All(keys, Sub(l) Assert.NotNull(l.Image))
                 Assert.Null(keyboard.cboWindows.SelectedItem)
                 ' No target window is chosen in cboWindows, so clicking ক opens Form8 instead of
                 ' sending the letter.
                 Raise(keys.First(Function(l) l.Tag = "ক"), "OnClick", EventArgs.Empty)
                 Assert.Single(Application.OpenForms.OfType(Of Rodali.Form8)())
                 Application.OpenForms.OfType(Of Rodali.Form8)().Single().OKButton.PerformClick()
                 keyboard.Close()
             End Sub)
        ' The Mouse Click layout takes no keys from the hook, not even Alt+Shift.
        Chord(Keys.ShiftKey, Keys.Menu)
        ' With Mouse Click chosen, neither the Alt+Shift chord nor K switches typing on or reaches
        ' the word.
        Press(Keys.K)
        Assert.False(f.EN_DI)
        Assert.Equal("", OnUi(Function() f.TextBox1.Text))
    End Sub

    <Fact>
    Public Sub PictureBox1OpensTheViewOfTheChosenLayout()
        Dim f = Form()
        OnUi(Sub()
                 Dim views = New Type() {GetType(Rodali.phnLayoutForm), GetType(Rodali.inscLayoutForm), GetType(Rodali.showCustLayoutForm)}
                 ' Choices 0 to 2 index views directly; choice 3 opens no layout view, only the
                 ' mouse keyboard, which is closed here.
                 For choice = 0 To 3
                     f.ComboBox1.SelectedIndex = choice
                     Raise(f.PictureBox1, "OnClick", EventArgs.Empty)
                     Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(o) views.Contains(o.GetType())).ToList()
                     If choice = 3 Then
                         Assert.Empty(open)
                         Application.OpenForms.OfType(Of Rodali.mouseLayoutForm)().Single().Close()
                     Else
                         Assert.Equal(views(choice), open.Single().GetType())
                         open.Single().Close()
                     End If
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub ShowCustLayoutFormShowsTheRowsOfCustomKblt()
        OnUi(Sub()
                 ' The form reads custom.kblt from the working directory each time it loads.
                 Dim view As New Rodali.showCustLayoutForm()
                 view.Show()
                 ' Each row is joined as key=output, with "a=ো" as one example.
                 Dim rows = view.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value).ToList()
                 Assert.Equal(94, rows.Count)
                 Assert.Contains("a=ো", rows)
                 Assert.Contains("1=১", rows)
                 Assert.Contains("B=B", rows)
                 view.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ZuktaListsTheConjunctPairsOnly()
        ' zukta is one space-separated string of pairs; the asserts require no duplicates and
        ' exactly two characters per entry.
        Dim pairs = Rodali.My.Resources.zukta.Split(" "c)
        Assert.Equal(pairs.Distinct().Count(), pairs.Length)
        Assert.All(pairs, Sub(p) Assert.Equal(2, p.Length))
        ' A joined pair, a ref and a ra-phala are listed; a two-key letter is not.
        Assert.Contains("kk", pairs)
        Assert.Contains("rk", pairs)
        Assert.Contains("kr", pairs)
        Assert.DoesNotContain("kh", pairs)
    End Sub
End Class
