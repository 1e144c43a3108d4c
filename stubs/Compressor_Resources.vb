' Plain stand-in for the main window of the separate compressor resources program.
Namespace Compressor_Resources
    Public Class frmCompressorResourcesMain
        Inherits Form

        Public Sub New()
            Text = "Compressor Resources"
            StartPosition = FormStartPosition.Manual
            Size = New Size(420, 160)
            Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                .Text = "This window stands in for the compressor resources program, which is a separate program not included here."})
        End Sub
    End Class
End Namespace
