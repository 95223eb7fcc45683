Namespace MeControl.FNGeneralFunctions
''' <summary>
''' Texts of the dialogs, read by key from Me_QueryMessage.resx. An unknown key gives "". With
''' bNormalize the two characters \n become line breaks, as NormalizeMessage does.
''' </summary>
Public Class Me_QueryMessage
    Private Shared ReadOnly _Messages As New Resources.ResourceManager(GetType(Me_QueryMessage))

    Public Shared Function MeQueryMessage_RetryMessage(sKey As String, bNormalize As Boolean) As String
        Dim sMessage As String = If(_Messages.GetString(sKey), "")
        If bNormalize Then sMessage = Me_Utilities.NormalizeMessage(sMessage)
        Return sMessage
    End Function
End Class
End Namespace
