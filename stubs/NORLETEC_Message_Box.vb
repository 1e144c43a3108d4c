' Small working replacement for the message-box library: shows the framework's MsgBox.
Namespace NORLETEC_Message_Box
    Public Class NORLETECMsgBox
        ' buttons is a MsgBoxStyle value; MsgBox keeps its own button captions and shows no image.
        Public Function Display(ByVal message As String, ByVal buttons As Integer, ByVal title As String, ByVal button1 As String, ByVal button2 As String,
                                Optional ByVal button3 As String = "", Optional ByVal logo As Image = Nothing, Optional ByVal extra As Object = Nothing) As MsgBoxResult
            Return MsgBox(message, CType(buttons, MsgBoxStyle), title)
        End Function
    End Class
End Namespace
