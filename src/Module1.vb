' Holds the add-in's shared global state and the helpers that read and fill it. inittabellen runs
' at startup: it checks that the web service URL answers, then fills the settings, the default
' profile and the lookup tables from the service through execwebservices. A metadata formula is
' evaluated by bepaalinhoudstring, which splits it into "@" segments, asks bepaalinhoudstring2
' whether each segment applies and takes each value from bepaalinhoudstring3. The rest are string,
' file, folder and date helpers. Almost every routine swallows its own exceptions and returns an
' empty string, Nothing or False, so callers must test the result. Several calls rely on apppath,
' tempfiledir and curuser being set first.
Option Compare Text
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Resources
''' <summary>
''' This module is part of the plugin. It contains the code to handle the interface and the connection to the webservices.
''' </summary>
Module Module1
    'syncfusion license key:
    Public SyncFusionWinKey = "YOUR_SYNCFUSION_LICENSE_KEY"
    ''' <summary>
    ''' resourcetekst builds the resource path from this folder. While it is still empty, that path
    ''' becomes "\language.resx", so it must be set before any interface text is looked up.
    ''' </summary>
    Public apppath As String = "" 'path where the software is located on the machine (used to set other path like data and resources)
    Public PDFextractorkey = "YOUR_SAUTINSOFT_SERIAL" 'sautinsoftware key

    Public geldigezaak As Boolean = False
    ''' <summary>
    ''' inittabellen sets this to 1 as soon as the service page loads. It sets it back to 0 when the
    ''' page fails to load or when a checked lookup returns Nothing.
    ''' </summary>
    Public wsasmxstatus As Integer = 0 'status (0 = not functioning, 1 = functioning)
    Public geldigdocument As Boolean = False
    ''' <summary>
    ''' Filled from system registry key "257" in inittabellen.
    ''' </summary>
    Public tzaaknummerformaat As String = ""
    ''' <summary>
    ''' Passed on by web service call 6. inittabellen stores Val of registry key "304" here, so it
    ''' always holds a number as text. A value of "0" means no default profile is loaded.
    ''' </summary>
    Public standaardprofiel As String = "0"
    Public appinfotekst As String = ""
    ''' <summary>
    ''' Loaded at most once, by inittabellen, and only when standaardprofiel is above zero.
    ''' execwebservices call 2 reads its registration address, so that call returns Nothing while
    ''' this is still Nothing.
    ''' </summary>
    Public profielobject As eu.zensatia.webservice01.ws_registrationprofile = Nothing
    ''' <summary>
    ''' A string of 100 "1" characters until registry key "412" replaces it.
    ''' </summary>
    Public viewersetup As String = StrDup(100, "1") 'default
    ''' <summary>
    ''' Both the reachability check in inittabellen and every execwebservices call use this URL, so
    ''' changing it redirects all service traffic.
    ''' </summary>
    Public olwebserviceurl As String = My.Settings.ws_webservice_url 'used for retrieval of metadata in the first plugin
    ''' <summary>
    ''' Set from registry key "408".
    ''' </summary>
    Public regprofielselectie As Integer = 0 '0 = available, 1 = not available
    ''' <summary>
    ''' Set from registry key "409".
    ''' </summary>
    Public toevoegenaanbestaanddocument As Integer = 0 '1=yes 0 = no
    ''' <summary>
    ''' Sent as the first argument of every web service call and used as the authentication of each
    ''' request.
    ''' </summary>
    Public wstoken = "YOUR_WEBSERVICE_TOKEN"
    ''' <summary>
    ''' Set by inituser. Web service calls 1 and 7 send it.
    ''' </summary>
    Public curuser As String = ""
    ''' <summary>
    ''' execwebservices call 2 overwrites this from the profile before it sends the meta
    ''' registration.
    ''' </summary>
    Public reguser As String = ""
    ''' <summary>
    ''' VB array bounds are upper indexes, so (8, 30) holds 9 by 31 Object elements.
    ''' </summary>
    Public lopend_docreg_resultarray(8, 30)
    Public lopend_docreg_kenmerken_array(17, 0)
    ''' <summary>
    ''' Bounds (13, 30) give 14 by 31 Object elements.
    ''' </summary>
    Public lopend_docreg_inputarray(13, 30)
    ''' <summary>
    ''' Sent unchanged as the service type argument of the meta registration call.
    ''' </summary>
    Public wfm_webservice_type As Integer = My.Settings.ws_webservice_type '(py2020=1, php_pgs=2, gws5=3)
    Public wfm_webservice_version As String = My.Settings.ws_webservice_version '(py, php)
    Public zaaktestid As String = ""
    Public doctestid As String = ""
    Public lopend_docreg_zaakreg_array_code(3)
    Public lopend_docreg_profielregopties(3)
    Public lopend_docreg_profielregparams(6)
    Public regprofiel_id_priority = 0
    Public lopend_docreg_profieltype As Integer = 0
    ''' <summary>
    ''' nu picks its pattern from this value. Any value other than 1 or 2 makes nu return an empty
    ''' string.
    ''' </summary>
    Public default_date_format As Integer = My.Settings.ws_default_date_format '1=dd-MM-yyyy 2=yyyy-MM-dd
    Public defaultdoccode = Nothing
    Public defaultdoccodeused = False
    Public lopend_docreg_gen_metadataveld(8, 30)
    Public uni_res_behandelaar_code As String = ""
    Public uni_res_behandelaar_type As Integer = 0 '0 = medewerker, 1 = group, 2 = group-bypass
    Public uni_res_verantwoordelijke_code As String = ""
    Public uni_res_verantwoordelijke_type As Integer = 0 '0 = medewerker, 1 = group, 2 = group-bypass
    Public mailonderwerp As String = ""
    Public mailauteur As String = ""
    Public mailbijlagen(10, 0)
    ''' <summary>
    ''' inittabellen sets this and bodysavemode to the same value from registry key "410".
    ''' </summary>
    Public bodysaveformat As Integer = 0 '0 = opslaan, 1 = alleen plain text and save, 2 = alleen html and save, 3 no save
    Public bodysavemode As Integer = 0 '0 = opslaan, 1 = alleen plain text and save, 2 = alleen html and save, 3 no save
    ''' <summary>
    ''' inittabellen rebuilds both tables on each run. Each has a "code" column and a "naam" column,
    ''' and both get the same confidentiality rows.
    ''' </summary>
    Public DDL1DT As System.Data.DataTable
    Public DDL2DT As System.Data.DataTable
    Public DDL1COL1 As System.Data.DataColumn
    Public DDL1COL2 As System.Data.DataColumn
    Public DDL2COL1 As System.Data.DataColumn
    Public DDL2COL2 As System.Data.DataColumn
    ''' <summary>
    ''' Working rows used while inittabellen fills the tables. A DataRow belongs to one table, so
    ''' each table gets its own row object.
    ''' </summary>
    Public dr1 As System.Data.DataRow
    Public dr2 As System.Data.DataRow
    ''' <summary>
    ''' Loaded from registry key "411". In inittabellen, only value 1 triggers loading
    ''' pub_case_types, and the value is also shown in appinfotekst.
    ''' </summary>
    Public koppelmode As Integer = 0 '0 == unmatched zaaknr | 1 = case-type based | 2 = onderwerp
    Public textmatchingcontext As Integer = My.Settings.ws_textmatching_context '0 = text, 1 = sender
    Public mailitem As Microsoft.Office.Interop.Outlook.MailItem = Nothing
    Public email_afzender_naam As String = ""
    Public email_afzender_adres As String = ""
    Public email_bericht_datum As String = ""
    Public emailberichtbodytextfile As String = ""
    ''' <summary>
    ''' Read once from the settings when the module initialises.
    ''' </summary>
    Public email_graphicfile_minimumsize As Integer = My.Settings.ws_min_file_size
    Public libpath01 As String = My.Settings.ws_libpath_01
    Public scriptspath01 As String = My.Settings.ws_scriptspath_01
    ''' <summary>
    ''' xmltranslatie writes its intermediate file TEMPXML.XML into this folder, so it must point to
    ''' a writable folder before any translation.
    ''' </summary>
    Public tempfiledir As String = ""
    Public exportfiledir As String = ""
    Public sysfiledir As String = ""
    Public datafiledir As String = ""
    ''' <summary>
    ''' Bound 20 gives 21 Object elements.
    ''' </summary>
    Public objectstatus(20) 'array for setting and getting statusses
    Public regionstatus As Integer = 0
    ''' <summary>
    ''' appinfotekst reports the setting value straight from My.Settings, not this field.
    ''' </summary>
    Public casematchingmode As Integer = My.Settings.ws_casematching_mode ' 0 = only unique match, 1 = unique or if multiple newest if one most recent open, 2 = unique, multiple newest, multiple recent

    ''' <summary>
    ''' Translates a xml file to a other format based on a xsl translation file
    ''' </summary>
    ''' <param name="bronbestand">Source file</param>
    ''' <param name="doelbestand">Target file</param>
    ''' <param name="formaat">Target format (1 = xml, 2 = html)</param>
    ''' <param name="xmltransstylesheet">XSL translation file</param>
    ''' <param name="wisbron">0 = remain, 1 = delete</param>
    ''' <param name="appl_code">Application code</param>
    ''' <returns>Path of the target file</returns>
    ''' <remarks></remarks>
    Public Function xmltranslatie(bronbestand, doelbestand, formaat, xmltransstylesheet, wisbron, appl_code)

        ' The result stays an empty string unless the transform and the copy both succeed, and
        ' then it is the target path. On an exception the Boolean False is stored in this String,
        ' so callers receive the text "False".
        Dim binxml As String = ""
        ' The intermediate output has a fixed name. It is deleted before and after each run, so a
        ' result left by an earlier run cannot be copied to the target.
        Dim outputbestand As String = tempfiledir & "\TEMPXML.XML"
        Try
            ' Only formaat 1 does any work. Formaat 2 and any other value return an empty string
            ' without touching a file.
            Select Case formaat
                Case 1
                    ' Each missing input (no stylesheet name, stylesheet file absent, source file
                    ' absent) leaves the result empty without raising an error.
                    If xmltransstylesheet Is Nothing = False Then
                        If Len(xmltransstylesheet) >= 1 Then
                            If File.Exists(xmltransstylesheet) Then
                                If File.Exists(bronbestand) Then
                                    ' Removes a leftover intermediate file, so the later
                                    ' File.Exists test only sees output from this run.
                                    wisfile(outputbestand)
                                    Dim objXslTrans As New XslCompiledTransform
                                    ' XslCompiledTransform compiles the stylesheet here. An
                                    ' invalid stylesheet throws, and the catch turns the result
                                    ' into "False".
                                    objXslTrans.Load(xmltransstylesheet)
                                    ' Reads the source file by path and writes the transformed XML
                                    ' to the temp file.
                                    objXslTrans.Transform(bronbestand, outputbestand)
                                    If File.Exists(outputbestand) Then
                                        ' The source is deleted only when wisbron is 1 and only
                                        ' after the output exists, so a failed transform never
                                        ' loses the source.
                                        Select Case wisbron
                                            Case 0
                                            Case 1
                                                wisfile(bronbestand)
                                        End Select
                                        ' The old target is removed first. The copy also
                                        ' overwrites, so the target always ends up as the new
                                        ' output.
                                        wisfile(doelbestand)
                                        File.Copy(outputbestand, doelbestand, True)
                                        binxml = doelbestand
                                        ' The temp file is removed after the copy, so only the
                                        ' target holds the result.
                                        wisfile(outputbestand)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case 2
            End Select
        Catch
            binxml = False
        End Try
        Return binxml
    End Function

    ''' <summary>
    ''' Deletes a file
    ''' </summary>
    ''' <param name="filenaam">The name of the file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function wisfile(filenaam As String)
        ' Returns True only when the file existed and the delete succeeded. A missing file, an
        ' empty or null name, or a failed delete all give False without an exception.
        Dim tempbool As Boolean = False
        Try
            If File.Exists(filenaam) Then
                File.Delete(filenaam)
                tempbool = True
            End If
        Catch
        End Try
        wisfile = tempbool
    End Function

    ''' <summary>
    ''' This obtains the interface language text from the resource file based on a ID
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns>String with the interface language text</returns>
    ''' <remarks></remarks>
    Public Function resourcetekst(ID As String) 'works in the context of an add-in
        ' Returns an empty string when the resource file is missing or unreadable. A missing ID
        ' leaves the value GetString returns for an absent name, which is Nothing.
        Dim langstring As String = ""
        ' The language file must lie directly in apppath.
        Dim bestand As String = apppath & "\language.resx"
        Try
            Dim resxi As New ResXResourceSet(bestand)
            ' The second argument makes the lookup ignore case, so IDs that differ only in case
            ' find the same text.
            langstring = resxi.GetString(ID, True)
            resxi.Close()
        Catch
        End Try
        resourcetekst = langstring
    End Function

    ''' <summary>
    ''' Deletes a folder and all its contents
    ''' </summary>
    ''' <param name="mapnaam">Folder name</param>
    ''' <returns>1=successfull</returns>
    ''' <remarks></remarks>
    Public Function wismap(mapnaam As String)
        ' Returns True only when the folder existed and the recursive delete succeeded. Any
        ' failure, including a file that is still in use, gives False.
        Dim tempbool As Boolean = False
        Try
            If Directory.Exists(mapnaam) Then
                ' leegmap first removes the top-level files one by one and ignores the ones that
                ' fail. The recursive delete then removes subfolders and anything left.
                leegmap(mapnaam)
                Directory.Delete(mapnaam, True)
                tempbool = True
            End If
        Catch
        End Try
        wismap = tempbool
    End Function


    ''' <summary>
    ''' Sets the current user name
    ''' </summary>
    ''' <remarks></remarks>
    Public Function inituser() 'haalt de log-in gebruikersnaam op.
        Try
            curuser = My.User.Name.Split("\").Last()
        Catch
            curuser = ""
        End Try
    End Function

    ''' <summary>
    ''' Function to execute webservice parts
    ''' </summary>
    ''' <param name="functie"></param>
    ''' <param name="strpar1"></param>
    ''' <param name="strpar2"></param>
    ''' <param name="strpar3"></param>
    ''' <param name="intpar1"></param>
    ''' <param name="intpar2"></param>
    ''' <param name="intpar3"></param>
    ''' <param name="objpar1"></param>
    ''' <param name="objpar2"></param>
    ''' <param name="objpar3"></param>
    ''' <param name="objpar4"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function execwebservices(functie, strpar1, strpar2, strpar3, intpar1, intpar2, intpar3, objpar1, objpar2, objpar3, objpar4)
        ' functie selects the call: 1 case details, 2 meta registration, 3 confidentialities, 4
        ' case types, 5 system registry, 6 registration profile, 7 document details, 8 text
        ' matches. Unknown values return Nothing. Every failure is swallowed and returns
        ' Nothing, so callers test for Nothing.
        Dim SOLLATRAWebService01 As eu.zensatia.webservice01.SOLLATRAWebService01 = Nothing
        Try
            ' A new proxy is created for every call. Nothing carries over between calls except the
            ' global token, URL and user.
            SOLLATRAWebService01 = New eu.zensatia.webservice01.SOLLATRAWebService01()
            ' Windows credentials are not sent. Access rests on wstoken, which every call passes.
            SOLLATRAWebService01.UseDefaultCredentials = False
            SOLLATRAWebService01.Url = olwebserviceurl
            ' Timeout is in milliseconds. A request over 30 seconds throws, and the empty catch
            ' makes the call return Nothing.
            SOLLATRAWebService01.Timeout = 30000 '30s timeout
            Select Case functie
                Case 1
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        ' Exit Function is needed after each call. Otherwise control falls through
                        ' to the final Return Nothing, which would replace the result.
                        execwebservices = SOLLATRAWebService01.ws_getcasedetails(wstoken, strpar1, intpar1, curuser)
                        Exit Function
                    Catch
                    End Try
                Case 2
                    SOLLATRAWebService01.Url = olwebserviceurl
                    ' This line sits outside the inner Try. When profielobject is Nothing, the
                    ' outer catch takes the exception and the function returns Nothing before
                    ' anything is sent.
                    reguser = profielobject.ws_profile_registration_address
                    Try
                        ' The fixed 1 and empty string are sent as they stand. objpar1 to objpar4
                        ' carry the registration data, and reguser is the profile address set just
                        ' above.
                        execwebservices = SOLLATRAWebService01.ws_makemetaregistration(wstoken, wfm_webservice_type, wfm_webservice_version, 1, "", objpar1, objpar2, objpar3, objpar4, reguser)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 3
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        execwebservices = SOLLATRAWebService01.ws_getconfidentialities(wstoken)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 4
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        ' Only intpar1 and intpar2 are sent. inittabellen passes 1 and 1.
                        execwebservices = SOLLATRAWebService01.ws_getcasetypes(wstoken, intpar1, intpar2)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 5
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        execwebservices = SOLLATRAWebService01.ws_systemregistry(wstoken)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 6
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        ' The global standaardprofiel is sent here, not strpar1, so the profile
                        ' loaded always follows the registry value.
                        execwebservices = SOLLATRAWebService01.ws_getregistrationprofile(wstoken, standaardprofiel)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 7
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        ' strpar1 carries the document identifier and curuser the Windows user.
                        execwebservices = SOLLATRAWebService01.ws_getdocdetails(wstoken, strpar1, curuser)
                        Exit Function
                    Catch ex As Exception
                    End Try
                Case 8
                    SOLLATRAWebService01.Url = olwebserviceurl
                    Try
                        execwebservices = SOLLATRAWebService01.ws_textmatches(wstoken)
                        Exit Function
                    Catch ex As Exception
                    End Try
            End Select
        Catch ex As Exception
        End Try

        ' Reached by unknown function numbers and by every failed call.
        Return Nothing
    End Function
    ''' <summary>
    ''' Makes a used-defined-encoded string clean for XML-files
    ''' </summary>
    ''' <param name="xmlstring">String to clean</param>
    ''' <param name="mode">Mode of cleaning (0=standard, 1=alternative)</param>
    ''' <returns>Cleaned string</returns>
    ''' <remarks></remarks>
    '------------------------------------------ REMOVE INVALID CHARACTERS FOR XML AND DB ETC. ------------------------------------------------------------------------
    Function validxmlstring(xmlstring As String, mode As Integer)
        ' temp1 is returned as the result. It stays an empty string when an exception occurs.
        Dim temp1 = ""
        Dim temp2 = Nothing
        Try
            ' Any mode other than 0 or 1 leaves temp2 as Nothing, so the result is Nothing.
            Select Case mode
                Case 0
                    ' Null or empty input becomes "[STD]". Neither mode removes square brackets,
                    ' so "[STD]" comes back unchanged.
                    If xmlstring Is Nothing Then
                        xmlstring = "[STD]"
                    Else
                        If Len(xmlstring) < 1 Then
                            xmlstring = "[STD]"
                        End If
                    End If
                    ' A leading digit 1 to 9 is replaced by ":" (count 1, so only that first
                    ' character changes), and the ":" is removed further down. Example: "12ab"
                    ' becomes ":2ab" and finally "2ab", so only one leading digit is dropped.
                    If Val(Left(xmlstring, 1)) > 0 Then
                        temp2 = Replace(xmlstring, Left(xmlstring, 1), ":", 1, 1, CompareMethod.Text) : xmlstring = temp2 'initial numbers are not allowed to avoid conflict with numbering system
                    End If
                    ' Val gives 0 for a leading "0", so zero needs its own test. Example: "05x"
                    ' becomes ":5x" and finally "5x".
                    If Left(xmlstring, 1) = "0" Then
                        temp2 = Replace(xmlstring, Left(xmlstring, 1), ":", 1, 1, CompareMethod.Text) : xmlstring = temp2 'initial numbers are not allowed to avoid conflict with numbering system
                    End If
                    ' Removes character codes 1 to 31 except 10 to 13. Tab (9) goes here, line
                    ' feed and carriage return are removed further down, and codes 11 and 12 stay
                    ' in the text.
                    For k = 1 To 31
                        If k < 10 Or k > 13 Then
                            temp2 = Replace(xmlstring, Chr(k), "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                        End If
                    Next
                    ' Codes 126 to 255, including "~", become "-". Chr maps these codes through
                    ' the system ANSI code page, so which characters they are depends on that
                    ' page. The binary compare matches only the exact character, unlike the text
                    ' compare used elsewhere.
                    For k = 126 To 255
                        temp2 = Replace(xmlstring, Chr(k), "-", 1, -1, CompareMethod.Binary) : xmlstring = temp2
                    Next
                    ' Spaces turn into "-" and most punctuation is removed. Example: "Offer 2:
                    ' draft" becomes "Offer-2:-draft" and, after ":" is removed, "Offer-2-draft".
                    temp2 = Replace(xmlstring, " ", "-", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "$", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, """", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, vbTab, "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "'", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "<", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, ">", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "&", "-", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, vbLf, "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, vbCr, "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "?", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    ' Must run after the leading-digit steps, because it also removes the ":"
                    ' those steps insert.
                    temp2 = Replace(xmlstring, ":", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, ",", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "/", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "\", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "(", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, ")", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "!", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "@", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                    temp2 = Replace(xmlstring, "€", "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                Case 1
                    ' Mode 1 keeps spaces, punctuation and characters above 125. It has no
                    ' leading-digit rule and only removes or replaces control characters, quotes,
                    ' angle brackets, "&" and line breaks.
                    If xmlstring Is Nothing Then
                        xmlstring = "[STD]"
                    Else
                        If Len(xmlstring) < 1 Then
                            xmlstring = "[STD]"
                        End If
                    End If
                    ' Same control-character removal as mode 0.
                    For k = 1 To 31
                        If k < 10 Or k > 13 Then
                            temp2 = Replace(xmlstring, Chr(k), "", 1, -1, CompareMethod.Text) : xmlstring = temp2
                        End If
                    Next
                    temp2 = Replace(xmlstring, """", "", 1, -1, CompareMethod.Text) : xmlstring = temp2 'removes " 34 ;
                    temp2 = Replace(xmlstring, vbTab, " ", 1, -1, CompareMethod.Text) : xmlstring = temp2 'replaces tab 9 by a space ;
                    temp2 = Replace(xmlstring, "'", "", 1, -1, CompareMethod.Text) : xmlstring = temp2 'causes error in xslt because no pair end ;
                    temp2 = Replace(xmlstring, "<", " ", 1, -1, CompareMethod.Text) : xmlstring = temp2 'replaces less-than 60 (part of html/xml tags) by a space ;
                    temp2 = Replace(xmlstring, ">", " ", 1, -1, CompareMethod.Text) : xmlstring = temp2 'replaces bigger-than 62 (part of html/xml tags) by a space ;
                    ' Example: "a<b>&c" becomes "a b>&c", then "a b &c", then "a b _c".
                    temp2 = Replace(xmlstring, "&", "_", 1, -1, CompareMethod.Text) : xmlstring = temp2 'replaces & 38 by _ ;
                    temp2 = Replace(xmlstring, vbLf, "", 1, -1, CompareMethod.Text) : xmlstring = temp2 'linefeed character ;
                    temp2 = Replace(xmlstring, vbCr, "", 1, -1, CompareMethod.Text) : xmlstring = temp2 'carriage return ;
            End Select

            ' After either branch, temp2 holds the last replaced text, so the result is taken from
            ' it.
            xmlstring = temp2
            temp1 = xmlstring
        Catch ex As Exception
        End Try
        Return temp1
    End Function

    ''' <summary>
    ''' This function generates the output string based on a getvalue formula that has been extracted from a metadata field .formula.
    ''' </summary>
    ''' <param name="inputformule"></param>
    ''' <param name="regvelden"></param>
    ''' <param name="docobject"></param>
    ''' <param name="docindex"></param>
    ''' <param name="toepassing"></param>
    ''' <param name="defaultwaarde"></param>
    ''' <param name="nietleeg"></param>
    ''' <param name="veldkenmerk"></param>
    ''' <param name="appl_code"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function bepaalinhoudstring(inputformule As String, regvelden As Object, docobject As Object, docindex As Integer, toepassing As Integer, defaultwaarde As Object, nietleeg As Integer, veldkenmerk As Integer, appl_code As Integer)
        ' Accumulates the text of each applicable segment. Each value ends in a space, and the
        ' whole string is trimmed only once at the end.
        Dim binhoudsstring As String = ""
        '----------------------------------------------------------------------------------------------------'
        Dim curchar1 = 1 : Dim curchar1begin = 1 : Dim curchar1end = 1
        ' curchar1 is the "@" of the current segment, curchar2 the next "@", and curchar3 the
        ' closing "/}" when no "@" follows.
        Dim curchar2 = 0 : Dim curchar3 = 0
        Dim cur_instance = 0
        Dim temp5 As String = ""
        Dim ltemp1 As String = ""
        Dim ltemp1len = 0
        ' Set False when row 8 of regvelden does not hold 4 at the chosen column. In that case the
        ' formula is skipped and the default value is used.
        Dim allowedown As Boolean = True
        '----------------------------------------------------------------------------------------------------'
        Try
            'TEMPORARY ONLY UNIT3/4 relevant.
            Select Case veldkenmerk
                ' For 1 to 30, the column is veldkenmerk itself. Any other value uses its absolute
                ' value minus one, so -5 reads column 4. Zero reads column -1, which throws and
                ' gives "*{GENERR}*".
                Case 1 To 30
                    If regvelden(8, veldkenmerk) <> 4 Then
                        allowedown = False
                    End If
                Case Else
                    If regvelden(8, Math.Abs(veldkenmerk) - 1) <> 4 Then
                        allowedown = False
                    End If
            End Select

            ' Formula evaluation needs at least two characters and row 8 equal to 4. Anything else
            ' takes the default-value branch.
            If Len(inputformule) >= 2 And allowedown = True Then
                ' The formula must be wrapped in "{/" and "/}". Option Compare Text makes these
                ' tests and the later "@A1" style cases ignore case.
                If Left(inputformule, 2) = "{/" And Right(inputformule, 2) = "/}" Then
' Loop entry. The jump back here parses one "@" segment per pass, starting the search at
' curchar1begin.
marker:
                    curchar1 = InStr(curchar1begin, inputformule, "@", CompareMethod.Text)
                    ' A wrapped formula with no "@" produces an empty string, which the nietleeg
                    ' handling below may turn into "STD".
                    If curchar1 >= 1 Then
                        curchar2 = InStr(curchar1 + 1, inputformule, "@", CompareMethod.Text)
                        If curchar2 <= 0 Then 'no more formulas found
                            curchar3 = InStr(curchar1 + 1, inputformule, "/}", CompareMethod.Text)
                            If curchar3 > 0 Then
                                ' For the last segment, the length runs from "@" to the end of the
                                ' formula minus three: the closing "/}" plus one separator
                                ' character. Example: in "{/@Z100Hello;/}" the segment is
                                ' "@Z100Hello".
                                ltemp1len = Len(Mid(inputformule, curchar1, Len(inputformule))) - 3
                            End If
                        Else
                            ' Otherwise, the segment runs up to the next "@" minus one character.
                            ' Example: in "{/@S100;@A101+7;/}" the first segment is "@S100", so
                            ' each segment needs one trailing separator before the next "@" or
                            ' "/}".
                            ltemp1len = Len(Mid(inputformule, curchar1, curchar2 - curchar1)) - 1
                        End If
                        If ltemp1len >= 1 Then
                            ' Characters 2 and 3 select the code, character 4 is the form type and
                            ' character 5 is the usage code, both read by bepaalinhoudstring2.
                            ' Anything after character 5 is a code-specific argument, such as
                            ' "+7".
                            ltemp1 = Mid(inputformule, curchar1, ltemp1len)
                            Select Case Left(ltemp1, 3)
                                Case "@A1"
                                    ' Only A1 and S1 read the segment text in bepaalinhoudstring3,
                                    ' so only they receive ltemp1. The other codes take their
                                    ' value from regvelden, docobject or globals and do not read
                                    ' that argument.
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(ltemp1, regvelden, docobject, docindex, "A1", 1, toepassing, appl_code)
                                    End If
                                Case "@B1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "B1", 1, toepassing, appl_code)
                                    End If
                                Case "@C1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "C1", 1, toepassing, appl_code)
                                    End If
                                Case "@D1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "D1", 1, toepassing, appl_code)
                                    End If
                                Case "@E1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "E1", 1, toepassing, appl_code)
                                    End If
                                Case "@F1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "F1", 1, toepassing, appl_code)
                                    End If
                                Case "@G1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "G1", 1, toepassing, appl_code)
                                    End If
                                Case "@G2"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "G2", 1, toepassing, appl_code)
                                    End If
                                Case "@G3"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "G3", 1, toepassing, appl_code)
                                    End If
                                Case "@G4"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "G4", 1, toepassing, appl_code)
                                    End If
                                Case "@H1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "H1", 1, toepassing, appl_code)
                                    End If
                                Case "@I1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "I1", 1, toepassing, appl_code)
                                    End If
                                Case "@J1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "J1", 1, toepassing, appl_code)
                                    End If
                                Case "@K1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "K1", 1, toepassing, appl_code)
                                    End If
                                Case "@L1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "L1", 1, toepassing, appl_code)
                                    End If
                                Case "@M1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "M1", 1, toepassing, appl_code)
                                    End If
                                Case "@N1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "N1", 1, toepassing, appl_code)
                                    End If
                                Case "@O1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "O1", 1, toepassing, appl_code)
                                    End If
                                Case "@P1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "P1", 1, toepassing, appl_code)
                                    End If
                                Case "@Q1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "Q1", 1, toepassing, appl_code)
                                    End If
                                Case "@S1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(ltemp1, regvelden, docobject, docindex, "S1", 1, toepassing, appl_code)
                                    End If
                                Case "@T1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "T1", 1, toepassing, appl_code)
                                    End If
                                Case "@U1"
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        binhoudsstring = binhoudsstring + bepaalinhoudstring3(inputformule, regvelden, docobject, docindex, "U1", 1, toepassing, appl_code)
                                    End If
                                Case "@Z1"

                                    ' Literal text: everything after the 5-character header up to
                                    ' the character before the next "@", or before the "/}" when
                                    ' none follows, is copied. Example: "{/@Z100Hello;/}" adds
                                    ' "Hello ".
                                    If bepaalinhoudstring2(ltemp1, regvelden, docobject, docindex, toepassing, appl_code) = True Then
                                        ' The binary compare only affects case, which does not
                                        ' matter for "@".
                                        curchar1end = InStr(curchar1 + 2, inputformule, "@", CompareMethod.Binary)
                                        cur_instance = InStr(1, inputformule, "/}", CompareMethod.Text)
                                        If curchar1end >= 1 Then
                                            temp5 = Mid(inputformule, curchar1 + 5, curchar1end - (curchar1 + 5) - 1)
                                        Else
                                            temp5 = Mid(inputformule, curchar1 + 5, cur_instance - (curchar1 + 5) - 1)
                                        End If
                                        binhoudsstring = binhoudsstring & temp5 & " "
                                    End If
                            End Select

                            Try
                                ' Moves the search start forward by the distance to the next "@".
                                ' When no "@" is left, InStr returns 0. curchar1begin never
                                ' exceeds curchar1, so the new start is zero or less and the loop
                                ' ends.
                                cur_instance = InStr(curchar1 + 1, inputformule, "@", CompareMethod.Text)
                                curchar1begin = curchar1begin + (cur_instance - curchar1)
                                If curchar1begin <= 0 Then
                                    Exit Try
                                Else
                                    ' Example "{/@S100;@A101+7;/}" with toepassing 1: the first
                                    ' pass adds today's date and a space, and the second pass adds
                                    ' the date in regvelden(3, 2) plus seven days.
                                    GoTo marker
                                End If
                            Catch
                                Exit Try
                            End Try
                        Else
                            'Not valid formula
                            binhoudsstring = "*{FORMERR 2}*"
                        End If
                    End If
                    Try
                        ' Removes the trailing space left by the last segment. With nietleeg 1, an
                        ' empty result becomes "STD". The FORMERR markers are not empty, so they
                        ' survive.
                        binhoudsstring = Trim(binhoudsstring)
                        Select Case nietleeg
                            Case 0
                            Case 1
                                If binhoudsstring Is Nothing Or Len(binhoudsstring) = 0 Then
                                    binhoudsstring = "STD"
                                End If
                        End Select
                    Catch
                        binhoudsstring = "STD"
                    End Try
                Else
                    'Not valid formule structure
                    binhoudsstring = "*{FORMERR 1}*"
                End If
            Else 'NO VALID FORMULA APPLIES
                Try
                    ' With nietleeg 0, the default is returned as given, including Nothing. With
                    ' 1, an empty or missing default becomes "STD". Other values leave an empty
                    ' string.
                    Select Case nietleeg
                        Case 0 'leeg
                            binhoudsstring = defaultwaarde
                        Case 1 'std
                            If defaultwaarde Is Nothing Or Len(defaultwaarde) = 0 Then
                                binhoudsstring = "STD"
                            Else
                                binhoudsstring = defaultwaarde
                            End If
                    End Select
                Catch
                    binhoudsstring = "STD" : GoTo exitfunction
                End Try
            End If
        Catch
            ' Any failure outside the inner handlers, such as regvelden being too small or
            ' Nothing, gives "*{GENERR}*".
            binhoudsstring = "*{GENERR}*"
        End Try
exitfunction:
        Return binhoudsstring
    End Function

    ''' <summary>
    ''' This routine validates if a metadata field or profile object .formula has the correct structure for a value formulation.
    ''' </summary>
    ''' <param name="ltemp1">String to test</param>
    ''' <param name="regvelden">Array with metadata fields</param>
    ''' <param name="docobject">Document object</param>
    ''' <param name="docindex">Number of documents</param>
    ''' <param name="toepassing">Usage area</param>
    ''' <param name="appl_code">Application code</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function bepaalinhoudstring2(ltemp1 As String, regvelden As Object, docobject As Object, docindex As Integer, toepassing As Integer, appl_code As Integer)
        ' False unless the form-type check below sets it. An exception, such as a missing
        ' docobject when form type 1 or 2 needs it, also gives False.
        Dim binhoudsstring2 As Boolean = False
        Try
            ' The usage code at character 5 limits the segment to one toepassing: "0" allows all,
            ' "1" only 1, "2" only 2, "3" only 3. A toepassing outside 0 to 3, or any other
            ' character, passes. Example: "@A101+7" with toepassing 2 returns False.
            Select Case Mid(ltemp1, 5, 1) 'waar toepassing code
                Case "0"
                    Select Case toepassing 'deze bericht/zaak/profiel/doc regel kan overal gebruikt worden
                        Case 0
                        Case 1
                        Case 2
                        Case 3
                        Case Else
                    End Select
                Case "1"
                    Select Case toepassing 'deze bericht/zaak/profiel/doc  regel can niet gebruikt worden
                        Case 0
                            Return False
                        Case 1
                        Case 2
                            Return False
                        Case 3
                            Return False
                        Case Else
                    End Select
                Case "2"
                    Select Case toepassing 'deze bericht/zaak/profiel/doc  regel can niet gebruikt worden
                        Case 0
                            Return False
                        Case 1
                            Return False
                        Case 2
                        Case 3
                            Return False
                        Case Else
                    End Select
                Case "3"
                    Select Case toepassing 'deze bericht/zaak/profiel/doc  regel can niet gebruikt worden
                        Case 0
                            Return False
                        Case 1
                            Return False
                        Case 2
                            Return False
                        Case 3
                        Case Else
                    End Select
            End Select

            ' The form type at character 4: "0" always applies, "1" only when docobject(1,
            ' docindex) is 0, "2" only when it is 1. Any other character leaves False, so that
            ' segment adds nothing.
            Select Case Mid(ltemp1, 4, 1) 'formtype
                Case "0"
                    binhoudsstring2 = True
                Case "1"
                    Select Case docobject(1, docindex) 'document_type
                        Case 0
                            binhoudsstring2 = True
                        Case 1
                    End Select
                Case "2"
                    Select Case docobject(1, docindex) 'document_type
                        Case 0
                        Case 1
                            binhoudsstring2 = True
                    End Select
            End Select
        Catch ex As Exception
        End Try
        Return binhoudsstring2
    End Function

    ''' <summary>
    ''' This builds up the actual string based on the directive codes
    ''' </summary>
    ''' <param name="ltemp1">Formula string</param>
    ''' <param name="regvelden">User form registration values</param>
    ''' <param name="docobject">Object of documents</param>
    ''' <param name="docindex">Number of the documents in the object list</param>
    ''' <param name="formcode">Formcode part of the function between the @..@, depends on the field where this is used in (zaak/doc/profile)</param>
    ''' <param name="par1">Parameter 1</param>
    ''' <param name="toepassing">Mode (not used)</param>
    ''' <param name="appl_code">Application code</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function bepaalinhoudstring3(ltemp1 As String, regvelden As Object, docobject As Object, docindex As Integer, formcode As String, par1 As Integer, toepassing As Integer, appl_code As Integer)
        ' Each code appends one value plus a space. An exception anywhere returns what was built
        ' so far, which is an empty string because only one case runs.
        Dim binhoudsstring3 = ""

        Try
            Select Case formcode
                Case "A1"
                    ' A 5-character segment copies regvelden(3, 2) as stored. A longer one parses
                    ' it with CDate, so text that is not a date throws and yields an empty string.
                    If Len(ltemp1) = 5 Then 'generate date based on start date
                        binhoudsstring3 = binhoudsstring3 & regvelden(3, 2) & " "
                    Else
                        Dim datum1 As DateTime = CDate(CStr(regvelden(3, 2)))
                        Dim datum1aangepast As DateTime
                        Dim rekensym As String = Mid(ltemp1, 6, 1)
                        ' Val reads the leading number after the sign. "+7" adds seven days, "-3"
                        ' subtracts three, and a missing number gives 0. Any sign other than "+"
                        ' or "-" keeps the date unchanged.
                        Dim rekenwaarde As Integer = Val(Mid(ltemp1, 7, 20))
                        Select Case rekensym
                            Case "+"
                                datum1aangepast = datum1.AddDays(rekenwaarde)
                            Case "-"
                                datum1aangepast = datum1.AddDays(0 - rekenwaarde)
                            Case Else
                                datum1aangepast = datum1
                        End Select
                        ' The DateTime is turned into text by VB's default date conversion, not by
                        ' default_date_format, so its form follows the machine culture.
                        binhoudsstring3 = binhoudsstring3 & datum1aangepast & " "
                    End If
                Case "B1"
                    ' B1 to K1 read row 1 of regvelden at fixed columns (3, 4, 7, 8, 9, 10, 12,
                    ' 13, 15, 20). G1 and G2 both read column 10, and G3 and G4 add nothing.
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 3) & " "
                Case "C1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 4) & " "
                Case "D1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 7) & " "
                Case "E1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 8) & " "
                Case "F1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 9) & " "
                Case "G1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 10) & " "
                Case "G2"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 10) & " "
                Case "G3"
                Case "G4"
                Case "H1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 12) & " "
                Case "I1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 13) & " "
                Case "J1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 15) & " "
                Case "K1"
                    binhoudsstring3 = binhoudsstring3 & regvelden(1, 20) & " "
                Case "L1"
                    ' L1 to O1 read rows 4, 5, 6 and 10 of docobject for the current document
                    ' index.
                    binhoudsstring3 = binhoudsstring3 & docobject(4, docindex) & " "
                Case "M1"
                    binhoudsstring3 = binhoudsstring3 & docobject(5, docindex) & " "
                Case "N1"
                    binhoudsstring3 = binhoudsstring3 & docobject(6, docindex) & " "
                Case "O1"
                    binhoudsstring3 = binhoudsstring3 & docobject(10, docindex) & " "
                Case "P1" 'filename from docobject
                    Try
                        ' Keeps only the file name part, e.g. "C:\in\a.pdf" becomes "a.pdf".
                        binhoudsstring3 = binhoudsstring3 & Path.GetFileName(docobject(0, docindex)) & " "
                    Catch
                    End Try
                Case "Q1"
                    binhoudsstring3 = binhoudsstring3 + regvelden(1, 22) + " "
                Case "R1"
                    Select Case par1
                        Case 1
                        Case 2
                    End Select
                Case "S1"
                    If Len(Trim(ltemp1)) = 5 Then
                        ' Today's date from nu(4), formatted by default_date_format.
                        binhoudsstring3 = binhoudsstring3 + nu(4) + " "
                    Else
                        ' The date text from nu(4) is converted back to a DateTime under the
                        ' current culture, so an offset such as "+1" works only when that format
                        ' parses on this machine.
                        Dim datum1 As DateTime = nu(4)
                        Dim datum1aangepast As DateTime
                        Dim rekensym As String = Mid(ltemp1, 6, 1)
                        Dim rekenwaarde As Integer = Val(Mid(ltemp1, 7, 20))
                        Select Case rekensym
                            Case "+"
                                datum1aangepast = datum1.AddDays(rekenwaarde)
                            Case "-"
                                datum1aangepast = datum1.AddDays(0 - rekenwaarde)
                            Case Else
                                datum1aangepast = datum1
                        End Select
                        binhoudsstring3 = binhoudsstring3 & datum1aangepast & " "
                    End If
                Case "T1"
                    Try
                        ' Appends the global zaaktestid as it stands at call time.
                        binhoudsstring3 = binhoudsstring3 & zaaktestid & " "
                    Catch
                    End Try
                Case "U1" 'bron mailadres
                    Try
                        ' Appends the sender address that is stored globally for the current mail.
                        binhoudsstring3 = binhoudsstring3 & email_afzender_adres & " "
                    Catch
                    End Try
                Case Else

            End Select
        Catch ex As Exception
        End Try
        Return binhoudsstring3


    End Function

    ''' <summary>
    ''' Determines whether a field may not be empty
    ''' </summary>
    ''' <param name="veldcode">Field code</param>
    ''' <param name="objecttype">Object type</param>
    ''' <param name="appl_code">Application code</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function bepaalnietleeg(veldcode As Integer, objecttype As Integer, appl_code As Integer)
        Dim bnietleeg As Integer = 0
        Try
            Select Case objecttype
                Case 1
                    Select Case veldcode
                        Case 1 To 30
                    End Select
                Case 2
                    Select Case veldcode
                        Case 1 To 30
                    End Select
            End Select
        Catch
        End Try
        Return bnietleeg
    End Function

    ''' <summary>
    ''' Returns the current time and date in different string formats used by this plugin
    ''' </summary>
    ''' <param name="code">Formatting code</param>
    ''' <returns>Formatted string</returns>
    ''' <remarks></remarks>
    Public Function nu(Optional ByVal code As Integer = 1)
        ' Stays empty for an unknown code, or when default_date_format is neither 1 nor 2.
        Dim tempstring As String = ""
        Select Case code
            Case 1 'complete datetimestring
                Select Case default_date_format
                    Case 1
                        ' In these custom patterns ":" stands for the culture's time separator and
                        ' "-" is literal. HH is the 24-hour clock.
                        tempstring = Now.ToString("dd-MM-yyyy HH:mm:ss")
                    Case 2
                        tempstring = Now.ToString("yyyy-MM-dd HH:mm:ss")
                End Select
            Case 2 'date8 (ddMMyyyy or yyyyMMdd based on default_date_format)
                Select Case default_date_format
                    Case 1
                        ' Eight digits without separators. Format 2 puts the year first, so the
                        ' strings sort in date order.
                        tempstring = Now.ToString("ddMMyyyy")
                    Case 2
                        tempstring = Now.ToString("yyyyMMdd")
                End Select
            Case 3 'datetime14 (ddMMyyyyHHmmss or yyyyMMddHHmmss based on default_date_format)
                Select Case default_date_format
                    Case 1
                        ' Fourteen digits, date then time to the second. With format 2 they sort
                        ' in time order.
                        tempstring = Now.ToString("ddMMyyyyHHmmss")
                    Case 2
                        tempstring = Now.ToString("yyyyMMddHHmmss")
                End Select
            Case 4 'datum (dd-MM-yyyy or yyyy-MM-dd based on default_date_format)
                Select Case default_date_format
                    Case 1
                        tempstring = Now.ToString("dd-MM-yyyy")
                    Case 2
                        tempstring = Now.ToString("yyyy-MM-dd")
                End Select
            Case 5 'datumtijd (dd-MM-yyyy HH:mm or yyyy-MM-dd HH:mm based on default_date_format)
                Select Case default_date_format
                    Case 1
                        tempstring = Now.ToString("dd-MM-yyyy HH:mm")
                    Case 2
                        tempstring = Now.ToString("yyyy-MM-dd HH:mm")
                End Select
        End Select
        Return tempstring
    End Function

    ''' <summary>
    ''' Filled by inittabellen through web service call 4, only in koppelmode 1, and kept once
    ''' loaded.
    ''' </summary>
    Public pub_case_types
    ''' <summary>
    ''' Filled by inittabellen through web service call 3. The two DataTables are built from it.
    ''' </summary>
    Public pub_confidentialities
    Public pub_docreg_profiles 'array
    ''' <summary>
    ''' Loading order matters: the registry step sets koppelmode and the profile before the
    ''' case-type step reads koppelmode. The DataTables are built last from pub_confidentialities.
    ''' Each failed lookup shows its own modal message box, so one run can show several.
    ''' </summary>
    Public Function inittabellen()
        Dim web As New HtmlAgilityPack.HtmlWeb
        ' Disables the HtmlWeb cache, so each start fetches the service URL fresh rather than
        ' using a stored copy.
        web.UsingCache = False
        Dim doc As HtmlAgilityPack.HtmlDocument
        Try
            ' Loading the service URL as HTML serves only as a reachability check. Any network
            ' error jumps to the outer catch, which skips all lookups.
            doc = web.Load(olwebserviceurl)
            If doc IsNot Nothing Then
                ' Set to 1 before the lookups. Any lookup below that returns Nothing sets it back
                ' to 0.
                wsasmxstatus = 1
                Try
                    pub_confidentialities = execwebservices(3, Nothing, Nothing, Nothing, 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
                    If pub_confidentialities Is Nothing Then
                        Call internalerror("254: webservice not available (GetConf)")
                        wsasmxstatus = 0
                    End If
                Catch
                End Try
                Try
                    Dim tempsystemregistry
                    tempsystemregistry = execwebservices(5, Nothing, Nothing, Nothing, 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
                    If tempsystemregistry IsNot Nothing Then
                        For Each item As eu.zensatia.webservice01.ws_systemregistry In tempsystemregistry
                            Select Case item.ws_systemregistry_keyid
                                Case "304" 'standaardprofiel ;ID
                                    ' Val keeps only the leading number, so "12x" becomes "12" and
                                    ' an empty value becomes "0". The result is stored as text.
                                    standaardprofiel = Val(item.ws_systemregistry_value)
                                    ' The profile is fetched only for a positive ID and only when
                                    ' none is loaded yet, so later runs keep the first profile.
                                    If Val(standaardprofiel) > 0 Then
                                        If profielobject Is Nothing Then
                                            profielobject = execwebservices(6, standaardprofiel, "", "", 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
                                        End If
                                    End If
                                Case "257" 'tzaaknummerformaat
                                    tzaaknummerformaat = item.ws_systemregistry_value
                                Case "411" 'koppelmode
                                    ' Must be read here, before the case-type step below, which
                                    ' decides on this value.
                                    koppelmode = Val(item.ws_systemregistry_value)
                                Case "410" 'bodysaveformat
                                    bodysaveformat = Val(item.ws_systemregistry_value)
                                    ' Both fields take the same registry value.
                                    bodysavemode = Val(item.ws_systemregistry_value)
                                Case "409"
                                    toevoegenaanbestaanddocument = Val(item.ws_systemregistry_value)
                                Case "408"
                                    regprofielselectie = Val(item.ws_systemregistry_value)
                                Case "412"
                                    Try
                                        ' The 100 "0" fallback is used only if the assignment
                                        ' itself throws.
                                        viewersetup = item.ws_systemregistry_value
                                    Catch
                                        viewersetup = StrDup(100, "0")
                                    End Try
                                Case Else
                            End Select
                        Next
                    Else
                        Call internalerror("336: webservice not available (SysReg)")
                        wsasmxstatus = 0
                    End If
                Catch
                End Try
                'CASE TYPE TABELVULLING
                Try
                    Select Case koppelmode
                        Case 0
                        Case 1
                            ' Case types are fetched once, and only when koppelmode is 1.
                            If pub_case_types Is Nothing Then
                                pub_case_types = execwebservices(4, Nothing, Nothing, Nothing, 1, 1, 1, Nothing, Nothing, Nothing, Nothing)
                                If pub_case_types Is Nothing Then
                                    Call internalerror("272: webservice not available (GetCaseTypes")
                                    wsasmxstatus = 0
                                End If
                            End If
                    End Select
                Catch
                End Try
                Try
                    Select Case textmatchingcontext
                        Case 0
                        Case 1
                    End Select
                Catch ex As Exception
                End Try


            Else
                ' Reached when the HTML load returns no document. This has the same effect as a
                ' load error.
                Call internalerror("345: webservice not available: " & olwebserviceurl)
                wsasmxstatus = 0
            End If
        Catch ex As Exception 'webservice beschikbaar functie
            Call internalerror("328: webservice not available: " & olwebserviceurl)
            wsasmxstatus = 0
        End Try
        Try
            ' Product name and version come from the file version info of the running assembly.
            Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(myAssembly.Location)
            appinfotekst = "Product: " & myFileVersionInfo.ProductName & vbCrLf &
                "Version: " & myFileVersionInfo.ProductVersion & vbCrLf &
                "Textmatching: " & My.Settings.ws_textmatching_context & vbCrLf &
                "Casematching: " & My.Settings.ws_casematching_mode & vbCrLf &
                "Registration mode: " & koppelmode
        Catch
        End Try
        Try
            ' Each run creates new DataTable objects and replaces the global references.
            DDL1DT = New System.Data.DataTable
            DDL1DT.Rows.Clear()
            DDL2DT = New System.Data.DataTable
            DDL2DT.Rows.Clear()
            'create 2 columns for the values
            DDL1COL1 = New DataColumn("code", System.Type.GetType("System.String"))
            DDL1COL2 = New DataColumn("naam", System.Type.GetType("System.String"))
            'Add Columns to DataTable.
            DDL1DT.Columns.Add(DDL1COL1)
            DDL1DT.Columns.Add(DDL1COL2)
            'create 2 columns for the values
            DDL2COL1 = New DataColumn("code", System.Type.GetType("System.String"))
            DDL2COL2 = New DataColumn("naam", System.Type.GetType("System.String"))
            'Add Columns to DataTable.
            DDL2DT.Columns.Add(DDL2COL1)
            DDL2DT.Columns.Add(DDL2COL2)
            ' When pub_confidentialities is Nothing, the loop throws and the catch ends the
            ' method. The tables then keep their columns but have no rows.
            For Each item As eu.zensatia.webservice01.ws_confidentiality In pub_confidentialities
                dr1 = DDL1DT.NewRow()
                dr1("code") = item.ws_conf_value
                dr1("naam") = item.ws_conf_name
                DDL1DT.Rows.Add(dr1)
                ' The second table gets its own copy of each row, since a DataRow can belong to
                ' only one table.
                dr2 = DDL2DT.NewRow()
                dr2("code") = item.ws_conf_value
                dr2("naam") = item.ws_conf_name
                DDL2DT.Rows.Add(dr2)
            Next

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Empties all files in a folder
    ''' </summary>
    ''' <param name="mapnaam">Folder name</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function leegmap(mapnaam As String)
        ' Set True after the folder step whether or not the folder existed or every file was
        ' deleted, so the result only shows that no unexpected error occurred. A missing folder
        ' also returns True.
        Dim bbool As Boolean = False
        Try
            If Directory.Exists(mapnaam) Then
                Dim fileoptions As System.IO.SearchOption
                ' Only files directly in the folder are removed. Subfolders and their files stay.
                fileoptions = System.IO.SearchOption.TopDirectoryOnly
                Try
                    Dim sFiles As Object = Directory.GetFiles(mapnaam, "*.*", fileoptions)
                    ' An empty folder gives an empty array with upper bound -1, so the loop body
                    ' never runs.
                    For i As Integer = 0 To UBound(sFiles)
                        ' A file that cannot be deleted, for example because it is in use, is
                        ' skipped and the loop continues.
                        Try
                            File.Delete(sFiles(i))
                        Catch
                        End Try
                    Next
                Catch
                End Try
            End If
            bbool = True
        Catch ex As Exception
        End Try
        leegmap = bbool
    End Function
    ''' <summary>
    ''' Issues an internal error and shows it in a messagebox
    ''' </summary>
    ''' <param name="regel">Instance in the program code from which the message is issued</param>
    ''' <remarks></remarks>
    Public Function internalerror(regel As String)
        ' A modal exclamation box that blocks the calling code until the user closes it. The
        ' returned Nothing carries no information.
        MsgBox("Internal error: " & regel, vbExclamation)
        Return Nothing
    End Function
    ''' <summary>
    ''' Plain property holder with an integer ID and three text fields.
    ''' </summary>
    Public Class ModelInput
        Public Property ID As Integer
        Public Property PROCESNAAM As String
        Public Property TOELICHTINGPROCESNIEUW As String
        Public Property TOELICHTINGPROCESOUD As String
    End Class
    ''' <summary>
    ''' Property holder with a text ID, a name and explanation text, a Single feature value, a
    ''' predicted label and a Single score.
    ''' </summary>
    Public Class ModelOutPut
        Public Property ID As String
        Public Property PROCESNAAM As String
        Public Property TOELICHTINGPROCESNIEUW As String
        Public Property FEATURES As Single
        Public Property PREDICTEDLABEL As String
        Public Property SCORE As Single
    End Class
End Module
