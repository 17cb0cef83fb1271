' Asks the user for credentials, fetches their registered item codes and club-membership flag from
' a web service, and then lets them pick which supported plugins to install. CCheck drives the
' dialogs and keeps the outcome in moResult. CWeb turns each asynchronous service call into a
' blocking one by polling a shared CResult until its completion handler sets mbDone.
' GetRegisteredItems must succeed before RegisteredItem, NClubCurrent or GetItemsToInstall give
' useful answers. AddSupportedPlugin calls must come before GetItemsToInstall.
Imports PluginCheck.com.solvara.www.OTWebService

<ComClass("487AC778-F013-4cf9-873F-6FCDE28F2460", "55C52238-FAC1-4411-B271-A3F38A6AC0A9")> _
Public Class CCheck

    ''' <summary>
    ''' Holds the latest registration-list result, with mbNClubCurrent copied in from the
    ''' customer-info call.
    ''' </summary>
    Private moResult As CResult
    ''' <summary>
    ''' Keyed by plugin identifier, so adding the same identifier twice throws.
    ''' </summary>
    Private mcolSupportedItems As New SortedList(Of Integer, String)
    Private mcolItemsToInstall As New SortedList(Of Integer, String)

	''' <summary>
	''' Returns True only when the list call succeeds with a non-null code array and the following
	''' customer-info calls also succeed. sStatus ends up holding the status of the last call made.
	''' </summary>
	Public Function GetRegisteredItems(ByRef sStatus As String) As Boolean

		Dim oResult As New CResult
		Dim oWeb As New CWeb
        Dim oForm As New frmUserID
        Dim sNirvanaID As String = ""
        Dim sNirvanaPW As String = ""
        Dim bOK As Boolean

        If oForm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            oForm.Dispose()
            sStatus = "User cancelled"
            Return False
        End If

        sNirvanaID = oForm.txtNirvanaID.Text.Trim
        sNirvanaPW = oForm.txtPassword.Text.Trim

        oForm.Dispose()

		' A fresh CResult on each attempt keeps codes from an earlier retry from lingering.
		moResult = New CResult
		bOK = oWeb.GetRegList(sNirvanaID, sNirvanaPW, moResult)
		sStatus = moResult.msStatus

        If bOK Then
            ' A successful call that returns no code array is treated as bad credentials.
            If moResult.manItemCodes Is Nothing Then
                ' We need to give the user a chance to change the ID/Password
                If MsgBox("Would you like to retry?", MsgBoxStyle.RetryCancel, "Invalid username or password") = MsgBoxResult.Retry Then
                    ' Retrying recurses: the dialog opens again and the retry's result becomes
                    ' this call's result.
                    Return GetRegisteredItems(sStatus)
                End If
            Else
                ' We then need to run GetCustInfo to get the NClubCurrent and save the information on the class scope.
                bOK = oWeb.GetCustInfo(sNirvanaID, sNirvanaPW, oResult)
                moResult.mbNClubCurrent = oResult.mbNClubCurrent
                sStatus = oResult.msStatus
                Return bOK
            End If
        End If

		' Reached when the list call failed, or when the user declined to retry.
		Return False

	End Function

	Public Function RegisteredItem(ByVal nItemCode As Integer) As Boolean

		' With no successful list, every item counts as unregistered.
		If moResult Is Nothing OrElse moResult.mbOK = False OrElse moResult.manItemCodes Is Nothing Then Return False

		Dim nItem As Integer

		' Depends on GetRegListCompleted having sorted the codes. For codes {3,7,12}, searching 7
		' gives index 1 and so True, while searching 5 gives a negative value and so False.
		nItem = Array.BinarySearch(moResult.manItemCodes, nItemCode)

		If nItem < 0 OrElse nItem >= moResult.manItemCodes.Length Then
			Return False
		Else
			Return True
		End If

	End Function

	Function NClubCurrent() As Boolean
		' Requires GetRegisteredItems to have assigned moResult.
		Return moResult.mbNClubCurrent
	End Function

    Public Function GetItemsToInstall(ByRef sStatus As String) As Boolean

        If moResult.mbOK = False Then Return False

        Dim oForm As New frmSelectPlugins

        ' The form lists only items added through AddSupportedPlugin.
        oForm.Initialize(mcolSupportedItems)

        If oForm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            sStatus = "User cancelled"
            oForm.Dispose()
            Return False
        End If

        ' The form writes the user's choices into mcolItemsToInstall, which NumItemsToInstall and
        ' ItemToInstall then read.
        oForm.GetItemsToInstall(mcolItemsToInstall)
        oForm.Dispose()
        Return True

    End Function

	Public Sub AddSupportedPlugin(ByVal nIdentifier As Integer, ByVal sDescription As String)
		mcolSupportedItems.Add(nIdentifier, sDescription)
	End Sub

	Public Function NumItemsToInstall() As Integer
		Return mcolItemsToInstall.Count
	End Function

	Public Function ItemToInstall(ByVal nIdentifier As Integer) As Boolean
		Return mcolItemsToInstall.ContainsKey(nIdentifier)
	End Function

End Class

''' <summary>
''' One instance is shared by the caller, CWeb and the completion handlers, which get it back
''' through UserState. mbDone ends the wait and mbOK marks success.
''' </summary>
Public Class CResult
    Public mbDone As Boolean = False
    Public mbOK As Boolean = False
    Public msStatus As String = ""
    Public msName As String = ""
    Public masCDKeys() As String = New String() {}
    Public manItemCodes() As Integer = New Integer() {}
    Public mbNClubCurrent As Boolean = False
End Class

Public Class CWeb

    Private Const INI_SECTION_NOTIFICATIONS As String = "MessageCenterNotifications"
    Private Const INI_ITEM_NOTIFY_SUBSCRIPTIONS As String = "NotifyOfSubscriptions"
    Private Const INI_ITEM_NOTIFY_EDUCATION As String = "NotifyOfEducation"
    Private Const INI_ITEM_NOTIFY_OFFERS As String = "NotifyOfOffers"

    Private Const MESSAGE_TYPE_OFFERS As Integer = 1
    Private Const MESSAGE_TYPE_SUBSCRIPTIONS As Integer = 2
    Private Const MESSAGE_TYPE_ADMINISTRATIVE As Integer = 3
    Private Const MESSAGE_TYPE_EDUCATION As Integer = 4

    ''' <summary>
    ''' Seconds allowed for each web call before the wait gives up.
    ''' </summary>
    Private Const TIME_OUT As Integer = 30
    Private Const OT_SITE_KEY As String = "YOUR_SITE_KEY"

    Private moOTWebService As New PluginCheck.com.solvara.www.OTWebService
    ''' <summary>
    ''' The result that WaitForResult is currently polling.
    ''' </summary>
    Private moResult As CResult

    Public Function GetCustInfo(ByVal sNirvanaID As String,
     ByVal sNirvanaPW As String, ByVal oResult As CResult) As Boolean

        Try
            moResult = oResult
            moResult.mbOK = False
            moResult.mbDone = False
            ' The handler is attached only for this call and removed after the wait, so a later
            ' call does not subscribe it a second time.
            AddHandler moOTWebService.GetCustInfoCompleted, AddressOf Me.GetCustInfoCompleted
            ' moResult is passed as the user state so the handler fills in this same object.
            moOTWebService.GetCustInfoAsync(sNirvanaID, sNirvanaPW, 0, "",
              Nothing, OT_SITE_KEY, moResult)
            ' On timeout mbOK stays False, so the method returns False.
            WaitForResult(TimeSpan.FromSeconds(TIME_OUT))
            RemoveHandler moOTWebService.GetCustInfoCompleted, AddressOf Me.GetCustInfoCompleted
            If moResult.mbOK = False Then
                Return False
            End If

            ' The flags are reset so the second wait does not see mbDone left over from the first
            ' call.
            moResult.mbOK = False
            moResult.mbDone = False
            AddHandler moOTWebService.CurrentClubMemberCompleted, AddressOf Me.CurrentClubMemberCompleted
            moOTWebService.CurrentClubMemberAsync(sNirvanaID, sNirvanaPW, OT_SITE_KEY, moResult)
            WaitForResult(TimeSpan.FromSeconds(TIME_OUT))
            RemoveHandler moOTWebService.CurrentClubMemberCompleted, AddressOf Me.CurrentClubMemberCompleted

            Return moResult.mbOK

        Catch ex As Exception
            moResult.msStatus = ex.ToString
            Return False
        End Try

    End Function

    Public Sub GetCustInfoCompleted(ByVal sender As Object,
     ByVal e As PluginCheck.com.solvara.www.GetCustInfoCompletedEventArgs)

        ' On cancellation mbDone is never set, so the wait runs until it times out.
        If e.Cancelled Then Exit Sub

        Dim oResult As CResult

        oResult = CType(e.UserState, CResult)
        If e.Error Is Nothing Then
            oResult.msName = e.sName
            oResult.masCDKeys = e.asCDKeys
            oResult.msStatus = "OK"
            oResult.mbOK = True
        Else
            oResult.msStatus = e.Error.Message
        End If

        ' Set on both success and error so WaitForResult stops polling.
        oResult.mbDone = True

    End Sub

    Public Sub CurrentClubMemberCompleted(ByVal sender As Object,
     ByVal e As PluginCheck.com.solvara.www.CurrentClubMemberCompletedEventArgs)

        If e.Cancelled Then Exit Sub

        Dim oResult As CResult

        oResult = CType(e.UserState, CResult)
        If e.Error Is Nothing Then
            ' The service's Boolean result is the club-membership flag.
            oResult.mbNClubCurrent = e.Result
            oResult.msStatus = "OK"
            oResult.mbOK = True
        Else
            oResult.msStatus = e.Error.Message
        End If

        oResult.mbDone = True

    End Sub

    Public Function GetRegList(ByVal sNirvanaID As String,
     ByVal sNirvanaPW As String, ByVal oResult As CResult) As Boolean

        Try
            moResult = oResult
            moResult.mbOK = False
            moResult.mbDone = False
            AddHandler moOTWebService.GetRegListCompleted, AddressOf Me.GetRegListCompleted
            moOTWebService.GetRegListAsync(sNirvanaID, sNirvanaPW, Nothing, _
              OT_SITE_KEY, moResult)
            WaitForResult(TimeSpan.FromSeconds(TIME_OUT))
            RemoveHandler moOTWebService.GetRegListCompleted, AddressOf Me.GetRegListCompleted
            Return moResult.mbOK
        Catch ex As Exception
            moResult.msStatus = ex.ToString
            Return False
        End Try


    End Function

    Public Sub GetRegListCompleted(ByVal sender As Object, _
      ByVal e As PluginCheck.com.solvara.www.GetRegListCompletedEventArgs)

        If e.Cancelled Then Exit Sub

        Dim oResult As CResult

        oResult = CType(e.UserState, CResult)
        If e.Error Is Nothing Then
            oResult.manItemCodes = e.anItemCodes
            oResult.msStatus = "OK"
            If oResult.manItemCodes IsNot Nothing Then
                ' Sorting here is what allows RegisteredItem to use a binary search.
                Array.Sort(oResult.manItemCodes)
            End If
            oResult.mbOK = True
        Else
            oResult.msStatus = e.Error.Message
        End If

        oResult.mbDone = True

    End Sub

    ''' <summary>
    ''' Polls every 50 ms. DoEvents lets queued messages run, which on a Windows Forms thread is how
    ''' the asynchronous completion events reach the handlers during the wait.
    ''' </summary>
    Private Function WaitForResult(ByVal nTimeout As TimeSpan) As Boolean

        Dim nTimeStart As DateTime

        Try
            nTimeStart = DateTime.Now
            While True
                If moResult.mbDone Then Return True
                ' Gives up once elapsed time passes the limit, for example after 30 seconds with
                ' TIME_OUT.
                If nTimeout < DateTime.Now.Subtract(nTimeStart) Then Return False
                System.Threading.Thread.Sleep(50)
                System.Windows.Forms.Application.DoEvents()
            End While
        Catch ex As Exception
            moResult.msStatus = ex.ToString
            Return False
        End Try

    End Function

End Class
