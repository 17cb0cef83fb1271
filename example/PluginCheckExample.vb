' Does an installer's part: offers the plugins given as id=description, signs in and prints the pick.
Module PluginCheckExample

    <STAThread()> _
    Sub Main(ByVal asArgs() As String)

        Dim oCheck As New PluginCheck.CCheck
        Dim colIdentifiers As New List(Of Integer)
        Dim sStatus As String = ""
        Dim bOK As Boolean

        For Each sArg As String In asArgs
            ' Each argument is split at '=', so "7=Reverb" gives id 7 and description "Reverb".
            Dim asParts() As String = sArg.Split("="c)
            ' The ids are kept in argument order so both printing loops below can query CCheck for
            ' each one.
            colIdentifiers.Add(CInt(asParts(0)))
            oCheck.AddSupportedPlugin(CInt(asParts(0)), asParts(1))
        Next

        bOK = oCheck.GetRegisteredItems(sStatus)
        Console.WriteLine("GetRegisteredItems: {0} ({1})", bOK, sStatus)
        ' Returns before any registered-item query or plugin pick when GetRegisteredItems reports
        ' failure; sStatus then holds the reason printed above.
        If Not bOK Then Return

        For Each nIdentifier As Integer In colIdentifiers
            Console.WriteLine("RegisteredItem({0}): {1}", nIdentifier, oCheck.RegisteredItem(nIdentifier))
        Next
        Console.WriteLine("NClubCurrent: {0}", oCheck.NClubCurrent())

        ' The same sStatus variable is reused, so it now shows this call's outcome.
        bOK = oCheck.GetItemsToInstall(sStatus)
        Console.WriteLine("GetItemsToInstall: {0} ({1})", bOK, sStatus)
        Console.WriteLine("NumItemsToInstall: {0}", oCheck.NumItemsToInstall())
        For Each nIdentifier As Integer In colIdentifiers
            Console.WriteLine("ItemToInstall({0}): {1}", nIdentifier, oCheck.ItemToInstall(nIdentifier))
        Next

    End Sub

End Module
