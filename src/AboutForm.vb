Imports System.IO
Imports System.Reflection

''' <summary>
''' This is the about form.
''' </summary>
Partial Public Class AboutForm

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'laoding information 
        Dim publishDate = File.GetLastWriteTime(System.Reflection.Assembly.GetExecutingAssembly.Location).ToShortDateString
        lblVersion.Text = "Version: " & My.Application.Info.Version.ToString
        ' The publish date is the executing assembly file's last write time, so rebuilding that
        ' file changes it.
        lblPublishDate.Text = "Publish Date: " & publishDate
        lblCopyright.Text = My.Application.Info.Copyright
        ' Reads the version through My.Forms.MainForm, so that form's FirstKernel must be usable.
        lblKernelVers.Text = "Kernel Version: " & My.Forms.MainForm.FirstKernel.KernelVersion()

    End Sub

    ''' <summary>
    ''' One handler covers the picture, every label and the form itself, so a click on any of them
    ''' closes the box.
    ''' </summary>
    Private Sub pbxNORLETEC_logo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles PictureBox1.MouseClick, lblCopyright.MouseClick, lblVersion.MouseClick, lblPublishDate.MouseClick, lblKernelVers.MouseClick, MyBase.MouseClick
        Me.Close()
    End Sub

    Private Sub frmAbout_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Me.Close()
    End Sub


End Class
