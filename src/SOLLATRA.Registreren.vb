' Handles the registration button of an Outlook form region. It turns the per-field settings in
' lopend_docreg_inputarray into values in lopend_docreg_resultarray, gathers the mail body and the
' checked attachments into a document table, and sends fields, attributes and documents in one
' execwebservices call. In each input column, row 4 picks how that field is filled and row 3 holds
' its stored value. Each filled result column becomes one ws_metareg_fields_content. The arrays
' and most other state used here are declared outside this method, and some fields write back into
' input row 3, so edits outlive the click. Option Compare Text makes string comparisons in this
' file case-insensitive.
Option Compare Text

Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.Office.Tools
Imports System.Web.Services.Protocols
Imports System.Net.NetworkInformation
Imports Microsoft.Office.Interop
Imports Syncfusion.XlsIO
Imports Syncfusion.DocIO
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.OfficeChart
Imports Syncfusion.Drawing
Imports System.Drawing.Image
Imports Syncfusion.OfficeChartToImageConverter
Imports Syncfusion.DocToPDFConverter
Imports Syncfusion.ExcelToPDFConverter
Imports System.ComponentModel
Imports System.Net.Mail


Partial Public Class SOLLATRA
    Inherits Microsoft.Office.Tools.Outlook.FormRegionBase

    ''' <summary>
    ''' Does nothing unless profielobject is set. The steps run in a fixed order. Fields are filled
    ''' first because the document table copies result values from them (row 1 of columns 7 and 8,
    ''' row 5 of column 10). The koppelmode block then overrides field 14. Finally the three request
    ''' arrays are built and sent.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click


        Dim documentclass As eu.zensatia.webservice01.ws_metareg_docclasses
        Dim kenmerken As eu.zensatia.webservice01.ws_metareg_elements_content()
        Dim metatags As eu.zensatia.webservice01.ws_metareg_fields_content()
        Dim documenten As eu.zensatia.webservice01.ws_metareg_documents_content()

        Dim t As Object
        Dim object_documenten(,) As Object

        ' Starts True and turns False as soon as any document cannot be saved or built; while
        ' False, the web service is not called and the registration counts as failed.
        Dim flag_document As Boolean

        flag_document = True

        Dim metarowcount As Integer = 0

        If profielobject IsNot Nothing Then

            ' Each Select below reads the mode in row 4 of one input column. Modes 1 and 4 fill
            ' result row 1, modes 2 and 3 leave it as it was, and a mode outside 1 to 4 matches no
            ' case and also leaves it.
            Select Case lopend_docreg_inputarray(4, 1)
                Case 1
                    lopend_docreg_resultarray(1, 1) = lopend_docreg_inputarray(3, 1)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 1) = lopend_docreg_inputarray(3, 1)
            End Select

            Select Case lopend_docreg_inputarray(4, 2)
                Case 1
                    Try
                        ' If email_bericht_datum cannot be converted to a date, the empty Catch
                        ' leaves result row 1 of field 2 as it was and registration continues.
                        lopend_docreg_resultarray(1, 2) = CDate(email_bericht_datum)
                    Catch
                    End Try
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 2) = lopend_docreg_inputarray(3, 2)
            End Select
            Select Case lopend_docreg_inputarray(4, 3)
                Case 1
                    ' Field 3 takes the combo box selection in both modes 1 and 4, ignoring the
                    ' stored value in input row 3.
                    lopend_docreg_resultarray(1, 3) = ComboBox1.SelectedValue
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 3) = ComboBox1.SelectedValue
            End Select

            Select Case lopend_docreg_inputarray(4, 4)
                Case 1
                    lopend_docreg_resultarray(1, 4) = lopend_docreg_inputarray(3, 4)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 4) = lopend_docreg_inputarray(3, 4)
            End Select

            Select Case lopend_docreg_inputarray(4, 7)
                Case 1
                    lopend_docreg_resultarray(1, 7) = TextBox1.Text
                Case 2, 3
                Case 4
                    ' Mode 4 first writes the text box into input row 3, so the edit stays in the
                    ' shared input array. It then copies input row 13 to result row 7 (sent as the
                    ' formula) and the mode itself to result row 8. For example, mode 4 sends
                    ' option01 = 4 for this field.
                    lopend_docreg_inputarray(3, 7) = TextBox1.Text
                    lopend_docreg_resultarray(1, 7) = lopend_docreg_inputarray(3, 7)
                    lopend_docreg_resultarray(7, 7) = lopend_docreg_inputarray(13, 7)
                    lopend_docreg_resultarray(8, 7) = lopend_docreg_inputarray(4, 7)
            End Select


            Select Case lopend_docreg_inputarray(4, 8)
                Case 1
                    lopend_docreg_resultarray(1, 8) = TextBox2.Text
                Case 2, 3
                Case 4
                    lopend_docreg_inputarray(3, 8) = TextBox2.Text
                    lopend_docreg_resultarray(1, 8) = lopend_docreg_inputarray(3, 8)
                    lopend_docreg_resultarray(7, 8) = lopend_docreg_inputarray(13, 8)
                    lopend_docreg_resultarray(8, 8) = lopend_docreg_inputarray(4, 8)
            End Select

            Select Case lopend_docreg_inputarray(4, 9)
                Case 1
                    lopend_docreg_resultarray(1, 9) = lopend_docreg_inputarray(3, 9)
                Case 2, 3
                Case 4
                    ' Field 9 is the reverse of field 12: mode 4 replaces the stored value with
                    ' the mail subject, while mode 1 keeps the stored value.
                    lopend_docreg_inputarray(3, 9) = mailonderwerp
                    lopend_docreg_resultarray(1, 9) = lopend_docreg_inputarray(3, 9)
                    lopend_docreg_resultarray(7, 9) = lopend_docreg_inputarray(13, 9)
                    lopend_docreg_resultarray(8, 9) = lopend_docreg_inputarray(4, 9)
            End Select

            ' Field 10 has no Case 2, so mode 2 leaves it unchanged. Modes 1 and 4 send the
            ' profile's case type code, while mode 3 sends the stored value. In every filled mode,
            ' result row 5 gets the stored value, which the document table later copies into row
            ' 7.
            Select Case lopend_docreg_inputarray(4, 10)
                Case 1
                    lopend_docreg_resultarray(1, 10) = profielobject.ws_profile_casetype_code
                    lopend_docreg_resultarray(2, 10) = lopend_docreg_inputarray(2, 10)
                    lopend_docreg_resultarray(5, 10) = lopend_docreg_inputarray(3, 10)
                Case 3
                    lopend_docreg_resultarray(1, 10) = lopend_docreg_inputarray(3, 10)
                    lopend_docreg_resultarray(2, 10) = lopend_docreg_inputarray(2, 10)
                    lopend_docreg_resultarray(5, 10) = lopend_docreg_inputarray(3, 10)
                Case 4
                    lopend_docreg_resultarray(1, 10) = profielobject.ws_profile_casetype_code
                    lopend_docreg_resultarray(2, 10) = lopend_docreg_inputarray(2, 10)
                    lopend_docreg_resultarray(5, 10) = lopend_docreg_inputarray(3, 10)
            End Select

            Select Case lopend_docreg_inputarray(4, 11)
                Case 1
                    lopend_docreg_resultarray(1, 11) = lopend_docreg_inputarray(3, 11)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 11) = lopend_docreg_inputarray(3, 11)
            End Select

            Select Case lopend_docreg_inputarray(4, 12)
                Case 1
                    lopend_docreg_resultarray(1, 12) = mailonderwerp
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 12) = lopend_docreg_inputarray(3, 12)
            End Select

            Select Case lopend_docreg_inputarray(4, 13)
                Case 1
                    ' Mode 1 lets bepaalbehandelaar pick the handler from the stored case type and
                    ' the numeric value of standaardprofiel. The code and type read on the next
                    ' two lines are taken right after that call.
                    bepaalbehandelaar(lopend_docreg_inputarray(3, 10), Val(standaardprofiel))
                    lopend_docreg_resultarray(1, 13) = uni_res_behandelaar_code
                    lopend_docreg_resultarray(2, 13) = uni_res_behandelaar_type
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 13) = lopend_docreg_inputarray(3, 13)
                    lopend_docreg_resultarray(2, 13) = lopend_docreg_inputarray(5, 13)
            End Select

            ' Field 14 is copied regardless of mode, but the koppelmode block further down may
            ' overwrite it with "3" or "5".
            lopend_docreg_resultarray(1, 14) = lopend_docreg_inputarray(3, 14)

            'LET OP: in defaults vervallen. In migratie mag de zaaktype classificatie namelijk wel met default worden ingevoerd!!!

            lopend_docreg_resultarray(1, 15) = lopend_docreg_inputarray(8, 15)
            ' Field 15 ignores its mode. Row 1 comes from input row 8 (set on the line above), row
            ' 2 from input row 3, and rows 3 to 5 are emptied on every click.
            lopend_docreg_resultarray(2, 15) = lopend_docreg_inputarray(3, 15)
            lopend_docreg_resultarray(3, 15) = "" 'decryptie code, default leeg
            lopend_docreg_resultarray(4, 15) = "" 'scheidingsteken
            lopend_docreg_resultarray(5, 15) = "" 'lengte

            Select Case lopend_docreg_inputarray(4, 16)
                Case 1
                    lopend_docreg_resultarray(1, 16) = lopend_docreg_inputarray(3, 16)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 16) = lopend_docreg_inputarray(3, 16)
            End Select

            Select Case lopend_docreg_inputarray(4, 17)
                Case 1
                    lopend_docreg_resultarray(1, 17) = lopend_docreg_inputarray(3, 17)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 17) = lopend_docreg_inputarray(3, 17)
            End Select

            Select Case lopend_docreg_inputarray(4, 18)
                Case 1
                    ' Mode 1 stores whatever nu(4) returns; mode 4 keeps the stored value.
                    lopend_docreg_resultarray(1, 18) = nu(4)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 18) = lopend_docreg_inputarray(3, 18)
            End Select

            Select Case lopend_docreg_inputarray(4, 19)
                Case 1
                    lopend_docreg_resultarray(1, 19) = lopend_docreg_inputarray(3, 19)
                Case 2, 3
                Case 4
                    lopend_docreg_inputarray(3, 19) = mailonderwerp 'typetekst zaak is gelijk aan onderwerp document hier als default in 19
                    lopend_docreg_resultarray(1, 19) = lopend_docreg_inputarray(3, 19)
                    lopend_docreg_resultarray(7, 19) = lopend_docreg_inputarray(13, 19)
                    lopend_docreg_resultarray(8, 19) = lopend_docreg_inputarray(4, 19)
            End Select

            lopend_docreg_resultarray(1, 20) = zaaktestid 'let op: voorbereiding in ophalen bestaande zaken: nieuwe zaaksleutel wordt na aanmaken zaak geretourneerd. zie argument 20 van aanroep mailitem_move

            Select Case lopend_docreg_inputarray(4, 21)
                Case 1
                    ' Field 21 is derived from zaaktestid: an empty zaaktestid gives 1 and any
                    ' other text gives 0.
                    If zaaktestid <> "" Then
                        lopend_docreg_resultarray(1, 21) = 0
                    Else
                        lopend_docreg_resultarray(1, 21) = 1
                    End If
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 21) = lopend_docreg_inputarray(3, 21)
            End Select

            'Rem: bij onder geen omstandigheden komt er automatisch een nieuwe expiration date in het veld!!!

            Select Case lopend_docreg_inputarray(4, 22)
                Case 1, 2, 3
                    ' Unlike the other fields, modes 2 and 3 also take TextBox4 here, so only mode
                    ' 4 differs: it also writes the text back into input row 3 and copies the
                    ' formula and mode.
                    lopend_docreg_resultarray(1, 22) = TextBox4.Text
                Case 4
                    lopend_docreg_inputarray(3, 22) = TextBox4.Text
                    lopend_docreg_resultarray(1, 22) = lopend_docreg_inputarray(3, 22)
                    lopend_docreg_resultarray(7, 22) = lopend_docreg_inputarray(13, 22)
                    lopend_docreg_resultarray(8, 22) = lopend_docreg_inputarray(4, 22)
            End Select

            Select Case lopend_docreg_inputarray(4, 23)
                Case 1
                    lopend_docreg_resultarray(1, 23) = lopend_docreg_inputarray(3, 23)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 23) = lopend_docreg_inputarray(3, 23)
            End Select

            Select Case lopend_docreg_inputarray(4, 24)
                Case 1
                    lopend_docreg_resultarray(1, 24) = lopend_docreg_inputarray(3, 24)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 24) = lopend_docreg_inputarray(3, 24)
            End Select

            Select Case lopend_docreg_inputarray(4, 25)
                Case 1
                    lopend_docreg_resultarray(1, 25) = lopend_docreg_inputarray(3, 25)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 25) = lopend_docreg_inputarray(3, 25)
            End Select
            Select Case lopend_docreg_inputarray(4, 26)
                Case 1
                    lopend_docreg_resultarray(1, 26) = lopend_docreg_inputarray(3, 26)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 26) = lopend_docreg_inputarray(3, 26)
            End Select
            Select Case lopend_docreg_inputarray(4, 27)
                Case 1
                    lopend_docreg_resultarray(1, 27) = lopend_docreg_inputarray(3, 27)
                Case 2, 3
                Case 4
                    lopend_docreg_resultarray(1, 27) = lopend_docreg_inputarray(3, 27)
            End Select

            ' Row 12 of each input column becomes result row 6, sent as the application value.
            ' Both arrays must have at least 31 columns (index 30), or this loop throws before
            ' anything is sent.
            For t = 1 To 30
                lopend_docreg_resultarray(6, t) = lopend_docreg_inputarray(12, t)
            Next

            ' Each column of object_documenten is one document. Rows 0 to 8 hold the path, a body
            ' flag, confidentiality, type, subject, content, type text, case reference and the
            ' field 19 text. Row 11 holds a migration code and row 12 the attachment index.
            ReDim object_documenten(12, 0)

            Dim object_document_counter As Integer = 0

            Dim bodybestand As Object

            Select Case CheckBox1.Checked
                Case False
                    object_document_counter = 0
                    metarowcount = 0
                Case True
                    ' The body registered is the file that bodytekst has just written, in the format
                    ' chosen.
                    bodybestand = bodytekst(mailitem, tempfiledir, bodysaveformat, 0)
                    object_documenten(0, 0) = bodybestand(0)
                    object_documenten(1, 0) = 1 ' counter document indien meerdere documenten
                    object_documenten(2, 0) = lopend_docreg_inputarray(3, 3) 'conf level 
                    object_documenten(3, 0) = lopend_docreg_inputarray(3, 4) 'type document
                    object_documenten(4, 0) = lopend_docreg_resultarray(1, 7) 'onderwerp document
                    object_documenten(5, 0) = lopend_docreg_resultarray(1, 8) 'inhoud document
                    object_documenten(6, 0) = lopend_docreg_inputarray(3, 9) 'typetekst document
                    object_documenten(7, 0) = lopend_docreg_resultarray(5, 10) 'zaakreferentie document
                    object_documenten(8, 0) = lopend_docreg_inputarray(3, 19)
                    ' Outlook attachment indexes start at 1, so index 0 matches no attachment at
                    ' the save loop below and the body file written by bodytekst is not
                    ' overwritten.
                    object_documenten(12, 0) = 0 'ordernummer bestandsnaam
                    metarowcount = 1
                    object_document_counter = 1
                    ' Result column 0 gets the body path, but the field loop further down starts
                    ' at column 1, so this value is not sent as a field.
                    lopend_docreg_resultarray(1, 0) = object_documenten(0, 0)
            End Select

            Dim z As Integer

            ' Only grid rows whose first cell equals 1 become documents. Cell 1 holds the file
            ' name under exportfiledir, cells 3 and 4 the subject and content, and cell 5 the
            ' attachment index.
            For z = 0 To DataGridView4.Rows.Count - 1
                With DataGridView4.Rows(z).Cells(0)
                    Select Case .Value
                        Case 1
                            ' The table grows by one column per checked row. With the body
                            ' unchecked the counter starts at 0, so the first checked row fills
                            ' the column created by the ReDim above.
                            ReDim Preserve object_documenten(12, object_document_counter)
                            object_documenten(0, object_document_counter) = exportfiledir + "\" + DataGridView4.Rows(z).Cells(1).Value
                            object_documenten(1, object_document_counter) = 0 'overmatig
                            object_documenten(2, object_document_counter) = lopend_docreg_inputarray(3, 3) 'conf level 
                            object_documenten(3, object_document_counter) = lopend_docreg_inputarray(3, 4) 'type document
                            object_documenten(4, object_document_counter) = DataGridView4.Rows(z).Cells(3).Value
                            object_documenten(5, object_document_counter) = DataGridView4.Rows(z).Cells(4).Value
                            object_documenten(6, object_document_counter) = lopend_docreg_inputarray(3, 9)
                            object_documenten(7, object_document_counter) = lopend_docreg_resultarray(5, 10)
                            object_documenten(8, object_document_counter) = lopend_docreg_inputarray(3, 19)
                            object_documenten(11, object_document_counter) = "" 'migratiecode niet uitgevuld bij documenten, alleen bij metadata
                            ' Val turns the grid text into the number that is compared with
                            ' Attachment.Index when the file is saved; text without leading digits
                            ' gives 0, which matches no attachment.
                            object_documenten(12, object_document_counter) = Val(DataGridView4.Rows(z).Cells(5).Value)
                            object_document_counter = object_document_counter + 1
                    End Select
                End With
            Next

            ' These cases overwrite field 14 after its regular fill. With koppelmode 0 and a valid
            ' case it becomes "3". With koppelmode 1, a valid case with an invalid document gives
            ' "3" and an invalid case gives "5". Every other combination keeps the copied value.
            Select Case koppelmode
                Case 0
                    Select Case geldigezaak
                        Case True
                            lopend_docreg_resultarray(1, 14) = "3"
                        Case False

                    End Select
                Case 1
                    Select Case geldigezaak
                        Case True
                            Select Case geldigdocument
                                Case True
                                    Select Case toevoegenaanbestaanddocument
                                        Case 0
                                        Case 1
                                    End Select
                                Case False
                                    lopend_docreg_resultarray(1, 14) = "3"
                            End Select
                        Case False
                            lopend_docreg_resultarray(1, 14) = "5"
                    End Select
            End Select


            Dim h As Integer

            ' Each result column from 1 up to the array's upper bound becomes one field record.
            ' Element 0 of metatags is created by the ReDim but never filled.
            For h = 1 To UBound(lopend_docreg_resultarray, 2)

                ReDim Preserve metatags(h)

                Dim tag As New eu.zensatia.webservice01.ws_metareg_fields_content

                tag.ws_metareg_field_value = lopend_docreg_resultarray(1, h)

                Try
                    ' Val reads leading digits, so "12abc" gives 12 and "abc" gives 0. The Catch
                    ' covers values Val cannot take and also falls back to 0; rows 6 and 8 below
                    ' follow the same rule.
                    tag.ws_metareg_field_fixed = Val(lopend_docreg_resultarray(2, h))
                Catch
                    tag.ws_metareg_field_fixed = 0
                End Try

                tag.ws_metareg_field_default = lopend_docreg_resultarray(3, h)
                tag.ws_metareg_field_fcode = lopend_docreg_resultarray(4, h)
                tag.ws_metareg_field_05 = lopend_docreg_resultarray(5, h)

                Try
                    tag.ws_metareg_field_application = Val(lopend_docreg_resultarray(6, h))
                Catch ex As System.Exception
                    tag.ws_metareg_field_application = 0
                End Try

                tag.ws_metareg_field_formula = lopend_docreg_resultarray(7, h)

                Try
                    tag.ws_metareg_field_option01 = Val(lopend_docreg_resultarray(8, h))
                Catch ex As System.Exception
                    tag.ws_metareg_field_option01 = 0
                End Try

                metatags(h) = tag

            Next

            Dim j As Integer

            ' Column 0 holds the first extra attribute once a negative field row filled it (its row
            ' 6 negative); without attributes it stays empty and is not sent.
            For j = If(lopend_docreg_kenmerken_array(6, 0) < 0, 0, 1) To UBound(lopend_docreg_kenmerken_array, 2)

                ReDim Preserve kenmerken(j)

                Dim kenmerk As New eu.zensatia.webservice01.ws_metareg_elements_content

                ' If any assignment fails, the empty Catch leaves kenmerken(j) as Nothing while
                ' the slot still exists, so the request carries an empty entry rather than
                ' stopping.
                Try
                    kenmerk.ws_metareg_element_code = lopend_docreg_kenmerken_array(0, j)
                    kenmerk.ws_metareg_element_fixed = lopend_docreg_kenmerken_array(1, j)
                    kenmerk.ws_metareg_element_label = lopend_docreg_kenmerken_array(2, j)
                    kenmerk.ws_metareg_element_default = lopend_docreg_kenmerken_array(3, j)
                    kenmerk.ws_metareg_element_option01 = lopend_docreg_kenmerken_array(4, j)
                    kenmerk.ws_metareg_element_seq = lopend_docreg_kenmerken_array(5, j)
                    kenmerk.ws_metareg_element_application = lopend_docreg_kenmerken_array(6, j)
                    kenmerk.ws_metareg_element_required = lopend_docreg_kenmerken_array(7, j)
                    kenmerk.ws_metareg_element_value_code = lopend_docreg_kenmerken_array(8, j)
                    kenmerk.ws_metareg_element_classindex = lopend_docreg_kenmerken_array(9, j)
                    kenmerk.ws_metareg_element_manager = lopend_docreg_kenmerken_array(10, j)
                    kenmerk.ws_metareg_element_datatype = lopend_docreg_kenmerken_array(11, j)
                    kenmerk.ws_metareg_element_datelength1 = lopend_docreg_kenmerken_array(12, j)
                    kenmerk.ws_metareg_element_datalength2 = lopend_docreg_kenmerken_array(13, j)
                    kenmerk.ws_metareg_element_class = lopend_docreg_kenmerken_array(14, j)
                    kenmerk.ws_metareg_element_name = lopend_docreg_kenmerken_array(15, j)
                    kenmerk.ws_metareg_element_formula = lopend_docreg_kenmerken_array(16, j)
                    kenmerk.ws_metareg_element_value_string = lopend_docreg_kenmerken_array(17, j)

                    kenmerken(j) = kenmerk

                Catch ex As System.Exception

                End Try

            Next

            ' One document record is built per table column, including column 0 whether it holds
            ' the body or the first checked attachment.
            For i As Integer = 0 To UBound(object_documenten, 2)

                ReDim Preserve documenten(i)
                Dim document As New eu.zensatia.webservice01.ws_metareg_documents_content

                ' If saving the attachment throws, documenten(i) stays Nothing, the remaining
                ' documents are still processed and flag_document keeps the registration from
                ' being sent.
                Try

                    For attachmentindex As Integer = 1 To mailitem.Attachments.Count
                        ' The attachment whose Index equals the document's row 12 is saved to the
                        ' path in row 0 before the record refers to that path. At most one
                        ' attachment is saved per document because the loop exits on the first
                        ' match.
                        If mailitem.Attachments(attachmentindex).Index = object_documenten(12, i) Then
                            mailitem.Attachments(attachmentindex).SaveAsFile(object_documenten(0, i))
                            Exit For
                        End If
                    Next

                    document.ws_metareg_document_filename = object_documenten(0, i)
                    document.ws_metareg_document_memo = object_documenten(1, i)
                    document.ws_metareg_document_conf = object_documenten(2, i)
                    document.ws_metareg_document_type = object_documenten(3, i)
                    document.ws_metareg_document_subject = object_documenten(4, i)
                    document.ws_metareg_document_content = object_documenten(5, i)
                    document.ws_metareg_document_ref = object_documenten(6, i)
                    document.ws_metareg_document_dsp = object_documenten(7, i)
                    document.ws_metareg_document_memo = object_documenten(8, i)
                    document.ws_metareg_document_init = object_documenten(9, i)
                    document.ws_metareg_document_class = object_documenten(10, i)
                    document.ws_metareg_document_docdate = object_documenten(11, i)
                    document.ws_metareg_document_free = object_documenten(12, i)

                    documenten(i) = document

                Catch ex As System.Exception
                    flag_document = False

                End Try

            Next

            statusregel("Registratie documenten...", 1)
            formstatus(0)

            ' The status line and form state are restored both after the call and in the Catch, so
            ' the form is re-enabled even when execwebservices throws.
            Try

                Dim result As Integer

                ' A result of 1 is treated as success and any other value as failure. A document
                ' that could not be saved leaves result at 0.
                If flag_document Then result = execwebservices(2, "", "", "", 0, 0, 0, metatags, kenmerken, documenten, documentclass)

                statusregel("Gereed.", 2)
                formstatus(1)

                If result = 1 Then

                    ' Feedback depends on the app_registration_feedback setting: 1 shows a message
                    ' box, while 2 and any other value show nothing.
                    Select Case My.Settings.app_registration_feedback
                        Case 1
                            MsgBox("Registratie voltooid.", vbInformation, "Mededeling")
                        Case 2

                    End Select

                Else

                    Select Case My.Settings.app_registration_feedback
                        Case 1
                            MsgBox("Registratie mislukt!", vbExclamation, "Mededeling")
                        Case 2

                    End Select

                End If

            Catch ex As System.Exception
                statusregel("Gereed.", 2)
                formstatus(1)

            End Try

        End If

    End Sub

End Class
