Friend Class ErrorControl
    ''' <summary>
    ''' Shows the message to the user.
    ''' </summary>
    Friend Shared Sub EchoMsg(ByVal msg As String)
        MsgBox(msg)
    End Sub
End Class
