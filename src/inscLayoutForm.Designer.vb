<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class inscLayoutForm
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
        Me.TextBox1.Size = New System.Drawing.Size(520, 300)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Letters" & vbCrLf & _
            "q ৌ   w ৈ   e া   r ী   t ূ   y ব   u হ   i গ   o দ   p জ" & vbCrLf & _
            "a ো   s ে   d ্ (dd ্ shown as it is)   f ি   g ু   h প   j ৰ   k ক   l ত" & vbCrLf & _
            "z ৎ   x ং   c ম   v ন   b ৱ   n ল   m স" & vbCrLf & _
            "Q ঔ   W ঐ   E আ   R ঈ   T ঊ   Y ভ   U ঙ   I ঘ   O ধ   P ঝ" & vbCrLf & _
            "A ও   S এ   D অ   F ই   G উ   H ফ   K খ   L থ" & vbCrLf & _
            "X ঁ   C ণ   V ৺   M শ    (B, N, J and Z type nothing)" & vbCrLf & _
            "" & vbCrLf & _
            "Punctuation" & vbCrLf & _
            "[ ড   { ঢ   [] ড়   {] ঢ়   ] ়   } ঞ   ' ট   "" ঠ   ; চ   : ছ" & vbCrLf & _
            "/ য়   ? য   \ ?   = ৃ   + ঋ   _ ঃ   > ।   < ষ   ` ॥   | °" & vbCrLf & _
            "" & vbCrLf & _
            "Digit keys" & vbCrLf & _
            "0-9 ০-৯   # ্ৰ   $ ৰ্   % জ্ঞ   ^ ত্ৰ   & ক্ষ   * শ্ৰ   Ctrl+Alt+4 ₹"
        '
        'inscLayoutForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(520, 300)
        Me.Controls.Add(Me.TextBox1)
        Me.MaximizeBox = False
        Me.Name = "inscLayoutForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rodali : Inscript layout"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
