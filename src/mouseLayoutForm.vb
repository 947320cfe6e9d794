' Shows an on-screen keyboard of Bengali-script letters, vowel signs, digits and ready-made
' conjuncts that types into another application's window rather than its own. On load, AssignKeys
' lays out one image label per key through KeyboardButton, and each label carries the text it
' sends in its Tag. Opening the window list fills two parallel collections, the handle list and
' the combo box items, with visible top-level windows filtered by IsActiveWindow; choosing an
' entry stores that handle in Window. A key click then brings Window to the front and pushes the
' tag through SendKeys. The form's no-activate style and message handling keep clicks from pulling
' focus onto the keyboard itself.
Imports System.Runtime.InteropServices
Public Class mouseLayoutForm
    ''' <summary>
    ''' Extended window style bit added in CreateParams so the form is never made the active window,
    ''' which leaves keystrokes bound for another window.
    ''' </summary>
    Const WS_EX_NOACTIVATE As Integer = &H8000000
    ''' <summary>
    ''' Each array holds the strings sent by one row of keys, and AssignKeys reads them by index; an
    ''' array shorter than the highest index used there throws IndexOutOfRangeException while the
    ''' form loads.
    ''' </summary>
    Private RowOne As String() = {"১", "২", "৩", "৪", "৫", "৬", "৭", "৮", "৯", "০"}
    Private RowTwo As String() = {"অ", "আ", "ই", "ঈ", "উ", "ঊ", "ঋ", "এ", "ঐ", "ও", "ঔ"}
    Private RowThree As String() = {"ক", "খ", "গ", "ঘ", "ঙ", "চ", "ছ", "জ", "ঝ", "ঞ"}
    Private RowFour As String() = {"ট", "ঠ", "ড", "ঢ", "ণ", "ত", "থ", "দ", "ধ", "ন"}
    Private RowFive As String() = {"প", "ফ", "ব", "ভ", "ম", "য", "ৰ", "ল", "ৱ"}
    Private RowSix As String() = {"শ", "ষ", "স", "হ", "ক্ষ", "ড়", "ঢ়", "য়", "্"}
    ''' <summary>
    ''' The last entry is a virama followed by zero width non-joiner U+200C, which shows an explicit
    ''' virama instead of letting the next consonant join into a conjunct; the plain virama key sits
    ''' in RowSix.
    ''' </summary>
    Private RowSeven As String() = {"ৎ", "ং", "ঃ", "ঁ", "°", "৺", "্ৰ", "্য", "ৰ্", "্" & ChrW(&H200C)}
    Private RowEight As String() = {"া", "ি", "ী", "ু", "ূ", "ৃ", "ে", "ৈ", "ো", "ৌ", "।"}

    ''' <summary>
    ''' Conjunct keys fill a second block to the right of the letters, six per row, in ten rows from
    ''' top 30 to top 390.
    ''' </summary>
    Private JRowZero As String() = {"ক্ত", "ক্ম", "ক্ল", "ক্ৰ", "ক্স", "গু"}
    Private JRowOne As String() = {"গ্ধ", "গ্ন", "ঙ্ক", "ঙ্গ", "জ্জ", "জ্ঞ"}
    Private JRowTwo As String() = {"ঞ্চ", "ঞ্ছ", "ঞ্জ", "ট্ট", "ণ্ট", "ণ্ঠ"}
    Private JRowThree As String() = {"ণ্ড", "ত্ত", "ত্থ", "ত্ন", "ত্ব", "ত্ম"}
    Private JRowFour As String() = {"ত্ৰু", "দ্ব", "দ্ধ", "দ্ভ", "ধ্ব", "ন্ত"}
    Private JRowFive As String() = {"ন্দ", "ন্থ", "ন্ধ", "ন্ম", "প্ত", "প্ল"}
    Private JRowSix As String() = {"ব্দ", "ব্ধ", "ম্ন", "ম্ব", "ম্ভ", "শু"}
    Private JRowSeven As String() = {"শ্ন", "শ্ব", "শ্ম", "ষ্ক", "ষ্ট", "ষ্ঠ"}
    Private JRowEight As String() = {"ষ্ণ", "ষ্প", "ষ্ফ", "ষ্ম", "স্ক", "স্ত"}
    Private JRowNine As String() = {"স্থ", "স্ন", "স্ব", "স্ম", "হ্ন", "হ্ম"}
    Private CapsLock As New CheckBox

    Private Key As String
    Private Special As String
    ''' <summary>
    ''' Handles of candidate windows, kept in the same order as the items in cboWindows so a
    ''' selected index in the combo box picks the matching handle here.
    ''' </summary>
    Private Windows As New ArrayList
    ''' <summary>
    ''' Target window handle chosen in the combo box; it is IntPtr.Zero until a choice is made, and
    ''' Key_Click sends nothing while it stays zero.
    ''' </summary>
    Private Window As IntPtr
    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SetForegroundWindow", SetLastError:=True)> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' WndProc answers this message with MA_NOACTIVATE, so a mouse click on the form is handled
    ''' without activating it.
    ''' </summary>
    Const WM_MOUSEACTIVATE As Integer = &H21
    Const MA_NOACTIVATE As Integer = 3

    Declare Function IsWindowVisible Lib "user32.dll" Alias "IsWindowVisible" (ByVal hWnd As Integer) As Boolean
    Declare Function GetWindow Lib "user32.dll" Alias "GetWindow" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
    ''' <summary>
    ''' Called with index -20 in IsActiveWindow to read a window's extended style.
    ''' </summary>
    Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer
    Declare Function GetParent Lib "user32.dll" Alias "GetParent" (ByVal hWnd As Integer) As Integer

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim c As CreateParams = MyBase.CreateParams
            ' Or keeps whatever extended styles the base form already asked for and only adds the
            ' no-activate bit.
            c.ExStyle = c.ExStyle Or WS_EX_NOACTIVATE
            Return c
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Only mouse activation is refused; every other message goes to the base handler
        ' unchanged.
        If m.Msg = WM_MOUSEACTIVATE Then
            m.Result = MA_NOACTIVATE
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Toggles Special: the first click stores the label's Tag, and the next click clears it back
    ''' to an empty string. Only labels created with Special set to True are wired to this handler.
    ''' </summary>
    Private Sub Key_Special(ByVal Sender As Label, ByVal e As System.EventArgs)
        If Special = "" Then
            Special = Sender.Tag
        Else
            Special = ""
        End If
    End Sub

    Private Sub Key_Click(ByVal Sender As Label, ByVal e As System.EventArgs)

        ' With no window chosen in the combo box, Form8 is shown instead of sending anything.
        If cboWindows.SelectedItem = Nothing Then
            Form8.Show()
        Else

            ' Tags such as {TAB}, {BACKSPACE} and {ENTER} are SendKeys key codes and go through as
            ' they are; letter tags are sent as plain text.
            Dim Key As String = Sender.Tag

            ' SendKeys has no {SPACE} code, so the space key's tag is swapped for a literal space
            ' character before sending.
            If Key = "{SPACE}" Then Key = " "

            If Window <> IntPtr.Zero Then
                ' SendKeys types into whichever window is active, so the target is brought to the
                ' front first; the form's no-activate setup keeps it from taking the front back on
                ' the next click.
                SetForegroundWindow(Window)
                SendKeys.Send(Key)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Positions are absolute pixels, and the arguments are width, height, top, left, image and
    ''' tag. Rows are 40 pixels apart from top 30 to 390, and keys step 40 pixels across, so
    ''' RowOne(3) sits at left 15 + 3 × 40 = 135. Letter keys span left 15 to 415 and conjunct keys
    ''' left 495 to 695.
    ''' </summary>
    Private Sub AssignKeys()
        KeyboardButton(38, 33, 30, 495, My.Resources.kta, JRowZero(0))
        KeyboardButton(38, 33, 30, 535, My.Resources.kma, JRowZero(1))
        KeyboardButton(38, 33, 30, 575, My.Resources.kla, JRowZero(2))
        KeyboardButton(38, 33, 30, 615, My.Resources.kra, JRowZero(3))
        KeyboardButton(38, 33, 30, 655, My.Resources.ksa, JRowZero(4))
        KeyboardButton(38, 33, 30, 695, My.Resources.gu, JRowZero(5))

        KeyboardButton(38, 33, 70, 15, My.Resources._1, RowOne(0))
        KeyboardButton(38, 33, 70, 55, My.Resources._2, RowOne(1))
        KeyboardButton(38, 33, 70, 95, My.Resources._3, RowOne(2))
        KeyboardButton(38, 33, 70, 135, My.Resources._4, RowOne(3))
        KeyboardButton(38, 33, 70, 175, My.Resources._5, RowOne(4))
        KeyboardButton(38, 33, 70, 215, My.Resources._6, RowOne(5))
        KeyboardButton(38, 33, 70, 255, My.Resources._7, RowOne(6))
        KeyboardButton(38, 33, 70, 295, My.Resources._8, RowOne(7))
        KeyboardButton(38, 33, 70, 335, My.Resources._9, RowOne(8))
        KeyboardButton(38, 33, 70, 375, My.Resources._0, RowOne(9))
        KeyboardButton(38, 33, 70, 495, My.Resources.gdha, JRowOne(0))
        KeyboardButton(38, 33, 70, 535, My.Resources.gna, JRowOne(1))
        KeyboardButton(38, 33, 70, 575, My.Resources.nka, JRowOne(2))
        KeyboardButton(38, 33, 70, 615, My.Resources.n_nga, JRowOne(3))
        KeyboardButton(38, 33, 70, 655, My.Resources.jja, JRowOne(4))
        KeyboardButton(38, 33, 70, 695, My.Resources.gya, JRowOne(5))

        ' Row one
        KeyboardButton(38, 33, 110, 15, My.Resources.a, RowTwo(0))
        KeyboardButton(38, 33, 110, 55, My.Resources.aa, RowTwo(1))
        KeyboardButton(38, 33, 110, 95, My.Resources.i, RowTwo(2))
        KeyboardButton(38, 33, 110, 135, My.Resources.ii, RowTwo(3))
        KeyboardButton(38, 33, 110, 175, My.Resources.u, RowTwo(4))
        KeyboardButton(38, 33, 110, 215, My.Resources.uu, RowTwo(5))
        KeyboardButton(38, 33, 110, 255, My.Resources.Rri, RowTwo(6))
        KeyboardButton(38, 33, 110, 295, My.Resources.e, RowTwo(7))
        KeyboardButton(38, 33, 110, 335, My.Resources.oi, RowTwo(8))
        KeyboardButton(38, 33, 110, 375, My.Resources.ooh, RowTwo(9))
        KeyboardButton(38, 33, 110, 415, My.Resources.ow, RowTwo(10))
        KeyboardButton(38, 33, 110, 495, My.Resources.ncha, JRowTwo(0))
        KeyboardButton(38, 33, 110, 535, My.Resources.nchha, JRowTwo(1))
        KeyboardButton(38, 33, 110, 575, My.Resources.nja, JRowTwo(2))
        KeyboardButton(38, 33, 110, 615, My.Resources.Tta, JRowTwo(3))
        KeyboardButton(38, 33, 110, 655, My.Resources.Nta, JRowTwo(4))
        KeyboardButton(38, 33, 110, 695, My.Resources.Ntha, JRowTwo(5))

        'Row two
        KeyboardButton(38, 33, 150, 15, My.Resources.ka, RowThree(0))   'k
        KeyboardButton(38, 33, 150, 55, My.Resources.kha, RowThree(1)) 'kh
        KeyboardButton(38, 33, 150, 95, My.Resources.ga, RowThree(2))   'g
        KeyboardButton(38, 33, 150, 135, My.Resources.gha, RowThree(3)) 'gh
        KeyboardButton(38, 33, 150, 175, My.Resources.nga, RowThree(4)) 'nga
        KeyboardButton(38, 33, 150, 215, My.Resources.prathamcha, RowThree(5))
        KeyboardButton(38, 33, 150, 255, My.Resources.Dwitiyacha, RowThree(6)) 'ch
        KeyboardButton(38, 33, 150, 295, My.Resources.Borgiya_ja, RowThree(7)) 'ja
        KeyboardButton(38, 33, 150, 335, My.Resources.jha, RowThree(8)) 'jha
        KeyboardButton(38, 33, 150, 375, My.Resources.nya, RowThree(9))
        KeyboardButton(38, 33, 150, 495, My.Resources.Nda, JRowThree(0)) 'nda
        KeyboardButton(38, 33, 150, 535, My.Resources.d_tta, JRowThree(1)) 'tta
        KeyboardButton(38, 33, 150, 575, My.Resources.ttha, JRowThree(2)) 'ttha
        KeyboardButton(38, 33, 150, 615, My.Resources.tna, JRowThree(3)) 'tna
        KeyboardButton(38, 33, 150, 655, My.Resources.twa, JRowThree(4)) 'twa
        KeyboardButton(38, 33, 150, 695, My.Resources.d_tma, JRowThree(5)) 'tma

        ' Row three
        KeyboardButton(38, 33, 190, 15, My.Resources.Mta, RowFour(0)) 'ta
        KeyboardButton(38, 33, 190, 55, My.Resources.mtha, RowFour(1)) 'tha
        KeyboardButton(38, 33, 190, 95, My.Resources.mda, RowFour(2)) 'da
        KeyboardButton(38, 33, 190, 135, My.Resources.Mdha, RowFour(3)) 'dha
        KeyboardButton(38, 33, 190, 175, My.Resources.Mna, RowFour(4)) 'na  
        KeyboardButton(38, 33, 190, 215, My.Resources.Dantyata, RowFour(5)) 'ta dharatoloya
        KeyboardButton(38, 33, 190, 255, My.Resources.Dantyatha, RowFour(6))  'tha
        KeyboardButton(38, 33, 190, 295, My.Resources.Dantyada, RowFour(7)) 'da
        KeyboardButton(38, 33, 190, 335, My.Resources.Dantyadha, RowFour(8)) 'dha
        KeyboardButton(38, 33, 190, 375, My.Resources.Dantyana, RowFour(9))  'na
        KeyboardButton(38, 33, 190, 495, My.Resources.tru, JRowFour(0)) 'tru
        KeyboardButton(38, 33, 190, 535, My.Resources.dwa, JRowFour(1)) 'dwa
        KeyboardButton(38, 33, 190, 575, My.Resources.ddha, JRowFour(2)) 'ddha
        KeyboardButton(38, 33, 190, 615, My.Resources.dbha, JRowFour(3)) 'dbha
        KeyboardButton(38, 33, 190, 655, My.Resources.dhwa, JRowFour(4)) 'dhwa
        KeyboardButton(38, 33, 190, 695, My.Resources.d_nta, JRowFour(5)) 'nta

        'Row four
        KeyboardButton(38, 33, 230, 15, My.Resources.pa, RowFive(0))
        KeyboardButton(38, 33, 230, 55, My.Resources.Pha, RowFive(1))
        KeyboardButton(38, 33, 230, 95, My.Resources.ba, RowFive(2))
        KeyboardButton(38, 33, 230, 135, My.Resources.Bha, RowFive(3))
        KeyboardButton(38, 33, 230, 175, My.Resources.Ma, RowFive(4))
        KeyboardButton(38, 33, 230, 215, My.Resources.Antasthaja, RowFive(5))
        KeyboardButton(38, 33, 230, 255, My.Resources.Ra, RowFive(6))
        KeyboardButton(38, 33, 230, 295, My.Resources.La, RowFive(7))
        KeyboardButton(38, 33, 230, 335, My.Resources.Waba, RowFive(8))
        KeyboardButton(38, 33, 230, 495, My.Resources.d_nda, JRowFive(0)) 'nda
        KeyboardButton(38, 33, 230, 535, My.Resources.d_ntha, JRowFive(1)) 'ntha
        KeyboardButton(38, 33, 230, 575, My.Resources.ndha, JRowFive(2)) 'ndha
        KeyboardButton(38, 33, 230, 615, My.Resources.nma, JRowFive(3)) 'nma
        KeyboardButton(38, 33, 230, 655, My.Resources.Pta, JRowFive(4)) 'pta
        KeyboardButton(38, 33, 230, 695, My.Resources.pla, JRowFive(5)) 'pla

        'Row five
        KeyboardButton(38, 33, 270, 15, My.Resources.Talabyaxa, RowSix(0))
        KeyboardButton(38, 33, 270, 55, My.Resources.mxa, RowSix(1))
        KeyboardButton(38, 33, 270, 95, My.Resources.Dantyasa, RowSix(2))
        KeyboardButton(38, 33, 270, 135, My.Resources.Ha, RowSix(3))
        KeyboardButton(38, 33, 270, 175, My.Resources.khya, RowSix(4))
        KeyboardButton(38, 33, 270, 215, My.Resources.Doyro, RowSix(5))
        KeyboardButton(38, 33, 270, 255, My.Resources.Dhoiro, RowSix(6))
        KeyboardButton(38, 33, 270, 295, My.Resources.Antasthaya, RowSix(7))
        ' Width 100 rather than 38, so this key covers the slots at 335 and 375 on its row.
        KeyboardButton(100, 33, 270, 335, My.Resources.Joiner, RowSix(8))
        KeyboardButton(38, 33, 270, 495, My.Resources.bda, JRowSix(0)) 'bda
        KeyboardButton(38, 33, 270, 535, My.Resources.bdha, JRowSix(1)) 'bdha
        KeyboardButton(38, 33, 270, 575, My.Resources.mana, JRowSix(2)) 'mana
        KeyboardButton(38, 33, 270, 615, My.Resources.mba, JRowSix(3)) 'mba
        KeyboardButton(38, 33, 270, 655, My.Resources.mbha, JRowSix(4)) 'mbha
        KeyboardButton(38, 33, 270, 695, My.Resources.su, JRowSix(5)) 'su

        'Row six
        KeyboardButton(38, 33, 310, 15, My.Resources.Hachantata, RowSeven(0))
        KeyboardButton(38, 33, 310, 55, My.Resources.Anuswar, RowSeven(1))
        KeyboardButton(38, 33, 310, 95, My.Resources.Bixarga, RowSeven(2))
        KeyboardButton(38, 33, 310, 135, My.Resources.Chandrabindu, RowSeven(3))
        KeyboardButton(38, 33, 310, 175, My.Resources.Dr, RowSeven(4))
        KeyboardButton(38, 33, 310, 215, My.Resources.Swargiya, RowSeven(5))
        KeyboardButton(38, 33, 310, 255, My.Resources.Rakar, RowSeven(6))
        KeyboardButton(38, 33, 310, 295, My.Resources.Jakar, RowSeven(7))
        KeyboardButton(38, 33, 310, 335, My.Resources.Ref, RowSeven(8))
        ' Width 80 spans the slots at 375 and 415.
        KeyboardButton(80, 33, 310, 375, My.Resources.Halanta, RowSeven(9))
        KeyboardButton(38, 33, 310, 495, My.Resources.Shna, JRowSeven(0)) 'shna
        KeyboardButton(38, 33, 310, 535, My.Resources.shwa, JRowSeven(1)) 'shwa
        KeyboardButton(38, 33, 310, 575, My.Resources.Shma, JRowSeven(2)) 'shma
        KeyboardButton(38, 33, 310, 615, My.Resources.Ska, JRowSeven(3)) 'ska
        KeyboardButton(38, 33, 310, 655, My.Resources.Sta, JRowSeven(4)) 'sta
        KeyboardButton(38, 33, 310, 695, My.Resources.Stha, JRowSeven(5)) 'stha

        'Row seven

        KeyboardButton(38, 33, 350, 15, My.Resources.aakar, RowEight(0))
        KeyboardButton(38, 33, 350, 55, My.Resources.ikar, RowEight(1))
        KeyboardButton(38, 33, 350, 95, My.Resources.eekar, RowEight(2))
        KeyboardButton(38, 33, 350, 135, My.Resources.u_kar, RowEight(3))
        KeyboardButton(38, 33, 350, 175, My.Resources.uu_kar, RowEight(4))
        KeyboardButton(38, 33, 350, 215, My.Resources.Rrikar, RowEight(5))
        KeyboardButton(38, 33, 350, 255, My.Resources.ekar, RowEight(6))
        KeyboardButton(38, 33, 350, 295, My.Resources.oi_kar, RowEight(7))
        KeyboardButton(38, 33, 350, 335, My.Resources.ookar, RowEight(8))
        KeyboardButton(38, 33, 350, 375, My.Resources.ow_kar, RowEight(9))
        KeyboardButton(38, 33, 350, 415, My.Resources.dari, RowEight(10))

        KeyboardButton(38, 33, 350, 495, My.Resources.Sna, JRowEight(0)) 'sna
        KeyboardButton(38, 33, 350, 535, My.Resources.Spa, JRowEight(1)) 'spa
        KeyboardButton(38, 33, 350, 575, My.Resources.Spha, JRowEight(2)) 'spha
        KeyboardButton(38, 33, 350, 615, My.Resources.Sma, JRowEight(3)) 'sma
        KeyboardButton(38, 33, 350, 655, My.Resources.d_ska, JRowEight(4)) 'ska
        KeyboardButton(38, 33, 350, 695, My.Resources.d_sta, JRowEight(5)) 'sta

        ' Bottom row keys are wider and abut. Tab at 15 is 60 wide and ends at 75, where Space
        ' starts; Space is 190 wide and ends at 265 for Backspace; Backspace is 100 wide and ends
        ' at 365, where Enter begins.
        KeyboardButton(60, 33, 390, 15, My.Resources.Tab, "{TAB}")
        KeyboardButton(190, 33, 390, 75, My.Resources.Spce, "{SPACE}")
        KeyboardButton(100, 33, 390, 265, My.Resources.Bkspc, "{BACKSPACE}")
        KeyboardButton(90, 33, 390, 365, My.Resources.Enter, "{ENTER}")

        KeyboardButton(38, 33, 390, 495, My.Resources.d_stha, JRowNine(0)) 'stha
        KeyboardButton(38, 33, 390, 535, My.Resources.d_sna, JRowNine(1)) 'sna
        KeyboardButton(38, 33, 390, 575, My.Resources.swa, JRowNine(2)) 'swa
        KeyboardButton(38, 33, 390, 615, My.Resources.d_sma, JRowNine(3)) 'sma
        KeyboardButton(38, 33, 390, 655, My.Resources.hna, JRowNine(4)) 'hna
        KeyboardButton(38, 33, 390, 695, My.Resources.hma, JRowNine(5)) 'hma


    End Sub

    ''' <summary>
    ''' Applies the usual taskbar test to a top-level window handle. The window must be visible and
    ''' have no parent; it must not be a tool window unless owned; and if owned it must carry the
    ''' app-window style. This application's own main window is excluded last.
    ''' </summary>
    Private Function IsActiveWindow(ByVal hWnd As Integer) As Boolean
        Dim HasOwner As Boolean
        Dim ExtStyle As Integer
        ' GetWindow command 4 is GW_OWNER, so a nonzero result means the window has an owner.
        HasOwner = (GetWindow(hWnd, 4) <> 0)
        ExtStyle = GetWindowLong(hWnd, -20)
        If Not (IsWindowVisible(hWnd)) Then
            IsActiveWindow = False
        ElseIf (GetParent(hWnd) <> 0) Then
            IsActiveWindow = False
        ElseIf (((ExtStyle And &H80) <> 0) And Not (HasOwner)) Then
            IsActiveWindow = False
        ElseIf (((ExtStyle And &H40000) = 0) And HasOwner) Then
            IsActiveWindow = False
        Else
            ' The keyboard's own main window is dropped so keys cannot be sent back into it.
            If (System.Diagnostics.Process.GetCurrentProcess.MainWindowHandle) = CType(hWnd, IntPtr) Then
                IsActiveWindow = False
            Else
                IsActiveWindow = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates one clickable Label for a key: Tag holds the text sent when it is clicked, and
    ''' Special chooses which handler gets the click. Every call from AssignKeys leaves Text empty
    ''' and Special False, so each key shows only its image and goes to Key_Click.
    ''' </summary>
    Private Sub KeyboardButton(ByVal Width As Integer, ByVal Height As Integer, ByVal Top As Integer, ByVal Left As Integer, ByRef img As Image, Optional ByVal Tag As String = "", Optional ByVal Text As String = "", Optional ByVal Special As Boolean = False)
        Dim lbl As New Label
        With lbl
            .Size = New System.Drawing.Size(Width, Height)
            .Location = New System.Drawing.Point(Left, Top)
            .Tag = Tag
            .Text = Text
            .Image = img
            If Special Then
                AddHandler lbl.Click, AddressOf Key_Special
            Else
                AddHandler lbl.Click, AddressOf Key_Click
            End If
            ' Labels are added straight to the form's Controls at the given location, with no
            ' container in between.
            Me.Controls.Add(lbl)
        End With
    End Sub

    Private Sub mouseLayoutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AssignKeys()
    End Sub

    Private Sub cboWindows_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWindows.DropDown

        ' Both lists are cleared and refilled together each time the drop-down opens, which keeps
        ' index i of the combo box aligned with index i of Windows.
        Windows.Clear()
        cboWindows.Items.Clear()

        For Each Process As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses

            ' Processes without a main window report handle zero and fail the visibility test.
            ' Windows with an empty title are skipped too, since they would show as blank combo
            ' entries.
            If IsActiveWindow(Process.MainWindowHandle) And Process.MainWindowTitle <> "" Then
                Windows.Add(Process.MainWindowHandle)
                cboWindows.Items.Add(Process.MainWindowTitle)
            End If

        Next

    End Sub

    Private Sub cboWindows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWindows.SelectedIndexChanged
        ' Clearing the items raises this event with no selection, and the check keeps Windows.Item
        ' from being read at index -1 then. Otherwise the boxed IntPtr is read back by the same
        ' index the combo box reports.
        If cboWindows.SelectedItem <> Nothing Then
            Window = Windows.Item(cboWindows.SelectedIndex)
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
