Imports App2
Imports RenleTro.CabineTRACK

Public Class PasswordTests

    ''' <summary>
    ''' Answers frmEnterPassword with the typed text and either OK or Cancel, and collects any
    ''' message box. It then returns CheckPassword's verdict against the encrypted stored password.
    ''' </summary>
    Private Shared Function Check(typed As String, ok As Boolean, messages As List(Of String)) As Boolean
        Using dialog = Stations.OnDialog(Of frmEnterPassword)(Sub(form)
                                                                 form.Controls("PasswordTextBox").Text = typed
                                                                 form.DialogResult = If(ok, DialogResult.OK, DialogResult.Cancel)
                                                             End Sub),
              dismiss = Stations.DismissMessages(messages)
            Return [Shared].CheckPassword(RenleTro.CabineTRACK.Omega.Encryption.Encrypt("DEFAULT_PASSWORD_PLACEHOLDER"))
        End Using
    End Function

    <Fact>
    Public Sub ConfigPasswordIsCheckedAgainstTheStoredOne()
        Dim messages As New List(Of String)
        Assert.True(Check("DEFAULT_PASSWORD_PLACEHOLDER", True, messages))
        Assert.Empty(messages)
        Assert.False(Check("default_password_placeholder", True, messages))
        ' A case change is enough to fail. Exactly one message must appear, with caption "Error",
        ' which is the last part of the collected text.
        Assert.EndsWith("|Error", Assert.Single(messages))
        Assert.False(Check("DEFAULT_PASSWORD_PLACEHOLDER", False, messages))
        ' Cancel gives False without adding a second message.
        Assert.Single(messages)
    End Sub

End Class
