' Stand-in for the two SOAP 1.1 services the program calls, which can't be had here. It listens on
' the port given on its command line, for callers on this machine only, and answers by path:
' - .../ChangePharmacy.asmx: a working replacement of the pharmacy service. Its pharmacies and
'   orders come from Pharmacies.xml beside it; changes last while it runs.
' - .../unlockservice.asmx: a plain stand-in for the licensing server. checkLicense always refuses,
'   with a date in the past.
' With http_proxy pointing at it, the licence call's fixed address reaches it too.
Public Module ServiceStandIn

    Private Const SOAP_NS As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const PHARMACY_NS As String = "http://tempuri.org/OnlinePharmacy/ChangePharmacy"
    Private Const LICENSE_NS As String = "http://tempuri.org/swlicensing/UnlockService"
    Private m_oData As DataSet

    Sub Main(ByVal args() As String)
        Serve(CInt(args(0)))
        Console.WriteLine("Services answering on port " & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Loads the data and answers calls on a background thread.</summary>
    Public Sub Serve(ByVal nPort As Integer)
        m_oData = New DataSet()
        m_oData.ReadXml(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pharmacies.xml"))
        ' Mono's HttpListener takes proxy-form requests (POST http://host/path) only under a
        ' wildcard prefix, which listens on every address; Answer serves loopback callers alone.
        Dim oListener As New HttpListener()
        oListener.Prefixes.Add("http://*:" & nPort & "/")
        oListener.Start()
        Dim oThread As New Threading.Thread(
            Sub()
                While True
                    Answer(oListener.GetContext())
                End While
            End Sub)
        oThread.IsBackground = True
        oThread.Start()
    End Sub

    Private Sub Answer(ByVal oContext As HttpListenerContext)
        Using oResponse As HttpListenerResponse = oContext.Response
            If Not IPAddress.IsLoopback(oContext.Request.RemoteEndPoint.Address) Then
                oResponse.StatusCode = 403
                Return
            End If
            Dim oRequest As New XmlDocument()
            oRequest.Load(oContext.Request.InputStream)
            Dim oCall As XmlElement = oRequest.DocumentElement("Body", SOAP_NS).FirstChild
            Dim sPath As String = oContext.Request.Url.AbsolutePath.ToLowerInvariant()
            If sPath.EndsWith("/changepharmacy.asmx") AndAlso oCall.NamespaceURI = PHARMACY_NS Then
                Select Case oCall.LocalName
                    Case "GetPharmacyID"
                        Dim oOrder As DataRow = FindOrder(oCall)
                        Reply(oResponse, oCall, If(oOrder Is Nothing, 0, CInt(oOrder("PharmacyID"))))
                    Case "GetPharmacyList"
                        Dim oList As New DataSet("Pharmacies")
                        oList.Tables.Add(m_oData.Tables("Pharmacy").Copy())
                        Reply(oResponse, oCall, oList)
                    Case "ChangeToNewPharmacy"
                        Reply(oResponse, oCall, ChangeToNewPharmacy(FindOrder(oCall), CInt(oCall("nPharmacyID", PHARMACY_NS).InnerText)))
                    Case Else
                        oResponse.StatusCode = 404
                End Select
            ElseIf sPath.EndsWith("/unlockservice.asmx") AndAlso oCall.NamespaceURI = LICENSE_NS AndAlso oCall.LocalName = "checkLicense" Then
                Reply(oResponse, oCall, New Date(2000, 1, 1))
            Else
                oResponse.StatusCode = 404
            End If
        End Using
    End Sub

    Private Function FindOrder(ByVal oCall As XmlElement) As DataRow
        Return m_oData.Tables("Order").Select("OrderID = '" & CInt(oCall("nOrderID", PHARMACY_NS).InnerText) & "'").FirstOrDefault()
    End Function

    ''' <summary>1: no such order; 2: it already belongs to that pharmacy; 3: it is filled; 0: moved.</summary>
    Private Function ChangeToNewPharmacy(ByVal oOrder As DataRow, ByVal nPharmacyID As Integer) As Integer
        If oOrder Is Nothing Then Return 1
        If CInt(oOrder("PharmacyID")) = nPharmacyID Then Return 2
        If CBool(oOrder("Filled")) Then Return 3
        oOrder("PharmacyID") = nPharmacyID.ToString()
        Return 0
    End Function

    ''' <summary>Writes the SOAP answer: envelope, body, OpResponse and in it OpResult.</summary>
    Private Sub Reply(ByVal oResponse As HttpListenerResponse, ByVal oCall As XmlElement, ByVal oResult As Object)
        oResponse.ContentType = "text/xml; charset=utf-8"
        Using oWriter As XmlWriter = XmlWriter.Create(oResponse.OutputStream)
            oWriter.WriteStartElement("soap", "Envelope", SOAP_NS)
            oWriter.WriteStartElement("soap", "Body", SOAP_NS)
            oWriter.WriteStartElement(oCall.LocalName & "Response", oCall.NamespaceURI)
            Dim oRoot As New XmlRootAttribute(oCall.LocalName & "Result") With {.Namespace = oCall.NamespaceURI}
            Call New XmlSerializer(oResult.GetType(), oRoot).Serialize(oWriter, oResult)
            oWriter.WriteEndDocument()
        End Using
    End Sub

End Module
