' Part of the SOLLATRA form class: it turns the current Outlook mail item into files and keeps the
' form's controls in step with settings fetched through execwebservices. bodytekst writes the body
' of the class field mailitem to a file named EMAILBODYTEXT in a given folder, in one of seven
' formats, and reports the path and size. docregcode_ecmregcode maps a 1-based position to a code
' from a table chosen by wfm_webservice_type. The GotFocus handler reloads case types, registry
' settings and the default profile on every focus gain, and the click handlers validate a document
' id and export the viewed PDF as DOCX. Option Compare Text makes the string comparisons here
' case-insensitive, including Select Case on registry keys.
Option Compare Text
Imports System.IO
Imports Microsoft.Office.Core
Imports HtmlAgilityPack
Imports System.Windows.Forms
Imports System.Web
Imports Microsoft.Office.Interop
Imports OutlookAddIn.eu.zensatia.webservice01
Imports Microsoft.Office.Tools.Ribbon
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Drawing

Partial Public Class SOLLATRA


    ''' <summary>
    ''' Fills the shared array lopend_docreg_zaakreg_array_code with the code table for the current
    ''' wfm_webservice_type, then returns the entry at the 1-based position invoer. Example: with
    ''' type 2 and invoer 2 the table is 3,5,4,8,7,6, so index 1 gives 5; with type 1 and invoer 3
    ''' the result is 6. Any exception yields -1, for example invoer 0, a position past the end, or
    ''' an array that was never filled.
    ''' </summary>
    Public Function docregcode_ecmregcode(invoer)
        Dim geldigcode As Integer = 0
        Try
            Select Case wfm_webservice_type
                Case 1
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
                Case 2
                    ReDim lopend_docreg_zaakreg_array_code(5)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 5
                    lopend_docreg_zaakreg_array_code(2) = 4
                    lopend_docreg_zaakreg_array_code(3) = 8
                    lopend_docreg_zaakreg_array_code(4) = 7
                    lopend_docreg_zaakreg_array_code(5) = 6
                ' Types 3 and 4 have no table of their own, so the lookup uses whatever an earlier
                ' call left in the array; the same holds for any type outside 1 to 10.
                Case 3
                Case 4
                Case 5
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
                Case 6
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
                Case 7
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
                Case 8
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
                ' Type 9 has seven entries and holds the codes 3 and 5 twice each, so two
                ' different positions can give the same code.
                Case 9
                    ReDim lopend_docreg_zaakreg_array_code(6)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 5
                    lopend_docreg_zaakreg_array_code(2) = 3
                    lopend_docreg_zaakreg_array_code(3) = 8
                    lopend_docreg_zaakreg_array_code(4) = 5
                    lopend_docreg_zaakreg_array_code(5) = 6
                    lopend_docreg_zaakreg_array_code(6) = 7
                Case 10
                    ReDim lopend_docreg_zaakreg_array_code(3)
                    lopend_docreg_zaakreg_array_code(0) = 3
                    lopend_docreg_zaakreg_array_code(1) = 4
                    lopend_docreg_zaakreg_array_code(2) = 6
                    lopend_docreg_zaakreg_array_code(3) = 7
            End Select
            ' invoer - 1 turns the caller's 1-based position into an array index; an index out of
            ' range throws and lands in the Catch.
            geldigcode = lopend_docreg_zaakreg_array_code(invoer - 1)
        Catch ex As Exception
            geldigcode = -1
        End Try
        Return geldigcode
    End Function
    ''' <summary>
    ''' Returns Nothing for every doctypecode and docregprofielcode.
    ''' </summary>
    Public Function bepaalbehandelaar(doctypecode As String, docregprofielcode As Integer)
        Return Nothing
    End Function
    ''' <summary>
    ''' Writes the body of mailitem into f_filedir under a name and format chosen by formaat, and
    ''' returns a two-element array: element 0 holds the path and element 1 the file size in bytes.
    ''' The array starts as "" and -1. An unknown formaat, or a failure before the size is read,
    ''' leaves -1 in element 1, though element 0 may already hold the path, so the size is the
    ''' reliable success signal. Each format branch has its own Try, so errors there are swallowed
    ''' and the function still returns.
    ''' </summary>
    Private Function bodytekst(a_message, f_filedir, formaat, bijlagen)
        Dim arr_return(1) As Object
        Dim bijlagencount As Integer = 0
        Dim indexcnt
        Dim tempfilenaam As String = ""
        arr_return(0) = ""
        arr_return(1) = -1
        Try
            Dim eml As Outlook.MailItem
            ' The body comes from the class field mailitem, so that field must be set before the
            ' call.
            eml = mailitem
            Dim emlbodyformat As Outlook.OlBodyFormat
            Dim emlbodytekst
            Dim emlbodyhtmltext
            Dim emlbodyrtftext

            ' All four body properties are read once up front; each branch then uses the one that
            ' matches BodyFormat.
            emlbodyformat = eml.BodyFormat
            emlbodytekst = eml.Body
            emlbodyhtmltext = eml.HTMLBody
            emlbodyrtftext = eml.RTFBody
            bijlagencount = eml.Attachments.Count
            Select Case formaat
                Case 1
                    ' Format 1 writes HTML mail as it is. Plain mail is saved by Outlook as text
                    ' under the .HTML name. Rich-text mail is written as its plain Body,
                    ' HTML-encoded so that characters such as < and & appear literally.
                    tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.HTML"
                    arr_return(0) = tempfilenaam
                    Try
                        ' wisfile is called on the target path, and pending window messages are
                        ' pumped with DoEvents before the new file is written; every branch below
                        ' follows this order.
                        Call wisfile(tempfilenaam)
                        Application.DoEvents()
                        Select Case emlbodyformat
                            Case Outlook.OlBodyFormat.olFormatHTML
                                File.WriteAllText(tempfilenaam, emlbodyhtmltext)
                            Case Outlook.OlBodyFormat.olFormatPlain
                                eml.SaveAs(tempfilenaam, Outlook.OlSaveAsType.olTXT)
                            Case Outlook.OlBodyFormat.olFormatRichText
                                File.WriteAllText(tempfilenaam, HttpUtility.HtmlEncode(emlbodytekst))
                        End Select
                        Dim FileInfo_tempfile As New System.IO.FileInfo(tempfilenaam)
                        arr_return(1) = FileInfo_tempfile.Length
                    Catch ex As Exception
                    End Try
                ' Format 2 turns HTML mail into a PDF through htmltopdf and records that path in
                ' emailberichtbodytextfile. Plain and rich-text mail become a minimal RTF document
                ' built from the plain Body.
                Case 2
                    Try
                        Select Case emlbodyformat
                            Case Outlook.OlBodyFormat.olFormatHTML
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.PDF"
                                arr_return(0) = tempfilenaam
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                ' This branch converts HTMLBody, entity-decoded and with line
                                ' breaks removed; the HTML's own tags break the lines.
                                Dim htmlstring As String = HttpUtility.HtmlDecode(emlbodyhtmltext)
                                Dim writestr As String = htmlstring.Replace(Environment.NewLine, "")
                                Call htmltopdf(writestr, tempfilenaam, eml)
                                emailberichtbodytextfile = tempfilenaam
                            Case Outlook.OlBodyFormat.olFormatPlain
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.RTF"
                                arr_return(0) = tempfilenaam
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                ' Backslashes are escaped before braces so that the backslashes
                                ' added for braces are not doubled; for example, a{b}\c becomes
                                ' a\{b\}\\c. Each line break then becomes \par inside one
                                ' Helvetica paragraph.
                                Dim rtftekst = emlbodytekst.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
                                Dim rtfdocument As String
                                rtfdocument = "{\rtf1\ansi{\fonttbl\f0\fswiss Helvetica;}\f0\pard "
                                rtfdocument += (rtftekst.Replace(Environment.NewLine, " \par ")) & " }"
                                Dim file As System.IO.StreamWriter
                                file = System.IO.File.CreateText(tempfilenaam)
                                file.WriteLine(rtfdocument)
                                file.Close()
                            Case Outlook.OlBodyFormat.olFormatRichText
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.RTF"
                                arr_return(0) = tempfilenaam
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                ' Same RTF construction as the plain case: the rich-text branch
                                ' also builds from the plain Body, not from RTFBody.
                                Dim rtftekst = emlbodytekst.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
                                Dim rtfdocument As String
                                rtfdocument = "{\rtf1\ansi{\fonttbl\f0\fswiss Helvetica;}\f0\pard "
                                rtfdocument += (rtftekst.Replace(Environment.NewLine, " \par ")) & " }"
                                Dim file As System.IO.StreamWriter
                                file = System.IO.File.CreateText(tempfilenaam)
                                file.WriteLine(rtfdocument)
                                file.Close()
                        End Select
                        Dim FileInfo_tempfile As New System.IO.FileInfo(tempfilenaam)
                        arr_return(1) = FileInfo_tempfile.Length
                    Catch ex As Exception
                    End Try
                ' (3) Standaardbody in TXT
                Case 3
                    ' For HTML mail, the plain Body is HTML-decoded before writing, so entity
                    ' sequences such as &amp; in it become their characters. Plain and rich-text
                    ' bodies are written unchanged.
                    tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.TXT"
                    arr_return(0) = tempfilenaam
                    Try
                        Call wisfile(tempfilenaam)
                        Application.DoEvents()
                        Select Case emlbodyformat
                            Case Outlook.OlBodyFormat.olFormatHTML
                                File.WriteAllText(tempfilenaam, HttpUtility.HtmlDecode(emlbodytekst))
                            Case Outlook.OlBodyFormat.olFormatPlain
                                File.WriteAllText(tempfilenaam, emlbodytekst)
                            Case Outlook.OlBodyFormat.olFormatRichText
                                File.WriteAllText(tempfilenaam, emlbodytekst)
                        End Select
                        Dim FileInfo_tempfile As New System.IO.FileInfo(tempfilenaam)
                        arr_return(1) = FileInfo_tempfile.Length
                    Catch ex As Exception
                    End Try
                ' Formats 4, 5 and 6 save the whole item through Outlook. Format 6 saves as MHTML,
                ' while 4 and 5 both use the MSG format, so the .EML file of format 4 holds MSG
                ' content.
                Case 4, 5, 6
                    Select Case formaat
                        Case 4
                            tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.EML"
                        Case 5
                            tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.MSG"
                        Case 6
                            tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.MHT"
                    End Select
                    arr_return(0) = tempfilenaam
                    Try
                        Call wisfile(tempfilenaam)
                        Application.DoEvents()
                        ' With bijlagen 0, attachments are removed through eml before saving; with
                        ' 1 or any other value they are kept.
                        Select Case bijlagen
                            ' bijlagen wissen
                            Case 0
                                ' bijlagencount was read before any removal. Each removal has its
                                ' own Catch, so one failing attachment does not end the loop.
                                For indexcnt = 1 To bijlagencount
                                    Try
                                        CObj(eml.Attachments).RemoveAt(indexcnt - 1)
                                    Catch ex As Exception
                                    End Try
                                Next
                            Case 1
                        End Select
                        Select Case formaat
                            Case 6
                                eml.SaveAs(tempfilenaam, Outlook.OlSaveAsType.olMHTML)
                            Case Else
                                eml.SaveAs(tempfilenaam, Outlook.OlSaveAsType.olMSG)
                        End Select
                        Dim FileInfo_tempfile As New System.IO.FileInfo(tempfilenaam)
                        arr_return(1) = FileInfo_tempfile.Length
                    Catch ex As Exception
                    End Try
                ' Format 7 always targets EMAILBODYTEXT.PDF. HTML mail passes the raw HTMLBody to
                ' htmltopdf, unlike format 2, which decodes it and strips line breaks. Rich-text
                ' mail passes RTFBody and plain mail passes Body to txttopdf. The path is stored
                ' in element 0 and in emailberichtbodytextfile only after the conversion returns,
                ' and any failure reports internalerror 2497.
                Case 7
                    Try
                        Select Case emlbodyformat
                            Case Outlook.OlBodyFormat.olFormatHTML
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.PDF"
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                Call htmltopdf(emlbodyhtmltext, tempfilenaam, eml)
                                arr_return(0) = tempfilenaam
                                emailberichtbodytextfile = tempfilenaam
                                Application.DoEvents()
                            Case Outlook.OlBodyFormat.olFormatRichText
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.PDF"
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                Call txttopdf(emlbodyrtftext, tempfilenaam, eml)
                                arr_return(0) = tempfilenaam
                                emailberichtbodytextfile = tempfilenaam
                                Application.DoEvents()
                            Case Outlook.OlBodyFormat.olFormatPlain
                                tempfilenaam = f_filedir + "\" + "EMAILBODYTEXT.PDF"
                                Call wisfile(tempfilenaam)
                                Application.DoEvents()
                                Call txttopdf(emlbodytekst, tempfilenaam, eml)
                                arr_return(0) = tempfilenaam
                                emailberichtbodytextfile = tempfilenaam
                                Application.DoEvents()
                        End Select
                        ' If BodyFormat matched none of the three cases, tempfilenaam is still
                        ' empty, so the FileInfo constructor throws and the error is reported
                        ' through internalerror.
                        Dim FileInfo_tempfile As New System.IO.FileInfo(tempfilenaam)
                        arr_return(1) = FileInfo_tempfile.Length
                    Catch ex As Exception
                        internalerror("2497")
                    End Try
            End Select
            ' Only the local reference is cleared; the class field mailitem stays set.
            eml = Nothing
        Catch ex As Exception
        End Try
        Return arr_return
    End Function

    ''' <summary>
    ''' Checks the id in TextBox3, which is also kept in doctestid, with execwebservices command 7.
    ''' A non-Nothing result marks the document valid, turns Button1 green and unlocks ComboBox1 and
    ''' Button2. Otherwise Button1 turns red and ComboBox1 is locked, while Button2 keeps its
    ''' earlier state. The form is disabled while the call runs.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Enabled = False
        doctestid = TextBox3.Text
        Dim commandresult As Object = execwebservices(7, doctestid, "", "", 3, 0, 0, Nothing, Nothing, Nothing, Nothing)
        If Not commandresult Is Nothing Then
            Button1.BackColor = Color.LightGreen
            geldigdocument = True
            ComboBox1.Enabled = True
            Button2.Enabled = True
            Button2.BackColor = Color.LightGreen

        Else
            geldigdocument = False
            ComboBox1.Enabled = False
            Button1.BackColor = Color.Red
        End If
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' On every change of CheckBox2, the body display is refreshed first and the preview state
    ''' second.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        toonmailbody()
        enablepreview()
    End Sub

    ''' <summary>
    ''' Runs on every focus gain and refreshes, in order: case types, registry settings, the default
    ''' profile, button states and case numbers. Each stage has its own Try, so a failure in one
    ''' stage still lets the later stages run.
    ''' </summary>
    Private Sub SOLLATRA_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        If MrSearch.LoginDialog.DirectiveToClose = True Then
        End If

        Try
            ' The grid is filled using koppelmode as it stood before this call. Key 411 is read
            ' further down, so a changed mode shows only on the next focus gain.
            DataGridView2.Rows.Clear()
            ' vullen datagrid met opslaglocaties
            Select Case koppelmode
                Case 0
                    DataGridView2.Enabled = False
                Case 1
                    DataGridView2.Enabled = True
                    If Not pub_case_types Is Nothing Then
                        For Each a As ws_casetypes In pub_case_types
                            DataGridView2.Rows.Add(a.ws_casetype_code, a.ws_casetype_name)
                        Next
                    End If
            End Select

        Catch ex As Exception
        End Try
        Try
            Dim commandresult As Object = execwebservices(5, Nothing, Nothing, Nothing, 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
            If Not commandresult Is Nothing Then
                ' Registry keys are matched as strings and unknown keys are ignored; Val turns a
                ' non-numeric value into 0.
                For Each a_register As ws_systemregistry In commandresult
                    Select Case a_register.ws_systemregistry_keyid

                        Case "304"
                            standaardprofiel = Val(a_register.ws_systemregistry_value)
                            If Val(standaardprofiel) > 0 Then
                                ' The profile is fetched with command 6 only while profielobject
                                ' is Nothing. Once it is loaded, a new value of key 304 does not
                                ' replace it, and a value of 0 or less fetches nothing.
                                If profielobject Is Nothing Then
                                    profielobject = execwebservices(6, standaardprofiel, "", "", 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
                                End If
                            End If
                        Case "257"
                            tzaaknummerformaat = a_register.ws_systemregistry_value
                        Case "411"
                            koppelmode = Val(a_register.ws_systemregistry_value)
                        Case "410"
                            ' Key 410 drives bodysavemode, and bodysaveformat where it fixes the
                            ' format; with 0 the format stays as the checked option set it.
                            bodysavemode = Val(a_register.ws_systemregistry_value)
                            If bodysavemode <> 0 Then bodysaveformat = bodysavemode
                        Case "409"
                            toevoegenaanbestaanddocument = Val(a_register.ws_systemregistry_value)
                        Case "408"
                            regprofielselectie = Val(a_register.ws_systemregistry_value)
                    End Select
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            ' Buttons 6, 3 and 4 are enabled only while DataGridView4 holds at least one row.
            If DataGridView4.Rows.Count >= 1 Then
                Button6.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
            Else
                Button6.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
            End If
        Catch ex As Exception

        End Try

        Try
            ' ComboBox3 shows just the one profile name. regprofielselectie 0 locks it, 1 unlocks
            ' it, and any other value leaves its enabled state as it was. Without a profile the
            ' box stays empty.
            ComboBox3.Items.Clear()
            If Not profielobject Is Nothing Then
                ComboBox3.Items.Add(profielobject.ws_profile_name)
                ComboBox3.SelectedIndex = 0
                Select Case regprofielselectie
                    Case 0
                        ComboBox3.Enabled = False
                    Case 1
                        ComboBox3.Enabled = True
                End Select
            End If
        Catch ex As Exception
        End Try
        ' Case numbers and the status text are refreshed even when every stage above failed.
        zaaknummers()
        statusregel("Gereed.", 2)
    End Sub

    ''' <summary>
    ''' Exports the PDF shown in PdfViewer1 to exportfiledir as a DOCX with the PDF's base name; for
    ''' example, brief.pdf becomes brief.DOCX. Nothing happens when no document is loaded.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Try
            If PdfViewer1.IsDocumentLoaded Then
                formstatus(0)
                statusregel("Documentconversie...", 1)
                leegmap(tempfiledir)
                Dim pdffile As String = PdfViewer1.FileName
                Dim wordfile As String = exportfiledir + "\" + IO.Path.GetFileNameWithoutExtension(pdffile) + ".DOCX"
                Try
                    Call wisfile(wordfile)
                    ' The viewer first saves its document over its own file, so pdftodocx reads
                    ' the viewer's current content from disk. A failure in saving or converting is
                    ' swallowed, and the success message is then skipped.
                    PdfViewer1.SaveToFile(pdffile)
                    Call pdftodocx(1, 1, pdffile, wordfile)
                    MsgBox("Document opgeslagen in:" + vbCrLf + wordfile, vbInformation, "Conversie voltooid")
                Catch ex As Exception
                End Try
                ' The status text is reset and formstatus(1) is called whether or not the
                ' conversion succeeded, matching the formstatus(0) call above.
                statusregel("Gereed.", 2)
                formstatus(1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click

    End Sub
End Class
