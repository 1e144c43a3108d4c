<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.cmdReject = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.TabStop = False
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(496, 280)
        Me.TextBox1.Text = "LICENCE AGREEMENT" & vbCrLf & vbCrLf & "This program is licensed, not sold. You may install it and use it to evaluate compressor models for your own work. You may not copy, sell, rent or pass on the program, or take it apart." & vbCrLf & vbCrLf & "The program and its results are given as they are, without any warranty. Check every result before you rely on it; the maker is not liable for any loss that comes from using the program."
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Location = New System.Drawing.Point(12, 302)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.TabStop = False
        Me.TextBox2.Size = New System.Drawing.Size(496, 32)
        Me.TextBox2.Text = "Click Accept to accept the licence agreement and go on, or Reject to close the program."
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(316, 340)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(92, 26)
        Me.cmdAccept.Text = "Accept"
        '
        'cmdReject
        '
        Me.cmdReject.Location = New System.Drawing.Point(416, 340)
        Me.cmdReject.Name = "cmdReject"
        Me.cmdReject.Size = New System.Drawing.Size(92, 26)
        Me.cmdReject.Text = "Reject"
        '
        'LicenseForm
        '
        Me.AcceptButton = Me.cmdAccept
        Me.ClientSize = New System.Drawing.Size(520, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdReject)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "LicenseForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence Agreement"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdReject As System.Windows.Forms.Button
End Class
