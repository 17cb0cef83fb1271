' Goes through CCheck as the example does, with the OT web service stand-in hosted here. A timer made on
' the test's thread runs inside each dialog's message loop and answers the dialog, as a user would.
Public Class CCheckTests

    ''' <summary>
    ''' Created once for the class through StartStandIn, so every test shares one listening server
    ''' and its SetPurchases data; values set for an account by one test stay until another test
    ''' sets them again.
    ''' </summary>
    Private Shared ReadOnly moStandIn As OTWebService.OTWebServiceStandIn = StartStandIn()

    Private Shared Function StartStandIn() As OTWebService.OTWebServiceStandIn
        Dim oStandIn As New OTWebService.OTWebServiceStandIn
        oStandIn.Start()
        Return oStandIn
    End Function

    ' Answers the next open form whose title is sTitle.
    Private Shared Sub Answer(ByVal sTitle As String, ByVal oAction As Action(Of Form))
        ' A WinForms Timer ticks on its creating thread only while that thread pumps messages, so
        ' it fires inside the modal dialog opened by the CCheck call made right after Answer,
        ' polling every 100 ms.
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    Dim oForm As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = sTitle AndAlso f.Visible)
                                    If oForm Is Nothing Then Return
                                    ' Disposing stops the timer before acting, so the action runs
                                    ' once even if the form stays open across later ticks.
                                    oTimer.Dispose()
                                    oAction(oForm)
                                End Sub
        oTimer.Start()
    End Sub

    Private Shared Function SignIn(ByVal oCheck As PluginCheck.CCheck, ByVal sID As String, ByVal sPassword As String, ByRef sStatus As String) As Boolean
        ' Answer must be queued before GetRegisteredItems, because that call blocks in the sign-in
        ' dialog until the timer fills it in and accepts it.
        Answer("Sign In", Sub(oForm)
                              oForm.Controls("txtNirvanaID").Text = sID
                              oForm.Controls("txtPassword").Text = sPassword
                              oForm.AcceptButton.PerformClick()
                          End Sub)
        Return oCheck.GetRegisteredItems(sStatus)
    End Function

    <Fact>
    Public Sub SignInReadsRegisteredItems()
        Dim oCheck As New PluginCheck.CCheck
        Dim sStatus As String = ""
        ' Codes given out of order (30, 10, 20) still each read as registered, and 15, not in the
        ' list, reads False.
        moStandIn.SetPurchases("jsmith", {30, 10, 20}, False)

        Assert.True(SignIn(oCheck, "jsmith", "opensesame", sStatus))
        Assert.Equal("OK", sStatus)
        Assert.True(oCheck.RegisteredItem(10) AndAlso oCheck.RegisteredItem(20) AndAlso oCheck.RegisteredItem(30))
        Assert.False(oCheck.RegisteredItem(15))
    End Sub

    <Fact>
    Public Sub ClubMembershipIsReadForEachAccount()
        Dim oPaid As New PluginCheck.CCheck
        Dim oUnpaid As New PluginCheck.CCheck
        ' Only this account is given club membership through SetPurchases, so the second sign-in
        ' below reads False.
        moStandIn.SetPurchases("jsmith", {}, True)

        Assert.True(SignIn(oPaid, "jsmith", "opensesame", ""))
        Assert.True(oPaid.NClubCurrent())
        Assert.True(SignIn(oUnpaid, "rlee", "letmein", ""))
        Assert.False(oUnpaid.NClubCurrent())
    End Sub

    <Fact>
    Public Sub PickOfPluginsIsHandedBack()
        Dim oCheck As New PluginCheck.CCheck
        Dim asListed() As String = Nothing
        Dim bAllChecked As Boolean
        oCheck.AddSupportedPlugin(1, "beta")
        oCheck.AddSupportedPlugin(2, "Alpha")
        oCheck.AddSupportedPlugin(3, "Gamma")
        Assert.True(SignIn(oCheck, "rlee", "letmein", ""))

        Answer("Plugin Selection", Sub(oForm)
                                       ' Ordering by Top gives the on-screen order, which the
                                       ' assert expects sorted without regard to case: Alpha,
                                       ' beta, Gamma rather than adding order or ordinal order.
                                       Dim colBoxes = oForm.Controls("pnlPlugins").Controls.OfType(Of CheckBox)().OrderBy(Function(c) c.Top).ToList()
                                       asListed = colBoxes.Select(Function(c) c.Text).ToArray()
                                       bAllChecked = colBoxes.All(Function(c) c.Checked)
                                       ' Unticking plugin 1 leaves 2 and 3, so NumItemsToInstall
                                       ' is 2 and ItemToInstall(1) is False.
                                       colBoxes.First(Function(c) c.Text = "beta").Checked = False
                                       oForm.AcceptButton.PerformClick()
                                   End Sub)
        Assert.True(oCheck.GetItemsToInstall(""))

        Assert.Equal({"Alpha", "beta", "Gamma"}, asListed)
        Assert.True(bAllChecked)
        Assert.Equal(2, oCheck.NumItemsToInstall())
        Assert.False(oCheck.ItemToInstall(1))
        Assert.True(oCheck.ItemToInstall(2) AndAlso oCheck.ItemToInstall(3))
    End Sub

    <Fact>
    Public Sub CancelledOrFailedSignInReturnsFalse()
        Dim oCheck As New PluginCheck.CCheck
        Dim sStatus As String = ""
        Dim bRetryOffered As Boolean

        Answer("Sign In", Sub(oForm) oForm.CancelButton.PerformClick())
        Assert.False(oCheck.GetRegisteredItems(sStatus))
        Assert.Equal("User cancelled", sStatus)

        ' A wrong password opens a dialog titled with the error; cancelling it ends sign-in with
        ' False, and bRetryOffered shows the dialog appeared.
        Answer("Invalid username or password", Sub(oForm)
                                                   bRetryOffered = True
                                                   oForm.CancelButton.PerformClick()
                                               End Sub)
        Assert.False(SignIn(oCheck, "jsmith", "wrong", sStatus))
        Assert.True(bRetryOffered)
    End Sub

    <Fact>
    Public Sub CancelledPluginPickReturnsFalse()
        Dim oCheck As New PluginCheck.CCheck
        Dim sStatus As String = ""
        oCheck.AddSupportedPlugin(1, "beta")
        Assert.True(SignIn(oCheck, "rlee", "letmein", sStatus))

        Answer("Plugin Selection", Sub(oForm) oForm.CancelButton.PerformClick())
        Assert.False(oCheck.GetItemsToInstall(sStatus))
        Assert.Equal("User cancelled", sStatus)
    End Sub

    <Fact>
    Public Sub UnreachableWebServiceFailsWithTheError()
        Dim oResult As New PluginCheck.CResult
        ' Stopping the shared server makes the call fail; the Finally restarts it so later tests
        ' still reach it.
        moStandIn.Stop()
        Try
            Assert.False(New PluginCheck.CWeb().GetRegList("jsmith", "opensesame", oResult))
            Assert.NotEqual("", oResult.msStatus)
        Finally
            moStandIn.Start()
        End Try
    End Sub

End Class
