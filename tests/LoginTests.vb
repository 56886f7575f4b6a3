' The start: userlogin is the program's main form, and a login opens the main menu.
<Order(0)>
Public Class LoginTests

    ''' <summary>
    ''' The form is shown and messages are pumped with DoEvents so that its load handling fills the
    ''' version label before the label is read.
    ''' </summary>
    <Test> Public Sub LoginRefusesAWrongPasswordThenOpensTheMenu()
        Dim login = AppForm("userlogin")
        login.Show()
        Application.DoEvents()
        Assert.That(Ctl(login, "vername").Text, Does.Contain("1.0.0.0"))

        ' Dialogs.Start collects message-box text from here on, so the refusal message can be
        ' checked; collection stops once the second login has gone through.
        Dialogs.Start()
        Ctl(login, "userid").Text = "admin"
        Ctl(login, "usercode").Text = "wrong"
        Click(login, "OK")
        Assert.That(Dialogs.Seen, Has.Some.Contains("無此使用者或密碼有誤"))
        Assert.That(IsOpen("tmenu"), [Is].False)

        ' After a failed attempt the user id box is expected to be cleared, so both fields are
        ' typed again before the second try.
        Assert.That(Ctl(login, "userid").Text, [Is].Empty)
        Ctl(login, "userid").Text = "admin"
        Ctl(login, "usercode").Text = "1234"
        Click(login, "OK")
        Dialogs.Stop()
        Assert.That(IsOpen("tmenu"), [Is].True)
        ' A good login hides the login form instead of closing it.
        Assert.That(login.Visible, [Is].False)
    End Sub
End Class
