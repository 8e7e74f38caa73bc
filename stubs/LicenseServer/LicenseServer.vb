' Stand-in for the licence, activation and registration servers (served through stubs/Web): the
' file that lists the activation addresses, the activation address, which finds no activation code
' (it answers "NOTFOUND"), and the registration service (ELRITROService.Upload), which registers
' nobody (its answer is empty). It holds no licence and makes none.
Public Module LicenseServer
    Public Sub Serve(hosts As Dictionary(Of String, WebStandIn.Answer))
        hosts("files.vendor.example") = Function(method, path, body)
                                            If path = "/TGPBIts/TGPURLs.txt" Then Return Tuple.Create("text/plain", "URL1=https://files.vendor.example/activation" & vbCrLf & "URL2=https://files.vendor.example/confirmation" & vbCrLf)
                                            Return Tuple.Create("text/plain", "NOTFOUND")
                                        End Function
        hosts("registration.service.example") = Function(method, path, body) Tuple.Create("text/xml; charset=utf-8",
            "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<UploadResponse xmlns=""https://service.example/""><UploadResult></UploadResult></UploadResponse></soap:Body></soap:Envelope>")
    End Sub
End Module
