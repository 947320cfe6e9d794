<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class phnLayoutForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(620, 400)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Vowels (the sign after a consonant, the letter elsewhere)" & vbCrLf & _
            "a  অ (after a consonant: nothing)   aa  আ া   i  ই ি   ii  ঈ ী   ee  ী (after a consonant)" & vbCrLf & _
            "u  উ ু   uu  ঊ ূ   e  এ ে   o  ও ো   oi  ঐ ৈ   ou  ঔ ৌ   rri  ঋ ৃ" & vbCrLf & _
            "" & vbCrLf & _
            "Consonants" & vbCrLf & _
            "k K  ক    kh  খ    g  গ    gh  ঘ    Ng  ঙ" & vbCrLf & _
            "c C  চ    ch  ছ    j  জ    jh  ঝ    nG  ঞ" & vbCrLf & _
            "T  ট    Th  ঠ    D  ড    Dh  ঢ    N  ণ" & vbCrLf & _
            "t  ত    th  থ    d  দ    dh  ধ    n  ন" & vbCrLf & _
            "p P  প    f F ph  ফ    b B  ব    bh  ভ    m M  ম" & vbCrLf & _
            "z Z  য    y  য় (্য after a consonant)    r  ৰ    l L  ল    v V w W  ৱ" & vbCrLf & _
            "x sh  শ    S  ষ    s  স    h  হ    X  ক্ষ    G  জ্ঞ" & vbCrLf & _
            "R  ড়    Rh  ঢ়    t~  ৎ    ng  ং    H  ঃ" & vbCrLf & _
            "" & vbCrLf & _
            "Joining" & vbCrLf & _
            "Consonant keys typed one after another join where the pair is a conjunct: kk ক্ক, nt ন্ত, st স্ত ..." & vbCrLf & _
            "r before a consonant gives the ref: rk ৰ্ক    a consonant before r gives the ra-phala: kr ক্ৰ" & vbCrLf & _
            "~  ্ (joins the next consonant)    `  ্ shown as it is" & vbCrLf & _
            "" & vbCrLf & _
            "Signs" & vbCrLf & _
            ".  ।    <  ৃ    ^  ঁ    &  °    *  ৺    0-9  ০-৯    Ctrl+Alt+4  ₹" & vbCrLf & _
            "Y, q, Q and J type nothing."
        '
        'phnLayoutForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(620, 400)
        Me.Controls.Add(Me.TextBox1)
        Me.MaximizeBox = False
        Me.Name = "phnLayoutForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rodali : Phonetic layout"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
