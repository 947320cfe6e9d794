' Handles the Inscript and Custom typing layouts of a floating Assamese input panel, along with
' the panel's window handling. DENAINSC and DENACUSTOM turn one key name into Assamese text, send
' it to the focused window with SendKeys, and read or write previousChar to track a pending key.
' The Custom table is loaded from custom.kblt in Load and must be in place before DENACUSTOM runs.
' Undo and redo shift two parallel histories, one of strings and one of integers, back or forward
' one slot; Init clears them and Init2 clears only short-term state. The other handlers switch
' layouts, toggle typing, show help and layout forms, and let the window be dragged by Panel1 or
' PictureBox2.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data
Imports System.Xml
Partial Public Class KBHookTestForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The *_precha strings, together with previousChar, preCha and maspreCha, form a history of
    ''' recent characters, newest first: previousChar, preCha, maspreCha, then f_, s_, t_, fo_, fi_,
    ''' si_, se_, ei_ and ni_precha. redo pushes into it and Undo pops from it.
    ''' </summary>
    Public se_precha As String
    Public si_precha As String
    Public ei_precha As String
    Public ni_precha As String

    ''' <summary>
    ''' Integer history kept in step with the string history, newest first: curBionj, preBionj,
    ''' preBionjflag, rflag, then f_ through ni_rflag.
    ''' </summary>
    Public ni_rflag, ei_rflag, si_rflag, se_rflag As Integer

    Public fi_precha, fo_precha As String

    Public fi_rflag, fo_rflag, t_rflag, s_rflag, f_rflag As Integer

    Public f_precha, s_precha, t_precha As String

    Public preBionj As Integer

    Public preCha, maspreCha As String

    Public r_kar As Integer

    ''' <summary>
    ''' X and Y hold the cursor's offset from the form's top-left corner in screen coordinates. They
    ''' are captured on mouse-down and kept constant while dragging.
    ''' </summary>
    Private X As Integer
    Private NewPoint As Point

    ''' <summary>
    ''' Filled in Load by splitting the zukta resource on single spaces, so doubled spaces in it
    ''' would give empty entries.
    ''' </summary>
    Private zukta_khar() As String

    ''' <summary>
    ''' Open only during Load; the Finally block there closes it.
    ''' </summary>
    Private xmlFile As XmlReader

    ''' <summary>
    ''' Holds the Custom layout read from custom.kblt; dv is a view over its first table, sorted by
    ''' Roman_char.
    ''' </summary>
    Private ds As New DataSet

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Maps one Inscript key name to Assamese text and sends it with SendKeys. Any key other than
    ''' "d" or "bksp" clears previousChar first, so a name with no branch sends nothing but still
    ''' cancels a pending "d".
    ''' </summary>
    Public Sub DENAINSC(ByVal key_Char As String)
        ' Two presses of "d" in a row: the first sends ্ and remembers "d". The second erases that
        ' with a backspace, sends ্ followed by U+200C (zero-width non-joiner), and clears
        ' previousChar, so a third "d" starts over.
        If key_Char = "d" Then

            If previousChar = "d" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("্" & ChrW(&H200C))
                previousChar = ""

            Else
                previousChar = "d"
                SendKeys.Send("্")
            End If

        ElseIf key_Char = "bksp" Then
            ' Two extra backspaces are sent only when previousChar is one of these four symbols;
            ' after any other key the user's own Backspace acts alone.
            If previousChar = "&" Or previousChar = "%" Or previousChar = "^" Or previousChar = "*" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
            End If
            ' A Backspace also ends a pending "d", "[" or "{".
            previousChar = ""
        Else
            previousChar = ""

            If key_Char = "q" Then
                SendKeys.Send("ৌ")
            ElseIf key_Char = "w" Then
                SendKeys.Send("ৈ")
            ElseIf key_Char = "e" Then
                SendKeys.Send("া")
            ElseIf key_Char = "r" Then
                SendKeys.Send("ী")
            ElseIf key_Char = "t" Then
                SendKeys.Send("ূ")
            ElseIf key_Char = "y" Then
                SendKeys.Send("ব")
            ElseIf key_Char = "u" Then
                SendKeys.Send("হ")
            ElseIf key_Char = "i" Then
                SendKeys.Send("গ")
            ElseIf key_Char = "o" Then
                SendKeys.Send("দ")
            ElseIf key_Char = "p" Then
                SendKeys.Send("জ")
            ElseIf key_Char = "a" Then
                SendKeys.Send("ো")
            ElseIf key_Char = "s" Then
                SendKeys.Send("ে")
            ElseIf key_Char = "f" Then
                SendKeys.Send("ি")
            ElseIf key_Char = "g" Then
                SendKeys.Send("ু")
            ElseIf key_Char = "h" Then
                SendKeys.Send("প")
            ElseIf key_Char = "j" Then
                SendKeys.Send("ৰ")
            ElseIf key_Char = "k" Then
                SendKeys.Send("ক")
            ElseIf key_Char = "l" Then
                SendKeys.Send("ত")
            ElseIf key_Char = "x" Then
                SendKeys.Send("ং")
            ElseIf key_Char = "c" Then
                SendKeys.Send("ম")
            ElseIf key_Char = "v" Then
                SendKeys.Send("ন")
            ElseIf key_Char = "b" Then
                SendKeys.Send("ৱ")
            ElseIf key_Char = "n" Then
                SendKeys.Send("ল")
            ElseIf key_Char = "m" Then
                SendKeys.Send("স")
            ElseIf key_Char = "Q" Then
                SendKeys.Send("ঔ")
            ElseIf key_Char = "W" Then
                SendKeys.Send("ঐ")
            ElseIf key_Char = "E" Then
                SendKeys.Send("আ")
            ElseIf key_Char = "R" Then
                SendKeys.Send("ঈ")
            ElseIf key_Char = "T" Then
                SendKeys.Send("ঊ")
            ElseIf key_Char = "Y" Then
                SendKeys.Send("ভ")
            ElseIf key_Char = "U" Then
                SendKeys.Send("ঙ")
            ElseIf key_Char = "I" Then
                SendKeys.Send("ঘ")
            ElseIf key_Char = "O" Then
                SendKeys.Send("ধ")
            ElseIf key_Char = "P" Then
                SendKeys.Send("ঝ")
            ElseIf key_Char = "A" Then
                SendKeys.Send("ও")
            ElseIf key_Char = "S" Then
                SendKeys.Send("এ")
            ElseIf key_Char = "D" Then
                SendKeys.Send("অ")
            ElseIf key_Char = "F" Then
                SendKeys.Send("ই")
            ElseIf key_Char = "G" Then
                SendKeys.Send("উ")
            ElseIf key_Char = "H" Then
                SendKeys.Send("ফ")
            ElseIf key_Char = "K" Then
                SendKeys.Send("খ")
            ElseIf key_Char = "L" Then
                SendKeys.Send("থ")
            ElseIf key_Char = "X" Then
                SendKeys.Send("ঁ")
            ElseIf key_Char = "C" Then
                SendKeys.Send("ণ")
            ElseIf key_Char = "V" Then
                SendKeys.Send("৺")
            ElseIf key_Char = "M" Then
                SendKeys.Send("শ")
            ElseIf key_Char = "z" Then
                SendKeys.Send("ৎ")

            End If
        End If
        ' Reached on every branch, so di_live is False after each call, including where it was set
        ' True for the backspaces.
        di_live = False
    End Sub

    ''' <summary>
    ''' Looks key_Char up in the Roman_char column and sends the matching Assamese_char. Find uses
    ''' dv's sort key set in Load, and the table is case-sensitive, so "a" and "A" match different
    ''' rows; a key with no row sends nothing.
    ''' </summary>
    Public Sub DENACUSTOM(ByVal key_Char As String)
        Dim ind As Integer
        ind = dv.Find(key_Char)

        If ind = -1 Then
        Else
            ' dv(ind) is the row at that position in the sorted view, not in the underlying table.
            SendKeys.Send(dv(ind).Item("Assamese_char").ToString)
        End If

        di_live = False
    End Sub

    ''' <summary>
    ''' Steps both histories back one slot. Each slot takes the value of the next older one, newest
    ''' first, so no slot is overwritten before it is read. The oldest slots (ni_rflag, ni_precha)
    ''' keep their value, and the old curBionj and previousChar are discarded. Example: with
    ''' previousChar "k", preCha "j" and maspreCha "i", Undo leaves previousChar "j" and preCha "i".
    ''' </summary>
    Public Sub Undo(ByVal key_Char As String)
        key_Char = previousChar

        curBionj = preBionj
        preBionj = preBionjflag
        preBionjflag = rflag
        rflag = f_rflag
        f_rflag = s_rflag
        s_rflag = t_rflag
        t_rflag = fo_rflag
        fo_rflag = fi_rflag
        fi_rflag = si_rflag
        si_rflag = se_rflag
        se_rflag = ei_rflag
        ei_rflag = ni_rflag

        previousChar = preCha
        preCha = maspreCha
        maspreCha = f_precha
        f_precha = s_precha
        s_precha = t_precha
        t_precha = fo_precha
        fo_precha = fi_precha
        fi_precha = si_precha
        si_precha = se_precha
        se_precha = ei_precha
        ei_precha = ni_precha
    End Sub

    ''' <summary>
    ''' Pushes key_char onto both histories. Slots are copied from oldest to newest so each reads
    ''' its neighbour before that neighbour changes. ni_precha and ni_rflag lose their old values,
    ''' and previousChar becomes key_char. curBionj is copied into preBionj but itself left as is.
    ''' Example: with previousChar "j" and preCha "i", redo("k") gives previousChar "k", preCha "j"
    ''' and maspreCha "i".
    ''' </summary>
    Public Sub redo(ByVal key_char As String)

        ni_precha = ei_precha
        ei_precha = se_precha
        se_precha = si_precha
        si_precha = fi_precha
        fi_precha = fo_precha
        fo_precha = t_precha
        t_precha = s_precha
        s_precha = f_precha
        f_precha = maspreCha
        maspreCha = preCha
        preCha = previousChar

        ni_rflag = ei_rflag
        ei_rflag = se_rflag
        se_rflag = si_rflag
        si_rflag = fi_rflag
        fi_rflag = fo_rflag
        fo_rflag = t_rflag
        t_rflag = s_rflag
        s_rflag = f_rflag
        f_rflag = rflag
        rflag = preBionjflag
        preBionjflag = preBionj
        preBionj = curBionj

        previousChar = key_char
    End Sub

    ''' <summary>
    ''' Full reset of both 12-slot histories, r_kar, and lastTwoKeys and lastThreeKeys, which
    ''' m_Hook_KeyUp reads.
    ''' </summary>
    Public Sub Init()
        TextBox1.Text = ""

        preBionj = 0
        curBionj = 0
        preBionjflag = 0
        rflag = 0
        f_rflag = 0
        s_rflag = 0
        t_rflag = 0
        fo_rflag = 0
        fi_rflag = 0
        si_rflag = 0
        se_rflag = 0
        ei_rflag = 0
        ni_rflag = 0
        r_kar = 0

        previousChar = ""
        preCha = ""
        maspreCha = ""
        lastTwoKeys = ""
        lastThreeKeys = ""
        f_precha = ""
        s_precha = ""
        t_precha = ""
        fo_precha = ""
        fi_precha = ""
        si_precha = ""
        se_precha = ""
        ei_precha = ""
        ni_precha = ""

    End Sub

    ''' <summary>
    ''' Clears only the box, previousChar, and lastTwoKeys and lastThreeKeys (so that m_Hook_KeyUp
    ''' re-sends no Phonetic vowel), and leaves the histories intact. Inscript and Custom use this.
    ''' </summary>
    Public Sub Init2()
        TextBox1.Text = ""
        previousChar = ""
        lastTwoKeys = ""
        lastThreeKeys = ""
    End Sub

    Private Sub KBHookTestForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds a rounded-rectangle outline: four arcs in 20-pixel squares (10-pixel radius)
        ' joined by straight edges, traced clockwise from the top-left corner. The size is read
        ' once here, so a later resize keeps the old outline.
        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()
        path.StartFigure()
        path.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
        path.AddLine(20, 0, Me.Width - 20, 0)
        path.AddArc(New Rectangle(Me.Width - 20, 0, 20, 20), -90, 90)
        path.AddLine(Me.Width, 20, Me.Width, Me.Height - 20)
        path.AddArc(New Rectangle(Me.Width - 20, Me.Height - 20, _
            20, 20), 0, 90)
        path.AddLine(Me.Width - 20, Me.Height, 20, Me.Height)
        path.AddArc(New Rectangle(0, Me.Height - 20, 20, 20), 90, 90)
        path.CloseFigure()
        ' Region clips both drawing and mouse input to the path, so the cut-off corners show what
        ' is behind and ignore clicks.
        Me.Region = New Region(path)

        zukta_khar = (My.Resources.zukta.Split(" "c))

        ComboBox1.Items.Add("Phonetic")
        ComboBox1.Items.Add("Inscript")
        ComboBox1.Items.Add("Custom")
        ComboBox1.Items.Add("Mouse Click")
        ' Setting the index raises SelectedIndexChanged, which selects Phonetic and runs Init
        ' before the Custom table below is loaded.
        ComboBox1.SelectedIndex = 0

        ' custom.kblt is opened by a relative path. If the file is missing or ReadXml fails, the
        ' exception leaves Load, and the Finally block still closes the reader.
        xmlFile = XmlReader.Create("custom.kblt", New XmlReaderSettings())
        Try
            ds.ReadXml(xmlFile)
        Finally
            xmlFile.Close()
        End Try
        ' Set before the view is built, so Find in DENACUSTOM tells upper and lower case apart.
        ds.CaseSensitive = True
        dv = New DataView(ds.Tables(0))
        dv.Sort = "Roman_char"

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    Private Sub Panel1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' Records the grab offset; PictureBox2_MouseDown does the same, so either control can
        ' start a drag.
        X = Control.MousePosition.X - Me.Location.X
        Y = Control.MousePosition.Y - Me.Location.Y
    End Sub

    ''' <summary>
    ''' While the left button is held, the form follows the cursor at the offset taken on
    ''' mouse-down. Example: form at (100,100) and a press at screen (130,110) give X=30, Y=10;
    ''' moving the cursor to (200,150) puts the form at (170,140).
    ''' </summary>
    Private Sub Panel1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            NewPoint = Control.MousePosition
            NewPoint.X -= X
            NewPoint.Y -= Y
            Me.Location = NewPoint
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Close is followed by End, which stops the whole program rather than only this form.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Indexes 0 to 3 map to layoutFlag 0 to 3. Phonetic and Mouse Click run the full Init, while
    ''' Inscript and Custom use Init2. Mouse Click also turns typing off and shows its own form.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = 0 Then
            layoutFlag = 0
            Init()
        End If
        If ComboBox1.SelectedIndex = 1 Then
            layoutFlag = 1
            Init2()
        End If
        If ComboBox1.SelectedIndex = 2 Then
            layoutFlag = 2
            Init2()
        End If
        If ComboBox1.SelectedIndex = 3 Then
            layoutFlag = 3
            EN_DI = False
            btnClear.Image = My.Resources.dis
            Init()
            mouseLayoutForm.Show()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Opens the menu just below the button's bottom-left corner.
        ContextMenuStrip1.Show(Button2, 0, Button2.Height)
    End Sub

    Private Sub ManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripMenuItem.Click
        Help.ShowHelp(Me, "Help.chm", HelpNavigator.AssociateIndex)
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Button3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseHover
        ToolTip1.SetToolTip(Button3, "Minimize")
    End Sub

    Private Sub ToolTip1_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup

    End Sub

    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        ToolTip1.SetToolTip(Button1, "Close")
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' layoutFlag 3 (Mouse Click) has no branch, so a click then does nothing.
        If layoutFlag = 0 Then
            phnLayoutForm.Show()
        ElseIf layoutFlag = 1 Then
            inscLayoutForm.Show()
        ElseIf layoutFlag = 2 Then
            showCustLayoutForm.Show()
        End If
    End Sub

    Private Sub PictureBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover
        ' Hover image; PictureBox1_MouseLeave puts the normal image back.
        PictureBox1.Image = My.Resources.Keyboard2
        ToolTip1.SetToolTip(PictureBox1, "Show active keyboard layout")
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        X = Control.MousePosition.X - Me.Location.X
        Y = Control.MousePosition.Y - Me.Location.Y
    End Sub

    Private Sub PictureBox2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseHover

        PictureBox2.Cursor = Cursors.SizeAll
        ToolTip1.SetToolTip(PictureBox2, "Drag here to move the panel")

    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            NewPoint = Control.MousePosition
            NewPoint.X -= X
            NewPoint.Y -= Y
            Me.Location = NewPoint
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Toggles Assamese typing. Turning it off also runs Init, which clears the histories and
        ' pending keys; turning it on resets nothing.
        If EN_DI = False Then
            EN_DI = True
            btnClear.Image = My.Resources.ena
        ElseIf EN_DI = True Then
            EN_DI = False

            btnClear.Image = My.Resources.dis
            Init()
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub btnClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.MouseHover
        ToolTip1.SetToolTip(btnClear, "Click here to enable/disable Assamese typing")
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        ' Restores the image swapped in by PictureBox1_MouseHover.
        PictureBox1.Image = My.Resources.Keyboard
    End Sub
End Class
