' Stand-in for the case and document system's SOAP web service, which is not to be had here. It
' listens on http://localhost:61990/, answers GET with a small page and POST with SOAP 1.1 by
' SOAPAction, for the operations that the add-in calls. Each answer is looked up in a data file
' (the first argument, data.xml beside the program by default); the proxy's own classes write the
' answers and read the registrations. Each registration is kept in a folder of its own under the
' second argument (registraties beside the data file by default). No token is checked: a sign-in
' service is not rebuilt.
Imports System.Net
Imports System.Xml.Serialization
Imports OutlookAddIn.eu.zensatia.webservice01

Module SoapServer
    Private Const Tempuri As String = "http://tempuri.org/"
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private data As XElement
    Private opslag As String

    Function Main(args As String()) As Integer
        Dim databestand = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml"))
        opslag = If(args.Length > 1, args(1), Path.Combine(Path.GetDirectoryName(Path.GetFullPath(databestand)), "registraties"))
        data = XElement.Load(databestand)
        Directory.CreateDirectory(opslag)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:61990/")
        listener.Start()
        Console.WriteLine("SOAP stand-in on http://localhost:61990/ with " & databestand & ", registrations in " & opslag)
        Do
            Dim context = listener.GetContext()
            Try
                Beantwoord(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Function

    Private Sub Beantwoord(context As HttpListenerContext)
        Dim antwoord As String
        If context.Request.HttpMethod = "GET" Then
            antwoord = "<html><body><h1>SOLLATRAWebService01</h1><p>SOAP stand-in of the case and document service.</p></body></html>"
            context.Response.ContentType = "text/html; charset=utf-8"
        Else
            Dim operatie = context.Request.Headers("SOAPAction").Trim(""""c).Split("/"c).Last()
            Dim aanvraag = XElement.Load(context.Request.InputStream).Descendants(XName.Get(operatie, Tempuri)).First()
            Dim resultaat = Uitvoeren(operatie, aanvraag)
            Dim inhoud As New XElement(XName.Get(operatie & "Response", Tempuri))
            If resultaat IsNot Nothing Then inhoud.Add(Schrijf(resultaat, operatie & "Result"))
            antwoord = New XElement(Soap + "Envelope", New XElement(Soap + "Body", inhoud)).ToString()
            context.Response.ContentType = "text/xml; charset=utf-8"
        End If
        Dim bytes = Text.Encoding.UTF8.GetBytes(antwoord)
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>The answer of an operation; Nothing for an unknown case, document or profile.</summary>
    Private Function Uitvoeren(operatie As String, aanvraag As XElement) As Object
        Dim parameter = Function(naam As String) aanvraag.Element(XName.Get(naam, Tempuri))?.Value
        Select Case operatie
            Case "ws_getconfidentialities"
                Return data.<confidentiality>.Select(Function(c) New ws_confidentiality With {.ws_conf_value = c.@value, .ws_conf_name = c.@name}).ToArray()
            Case "ws_systemregistry"
                Return data.<registry>.Select(Function(r) New ws_systemregistry With {.ws_systemregistry_keyid = r.@key, .ws_systemregistry_value = r.@value}).ToArray()
            Case "ws_getcasetypes"
                Return data.<casetype>.Select(Function(c) New ws_casetypes With {.ws_casetype_code = c.@code, .ws_casetype_name = c.@name}).ToArray()
            Case "ws_getregistrationprofile"
                Dim profiel = data.<profile>.FirstOrDefault(Function(p) p.@id = parameter("profid"))
                If profiel Is Nothing Then Return Nothing
                ' Each field row lists only the contents that it needs; the others are empty.
                Return New ws_registrationprofile With {.ws_profile_name = profiel.@name, .ws_profile_casetype_code = profiel.@casetype,
                    .ws_profile_registration_address = profiel.@address, .ws_profile_option01 = Val(profiel.@option01),
                    .ws_profile_option02 = Val(profiel.@option02), .ws_profile_option03 = Val(profiel.@option03),
                    .ws_profile_fieldrows = profiel.<field>.Select(Function(f) New ws_regprofile_fieldrow With {
                        .ws_regprofile_field_contents = Enumerable.Range(0, 35).Select(Function(i) New ws_regprofile_field_content With {
                            .ws_regprofile_field_value = If(f.Attribute("c" & i)?.Value, "")}).ToArray()}).ToArray()}
            Case "ws_getcasedetails"
                Dim zaak = data.<case>.FirstOrDefault(Function(z) z.@id = parameter("zaakid"))
                If zaak Is Nothing Then Return Nothing
                Return New ws_caseobject With {.ws_case_subject = zaak.@subject, .ws_case_handler = zaak.@handler,
                    .ws_case_result_text = zaak.@result, .ws_case_type = zaak.@type, .ws_case_start = zaak.@start,
                    .ws_case_document = If(parameter("documenten") = "1", zaak.<document>.Select(Function(d) New ws_casedocument With {
                        .ws_casedoc_docid = d.@id, .ws_casedoc_createdate = d.@date, .ws_casedoc_title = d.@title, .ws_casedoc_class = d.@class}).ToArray(), Nothing)}
            Case "ws_getdocdetails"
                Return If(data...<document>.Any(Function(d) d.@id = parameter("docid")), New ws_documentobject, Nothing)
            Case "ws_makemetaregistration"
                Return Registreer(aanvraag)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps the registration in a folder of its own: the record of its fields, elements and
    ''' documents, and a copy of each document file that it names. "1" when every one was stored.
    ''' </summary>
    Private Function Registreer(aanvraag As XElement) As String
        Dim map = Directory.CreateDirectory(Path.Combine(opslag, (Directory.GetDirectories(opslag).Length + 1).ToString("0000"))).FullName
        aanvraag.Save(Path.Combine(map, "record.xml"))
        Dim documenten = CType(Lees(aanvraag.Element(XName.Get("ws_documentarray", Tempuri)), GetType(ws_metareg_documents_content())), ws_metareg_documents_content())
        Dim opgeslagen = True
        For Each document In If(documenten, {})
            ' The add-in names its files with Windows separators.
            Dim bestand = If(document?.ws_metareg_document_filename, "").Replace("\"c, Path.DirectorySeparatorChar)
            If bestand <> "" AndAlso File.Exists(bestand) Then
                File.Copy(bestand, Path.Combine(map, Path.GetFileName(bestand)), True)
            Else
                opgeslagen = False
            End If
        Next
        Return If(opgeslagen, "1", "0")
    End Function

    Private Function Lees(element As XElement, type As Type) As Object
        If element Is Nothing Then Return Nothing
        Return New XmlSerializer(type, New XmlRootAttribute(element.Name.LocalName) With {.Namespace = Tempuri}).Deserialize(element.CreateReader())
    End Function

    Private Function Schrijf(waarde As Object, naam As String) As XElement
        Dim document As New XDocument
        Using schrijver = document.CreateWriter()
            Call New XmlSerializer(waarde.GetType(), New XmlRootAttribute(naam) With {.Namespace = Tempuri}).Serialize(schrijver, waarde)
        End Using
        Return document.Root
    End Function
End Module
