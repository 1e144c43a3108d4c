' Plain stand-in for the automatic update client: it holds the designer's settings and, when its
' menu item is clicked, looks for a newer version in the local folder named by the .config
' setting UpdateFolder (a file version.txt); it never uses the network and installs nothing.
Namespace wyDay.Controls
    Public Enum UpdateType
        Automatic
        DoNothing
    End Enum

    Public Class BeforeArgs
        Inherits EventArgs
    End Class

    Public Class AutomaticUpdater
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private _item As ToolStripItem
        Private _cancelled As Boolean

        Public Event BeforeInstalling(ByVal sender As Object, ByVal e As BeforeArgs)

        Public ReadOnly Property ClosingForInstall As Boolean
        Public Property UpdateType As UpdateType
        Public Property ContainerForm As Form
        ''' <summary>
        ''' UpdateType, DaysBetweenChecks and WaitBeforeCheckSecs are only stored here, so this stub
        ''' never checks on its own. The wyDay AutomaticUpdater, by contrast, checks in the
        ''' background after waiting WaitBeforeCheckSecs and then again every DaysBetweenChecks
        ''' days.
        ''' </summary>
        Public Property DaysBetweenChecks As Integer
        Public Property WaitBeforeCheckSecs As Integer
        Public Property wyUpdateCommandline As String

        Public Sub New()
            Visible = False
        End Sub

        Public Property ToolStripItem As ToolStripItem
            Get
                Return _item
            End Get
            Set(ByVal value As ToolStripItem)
                If _item IsNot Nothing Then RemoveHandler _item.Click, AddressOf CheckForUpdate
                _item = value
                If value IsNot Nothing Then AddHandler value.Click, AddressOf CheckForUpdate
            End Set
        End Property

        ' Called from a BeforeInstalling handler to stop the install.
        Public Sub Cancel()
            _cancelled = True
        End Sub

        Private Sub CheckForUpdate(ByVal sender As Object, ByVal e As EventArgs)
            Dim folder As String = Configuration.ConfigurationManager.AppSettings("UpdateFolder")
            Dim versionFile As String = If(String.IsNullOrEmpty(folder), "", IO.Path.Combine(folder, "version.txt"))
            Dim program = If(ContainerForm IsNot Nothing, ContainerForm.GetType().Assembly, Reflection.Assembly.GetEntryAssembly())
            Dim available As Version = Nothing
            If versionFile <> "" AndAlso IO.File.Exists(versionFile) AndAlso Version.TryParse(IO.File.ReadAllText(versionFile).Trim(), available) _
                    AndAlso available > program.GetName().Version Then
                _cancelled = False
                RaiseEvent BeforeInstalling(Me, New BeforeArgs)
                If _cancelled Then Return
                _ClosingForInstall = True
                If ContainerForm IsNot Nothing Then ContainerForm.Close()
            Else
                MsgBox("No update is available.", MsgBoxStyle.Information, "Updates")
            End If
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
