'The proxy of the OT web service, written as a web reference makes one.
Namespace com.solvara.www

    <WebServiceBinding(Name:="OTWebServiceSoap", [Namespace]:="http://www.solvara.com/")> _
    Partial Public Class OTWebService
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Callbacks handed to InvokeAsync, one per operation; each stays Nothing until the first
        ''' async call of its operation creates it, and later calls reuse that delegate.
        ''' </summary>
        Private GetRegListOperationCompleted As SendOrPostCallback
        Private GetCustInfoOperationCompleted As SendOrPostCallback
        Private CurrentClubMemberOperationCompleted As SendOrPostCallback

        Public Sub New()
            MyBase.New()
            ' The endpoint comes from the application settings, so each new proxy targets whatever
            ' address the setting holds when it is created.
            Me.Url = My.MySettings.Default.PluginCheck_com_solvara_www_OTWebService
        End Sub

        ''' <summary>
        ''' Raised from the completion callbacks below once an async call finishes, with the result,
        ''' error or cancellation packed into the matching EventArgs.
        ''' </summary>
        Public Event GetRegListCompleted As GetRegListCompletedEventHandler
        Public Event GetCustInfoCompleted As GetCustInfoCompletedEventHandler
        Public Event CurrentClubMemberCompleted As CurrentClubMemberCompletedEventHandler

        <SoapDocumentMethod("http://www.solvara.com/GetRegList")> _
        Public Sub GetRegList(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByRef anItemCodes() As Integer, ByVal sSiteKey As String)
            ' Invoke sends the SOAP request and blocks until the reply; its result array holds the
            ' out and ByRef values in declaration order, so here it has only the item-code array.
            ' A SOAP fault or transport failure comes out of this line as an exception.
            Dim results() As Object = Me.Invoke("GetRegList", New Object() {sNirvanaID, sNirvanaPW, anItemCodes, sSiteKey})
            ' Overwrites the caller's array with the server's list; because the parameter is
            ' ByRef, the array passed in was also sent in the request.
            anItemCodes = CType(results(0), Integer())
        End Sub

        Public Sub GetRegListAsync(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByVal anItemCodes() As Integer, ByVal sSiteKey As String, ByVal userState As Object)
            ' The completion callback is created lazily and cached in its field before
            ' InvokeAsync, which calls it when the reply or error arrives.
            If Me.GetRegListOperationCompleted Is Nothing Then Me.GetRegListOperationCompleted = AddressOf Me.OnGetRegListOperationCompleted
            Me.InvokeAsync("GetRegList", New Object() {sNirvanaID, sNirvanaPW, anItemCodes, sSiteKey}, Me.GetRegListOperationCompleted, userState)
        End Sub

        Private Sub OnGetRegListOperationCompleted(ByVal arg As Object)
            ' arg is the InvokeCompletedEventArgs built by InvokeAsync; its Results has the same
            ' layout as the synchronous result array.
            Dim invokeArgs As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent GetRegListCompleted(Me, New GetRegListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub

        <SoapDocumentMethod("http://www.solvara.com/GetCustInfo")> _
        Public Sub GetCustInfo(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByVal nCustID As Integer, ByRef sName As String, ByRef asCDKeys() As String, ByVal sSiteKey As String)
            ' sName and asCDKeys are ByRef, so the reply's result array holds them as results(0)
            ' and results(1) in parameter order, and both caller variables are overwritten.
            Dim results() As Object = Me.Invoke("GetCustInfo", New Object() {sNirvanaID, sNirvanaPW, nCustID, sName, asCDKeys, sSiteKey})
            sName = CType(results(0), String)
            asCDKeys = CType(results(1), String())
        End Sub

        Public Sub GetCustInfoAsync(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByVal nCustID As Integer, ByVal sName As String, ByVal asCDKeys() As String, ByVal sSiteKey As String, ByVal userState As Object)
            ' Same lazy callback pattern as GetRegListAsync; sName and asCDKeys only go out as
            ' inputs, and the replies reach the caller through the event args.
            If Me.GetCustInfoOperationCompleted Is Nothing Then Me.GetCustInfoOperationCompleted = AddressOf Me.OnGetCustInfoOperationCompleted
            Me.InvokeAsync("GetCustInfo", New Object() {sNirvanaID, sNirvanaPW, nCustID, sName, asCDKeys, sSiteKey}, Me.GetCustInfoOperationCompleted, userState)
        End Sub

        Private Sub OnGetCustInfoOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent GetCustInfoCompleted(Me, New GetCustInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub

        <SoapDocumentMethod("http://www.solvara.com/CurrentClubMember")> _
        Public Function CurrentClubMember(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByVal sSiteKey As String) As Boolean
            Dim results() As Object = Me.Invoke("CurrentClubMember", New Object() {sNirvanaID, sNirvanaPW, sSiteKey})
            ' The Boolean return value is the only result, so it sits at results(0).
            Return CType(results(0), Boolean)
        End Function

        Public Sub CurrentClubMemberAsync(ByVal sNirvanaID As String, ByVal sNirvanaPW As String, ByVal sSiteKey As String, ByVal userState As Object)
            If Me.CurrentClubMemberOperationCompleted Is Nothing Then Me.CurrentClubMemberOperationCompleted = AddressOf Me.OnCurrentClubMemberOperationCompleted
            Me.InvokeAsync("CurrentClubMember", New Object() {sNirvanaID, sNirvanaPW, sSiteKey}, Me.CurrentClubMemberOperationCompleted, userState)
        End Sub

        Private Sub OnCurrentClubMemberOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent CurrentClubMemberCompleted(Me, New CurrentClubMemberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
    End Class

    ''' <summary>
    ''' Handler signatures for the three completion events; sender is the proxy that raised the
    ''' event.
    ''' </summary>
    Public Delegate Sub GetRegListCompletedEventHandler(ByVal sender As Object, ByVal e As GetRegListCompletedEventArgs)
    Public Delegate Sub GetCustInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustInfoCompletedEventArgs)
    Public Delegate Sub CurrentClubMemberCompletedEventHandler(ByVal sender As Object, ByVal e As CurrentClubMemberCompletedEventArgs)

    Public Class GetRegListCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Reply values in the same order as the synchronous result array, read only through the
        ''' properties, which check for an error first.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property anItemCodes() As Integer()
            Get
                ' Throws instead of returning values that may not exist: a
                ' TargetInvocationException wrapping Error when the call failed, or
                ' InvalidOperationException when it was cancelled.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class GetCustInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property sName() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Index 0 is the name and index 1 the key array, matching the ByRef order of
                ' GetCustInfo.
                Return CType(Me.results(0), String)
            End Get
        End Property

        Public ReadOnly Property asCDKeys() As String()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(1), String())
            End Get
        End Property
    End Class

    Public Class CurrentClubMemberCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class
End Namespace
