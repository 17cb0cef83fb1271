' A stand-in for the OT web service, the maker's sign-in and registration server, which can't be had here.
' It answers the proxy's GetRegList, GetCustInfo and CurrentClubMember calls for the accounts in
' accounts.txt (ID,password,display name). Every account is unpaid: no registered items, no CD keys and no
' club membership; only a test's own call to SetPurchases changes that.
Public Class OTWebServiceStandIn

    Public Const URL As String = "http://localhost:8731/"
    Private Shared ReadOnly NS As XNamespace = "http://www.solvara.com/"
    Private Shared ReadOnly SOAP As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"

    Private moListener As HttpListener
    Private ReadOnly mcolAccounts As New Dictionary(Of String, String())
    Private ReadOnly mcolItemCodes As New Dictionary(Of String, Integer())
    Private ReadOnly mcolClubCurrent As New Dictionary(Of String, Boolean)

    Public Shared Sub Main()
        Dim oStandIn As New OTWebServiceStandIn
        oStandIn.Start()
        Console.WriteLine("OT web service stand-in listening at " & URL)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub New()
        For Each sLine As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.txt"))
            Dim asFields() As String = sLine.Split(","c)
            If asFields.Length = 3 Then mcolAccounts(asFields(0)) = asFields
        Next
    End Sub

    ''' <summary>For tests only: gives an account registered items and club membership.</summary>
    Public Sub SetPurchases(ByVal sID As String, ByVal anItemCodes() As Integer, ByVal bClubCurrent As Boolean)
        mcolItemCodes(sID) = anItemCodes
        mcolClubCurrent(sID) = bClubCurrent
    End Sub

    Public Sub Start()
        moListener = New HttpListener
        moListener.Prefixes.Add(URL)
        moListener.Start()
        Dim oListener As HttpListener = moListener
        Call New Threading.Thread(Sub() Listen(oListener)) With {.IsBackground = True}.Start()
    End Sub

    Public Sub [Stop]()
        moListener.Close()
    End Sub

    Private Sub Listen(ByVal oListener As HttpListener)
        Dim oContext As HttpListenerContext
        Do
            Try
                oContext = oListener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Answer(oContext)
        Loop
    End Sub

    Private Sub Answer(ByVal oContext As HttpListenerContext)
        Dim oCall As XElement = XDocument.Load(oContext.Request.InputStream).Descendants(SOAP + "Body").Elements().First()
        Dim sID As String = oCall.Element(NS + "sNirvanaID").Value
        Dim asAccount() As String = Nothing
        Dim bSignedIn As Boolean = mcolAccounts.TryGetValue(sID, asAccount) AndAlso asAccount(1) = oCall.Element(NS + "sNirvanaPW").Value
        Dim oAnswer As New XElement(NS + (oCall.Name.LocalName & "Response"))

        If oCall.Name = NS + "GetRegList" Then
            ' An unknown ID or wrong password gets no item codes at all.
            Dim anItemCodes() As Integer = Nothing
            If bSignedIn Then
                mcolItemCodes.TryGetValue(sID, anItemCodes)
                oAnswer.Add(New XElement(NS + "anItemCodes", From nCode In If(anItemCodes, {}) Select New XElement(NS + "int", nCode)))
            End If
        ElseIf Not bSignedIn Then
            oContext.Response.StatusCode = 500
            oAnswer = <soap:Fault xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/"><faultcode>soap:Client</faultcode><faultstring>Unknown ID or wrong password</faultstring></soap:Fault>
        ElseIf oCall.Name = NS + "GetCustInfo" Then
            oAnswer.Add(New XElement(NS + "sName", asAccount(2)), New XElement(NS + "asCDKeys"))
        ElseIf oCall.Name = NS + "CurrentClubMember" Then
            oAnswer.Add(New XElement(NS + "CurrentClubMemberResult", mcolClubCurrent.ContainsKey(sID) AndAlso mcolClubCurrent(sID)))
        End If

        Dim abBody() As Byte = Text.Encoding.UTF8.GetBytes(New XElement(SOAP + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SOAP), New XElement(SOAP + "Body", oAnswer)).ToString())
        oContext.Response.ContentType = "text/xml; charset=utf-8"
        oContext.Response.OutputStream.Write(abBody, 0, abBody.Length)
        oContext.Response.Close()
    End Sub

End Class
