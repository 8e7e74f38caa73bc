' Stand-in for the billing (subscription) service, subscriptions.asmx (served through stubs/Web). It
' keeps the customers it creates, and no customer has a paid subscription. CreateCustomer answers a
' new customer ID, or "ERROR:" for a customer document it has already seen.
Public Module Billing
    Public Sub Serve(hosts As Dictionary(Of String, WebStandIn.Answer))
        Dim Customers As New List(Of String)
        hosts("subscription.lanvitix.com") = Function(method, path, body)
                                                 If method <> "POST" Then Return Tuple.Create("text/html", "<html><body>subscriptions</body></html>")
                                                 Dim doc As String = XDocument.Parse(body).Descendants().First(Function(x) x.Name.LocalName = "Document").Value
                                                 Dim answer As String
                                                 SyncLock Customers
                                                     answer = If(Customers.Contains(doc), "ERROR: customer exists", "cus_" & (Customers.Count + 1).ToString("000000"))
                                                     Customers.Add(doc)
                                                 End SyncLock
                                                 Return Tuple.Create("text/xml; charset=utf-8",
                                                     "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><CreateCustomerResponse xmlns=""https://lanvitix.net/"">" &
                                                     "<CreateCustomerResult>" & answer & "</CreateCustomerResult></CreateCustomerResponse></s:Body></s:Envelope>")
                                             End Function
    End Sub
End Module
