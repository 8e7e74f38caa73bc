Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports ELRITROConn
Imports System.Web
Imports System.Security.Cryptography
Imports System.Web.Services
Imports System.Text
Imports System.ServiceModel
Imports System.Xml

Public Class ELRITROSubscription

    ''' <summary>
    ''' Two TripleDES providers, each keyed in New from its own constant text through TruncateHash;
    ''' EncryptDocument encrypts only with TripleDesPR.
    ''' </summary>
    Dim TripleDesReg As New TripleDESCryptoServiceProvider
    Dim TripleDesPR As New TripleDESCryptoServiceProvider


    ''' <summary>
    ''' Key bytes are the SHA-1 hash of the Unicode text, resized to KeySize \ 8 bytes. With the
    ''' default 192-bit key that is 24 bytes: the 20 hash bytes plus 4 zero bytes. Both IVs come
    ''' from the same constant input, so the two providers share one fixed 8-byte IV.
    ''' </summary>
    Public Sub New()
        TripleDesReg.Key = TruncateHash("<REGISTRATION_KEY>", TripleDesReg.KeySize \ 8)
        TripleDesReg.IV = TruncateHash("", TripleDesReg.BlockSize \ 8)
        TripleDesPR.Key = TruncateHash("<DOCUMENT_KEY>", TripleDesPR.KeySize \ 8)
        TripleDesPR.IV = TruncateHash("", TripleDesPR.BlockSize \ 8)
    End Sub

    ''' <summary>
    ''' Sends this site's details to the remote CreateCustomer operation as an encrypted XML
    ''' document and stores the returned customer ID in configuration.
    ''' </summary>
    Public Sub CreateSubscriptionCustomer()
        'Connect to GP
        Dim sSQL As New SqlCommand
        Dim response As String = ""
        Dim URL As String = "https://subscription.lanvitix.com/subscriptions.asmx"

        Try
            SConnOpen(False)

            'GlobalConn
            sSQL.Connection = sConn
            ' Returns before any web call is attempted, so nothing is sent and no configuration
            ' changes when offline.
            If CheckForInternetConnection() = False Then
                AdvMessage("You need to be connected to the internet in order to subscribe ", "LanviTix - Subscriptions", 0, 0, "", Nothing, "Normal")
                Exit Sub
            End If

            ' Transport security mode means the endpoint must be reached over HTTPS. Every size
            ' and quota limit is raised to 400,000,000 so large replies are not rejected.
            Dim basicHttpBinding As New BasicHttpBinding
            Dim endpointAddress As New EndpointAddress(URL)


            ''Here we are defining the type of Binding that we are going to use in WCF. 
            basicHttpBinding.Name = "GetPlansSoap"
            basicHttpBinding.AllowCookies = True
            basicHttpBinding.MaxReceivedMessageSize = 400000000
            basicHttpBinding.MaxBufferSize = 400000000
            basicHttpBinding.MaxBufferPoolSize = 400000000
            basicHttpBinding.Security.Mode = BasicHttpSecurityMode.Transport
            'Other properties that I am setting
            basicHttpBinding.ReaderQuotas.MaxDepth = 400000000
            basicHttpBinding.ReaderQuotas.MaxArrayLength = 400000000
            basicHttpBinding.ReaderQuotas.MaxStringContentLength = 400000000

            ' Create the client to consume the WebService
            Dim webSvc As CreateSubscriptionSoapClient = New CreateSubscriptionSoapClient(basicHttpBinding, endpointAddress)
            ' The document is assembled by plain string concatenation, so element names and order
            ' here are what the service receives. Fields without a value are still sent as empty
            ' elements.
            Dim docData As String = ""
            docData = "<ELRITROSubscriptionCustomer>"
            docData = docData & "<SiteID>" & "</SiteID>"
            ' Any '#' is removed and surrounding spaces are trimmed, so " Site#1 " is sent as
            ' "Site1".
            docData = docData & "<SiteName>" & TGP_GlobalSiteName.ToString.Replace("#", "").Trim & "</SiteName>"

            docData = docData & "<CompanyName>" & TGP_GlobalCompanyName & "</CompanyName>"
            docData = docData & "<Address1>" & "</Address1>"
            docData = docData & "<Address2>" & "</Address2>"
            docData = docData & "<City>" & "</City>"
            docData = docData & "<State>" & "</State>"
            docData = docData & "<Zip>" & "</Zip>"
            docData = docData & "<Country>" & "</Country>"
            docData = docData & "<Phone>" & "</Phone>"
            docData = docData & "<FirstName>" & TGP_GlobalUserName & "</FirstName>"
            docData = docData & "<LastName>" & "</LastName>"
            docData = docData & "<eMail>" & TGP_GlobalUserEmail & "</eMail>"
            docData = docData & "<GPNumberofUsers>" & TGP_GlobalNumberOfUsers.ToString & "</GPNumberofUsers>"
            docData = docData & "<GPVersion>" & GetGPVersion() & "</GPVersion>"
            docData = docData & "<GPPartner>" & "</GPPartner>"
            docData = docData & "</ELRITROSubscriptionCustomer>"

            ' The payload goes as Base64 text from EncryptDocument, alongside a fixed "1121"
            ' argument and the format name "XML".
            response = webSvc.CreateCustomer("1121", EncryptDocument(docData.ToString), "XML")
            ' Only replies longer than 6 characters are handled, which also keeps Substring(0, 6)
            ' in range. "ERROR:x" raises a red message, "CUST0001" is saved as the ID, and a reply
            ' such as "ABC123" is ignored silently.
            If response.Length > 6 Then
                If response.ToString.Substring(0, 6) <> "ERROR:" Then
                    elritroSaveConfig("SubscriptionCustomerID", "Subscription", "", response.ToString, False)
                Else
                    AdvMessage("Could not create/update customer:" & response.ToString, "LanviTix - Create Subscription Customer ", 0, 0, "", Color.Red, "Normal")
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a network or service fault, is reported as a message rather
            ' than thrown to the caller.
            AdvMessage("Failed creating subscription Customer: Error " & ex.Message, "Create Subscription Customer", 0, 0, "", Nothing, "Normal")
        End Try
    End Sub

    ''' <summary>
    ''' Posts the same site details to GetPlans and walks the returned XML plan by plan. Values are
    ''' located by child position, not by element name.
    ''' </summary>
    Private Sub GetSubscriptionProducts()
        Dim response As String = ""
        Dim URL As String = "https://subscription.lanvitix.com/subscriptions.asmx"
        Try

            Dim basicHttpBinding As New BasicHttpBinding
            Dim endpointAddress As New EndpointAddress(URL)


            ''Here we are defining the type of Binding that we are going to use in WCF. 
            basicHttpBinding.Name = "GetPlansSoap"
            basicHttpBinding.AllowCookies = True
            basicHttpBinding.MaxReceivedMessageSize = 400000000
            basicHttpBinding.MaxBufferSize = 400000000
            basicHttpBinding.MaxBufferPoolSize = 400000000
            basicHttpBinding.Security.Mode = BasicHttpSecurityMode.Transport
            'Other properties that I am setting
            basicHttpBinding.ReaderQuotas.MaxDepth = 400000000
            basicHttpBinding.ReaderQuotas.MaxArrayLength = 400000000
            basicHttpBinding.ReaderQuotas.MaxStringContentLength = 400000000

            ' Create the client to consume the WebService
            Dim webSvc As CreateSubscriptionSoapClient = New CreateSubscriptionSoapClient(basicHttpBinding, endpointAddress)
            Dim docData As String = ""
            ' A shorter request than the customer one, with no contact fields.
            docData = "<ELRITROGetPlans>"
            docData = docData & "<SiteID>" & ("") & "</SiteID>"
            docData = docData & "<SiteName>" & TGP_GlobalSiteName.Replace("#", "").Trim & "</SiteName>"
            docData = docData & "<CompanyName>" & TGP_GlobalCompanyName & "</CompanyName>"
            docData = docData & "<GPNumberofUsers>" & TGP_GlobalNumberOfUsers.ToString & "</GPNumberofUsers>"
            docData = docData & "<GPVersion>" & GetGPVersion() & "</GPVersion>"
            docData = docData & "</ELRITROGetPlans>"

            response = webSvc.GetPlans("1121", EncryptDocument(docData.ToString), "XML")

            Dim xmlDoc As New XmlDocument
            ' A reply that is not well-formed XML, such as an "ERROR:" string, throws here and
            ' ends in the catch block below.
            xmlDoc.LoadXml(response.ToString)

            ' Visits each direct child element of the root, one per plan.
            For Each ItemNode As XmlNode In xmlDoc.DocumentElement.SelectNodes("*")
                'Status
                If ItemNode.ChildNodes.Item(3).InnerText = "active" Then
                    ' These checks only confirm that children exist, not how many. A node with
                    ' fewer children than the indexes used below throws
                    ' ArgumentOutOfRangeException, which ends the whole loop through the catch
                    ' block.
                    If ItemNode.ChildNodes(14).HasChildNodes Then
                        If ItemNode.ChildNodes(14).ChildNodes(0).HasChildNodes Then
                            If ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(8).HasChildNodes Then
                                If ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(8).ChildNodes(0).HasChildNodes Then

                                    ' Name, id and subscription ID sit under children 1, 0 and 2
                                    ' of the first entry in child 14. Price is nested two levels
                                    ' under that entry's child 8.
                                    Dim P13Monthly_ProductName As String = ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
                                    Dim P13Monthly_id As String = ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
                                    Dim P13Monthly_SubscriptionID As String = ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
                                    Dim P13Monthly_Price As String = ItemNode.ChildNodes(14).ChildNodes(0).ChildNodes(8).ChildNodes(0).ChildNodes(0).InnerText

                                End If
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            AdvMessage("Could not download Subscription Products: " & ex.Message, "LanviTix - Subscriptions", 0, 0, "", Nothing, "Normal")

        End Try

    End Sub
    ''' <summary>
    ''' Converts the text to UTF-16 bytes, encrypts them with 3DES in TripleDesPR's default mode,
    ''' and returns Base64. On an exception the error is logged and the Base64 of whatever bytes
    ''' reached the stream is returned, which may be an empty string.
    ''' </summary>
    Private Function EncryptDocument(ByVal Document As String) As String
        Dim mStream As New MemoryStream
        Try

            Dim inData() As Byte = Encoding.Unicode.GetBytes(Document)
            ' Create Crypto Stream that transforms the memory stream using 3DES.
            Dim cStream As New CryptoStream(mStream, TripleDesPR.CreateEncryptor(), CryptoStreamMode.Write)
            ' Write the content to Crypto Stream in encrypted form.
            cStream.Write(inData, 0, inData.Length)
            ' Writes the final padded block. Without it the last partial block would never reach
            ' mStream.
            cStream.FlushFinalBlock()
        Catch ex As Exception
            AdvLogging("Error", "EncryptDocument", "", ex.Message)
        End Try
        ' Base64 lets the binary ciphertext travel as a SOAP string argument.
        Return Convert.ToBase64String(mStream.ToArray)
    End Function

    ''' <summary>
    ''' Derives fixed-length key material from text. The same input always yields the same bytes, so
    ''' the key is reproducible across runs.
    ''' </summary>
    Friend Shared Function TruncateHash(
  ByVal key As String,
  ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key.
        Dim keyBytes() As Byte =
            System.Text.Encoding.Unicode.GetBytes(key)
        ' SHA-1 always produces 20 bytes. The resize that follows keeps them in place, so a length
        ' of 24 adds 4 zero bytes and a length of 8 keeps the first 8 bytes.
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash.
        ReDim Preserve hash(length - 1)
        ' The returned array has exactly length bytes, matching what the Key and IV setters
        ' expect.
        Return hash
    End Function


End Class
