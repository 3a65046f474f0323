' Fills the form region's controls from shared module state and from the open mail item, and looks
' up a case through a web service. prefills binds ComboBox1 to DDL1DT, copies entries of
' lopend_docreg_inputarray and mailauteur into text boxes, and then walks DataGridView4 row by
' row. zaaknummers pulls candidate case numbers from the subject and, in mode 2, from the body
' into ComboBox2. Button1_Click sends ComboBox2's text to execwebservices and shows the result.
' Closing the region empties the temp and export folders. Most steps swallow their own exceptions,
' so one failing step does not stop the rest.
Option Compare Text

Imports System.ComponentModel
Imports Microsoft.Office.Tools.Outlook

Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.Windows.Forms
Imports Microsoft.Office.Tools
Imports System
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports OutlookAddIn.eu.zensatia.webservice01
Partial Public Class SOLLATRA
    Inherits Microsoft.Office.Tools.Outlook.FormRegionBase

    ''' <summary>
    ''' Each control assignment has its own Try, so a missing array entry or an empty data table
    ''' leaves only that control unfilled.
    ''' </summary>
    Private Function prefills()

        Try
            ' The binding is removed before Items.Clear, because a ComboBox does not allow its
            ' Items to be changed while DataSource is set.
            ComboBox1.DataSource = Nothing

            ' REMOVE ALL ITEMS
            ComboBox1.Items.Clear()

            ' The value and display columns are set before binding, and SelectedValue is set after
            ' it, so the selection is looked up by the "code" column of DDL1DT.
            ComboBox1.ValueMember = "code"
            ComboBox1.DisplayMember = "naam"

            ComboBox1.DataSource = DDL1DT
            ComboBox1.SelectedValue = lopend_docreg_inputarray(3, 3)

            ComboBox1.Update()
        Catch
        End Try

        Try
            TextBox1.Text = lopend_docreg_inputarray(3, 7)
        Catch
        End Try


        Try
            TextBox2.Text = lopend_docreg_inputarray(3, 8)
        Catch
        End Try

        Dim value
        Dim d
        Dim datatype
        Dim dataarray(,)

        Try
            TextBox4.Text = mailauteur
        Catch ex As Exception

        End Try


        ' Rows are the second dimension because ReDim Preserve can only resize the last dimension;
        ' four grid rows give dataarray(15, 3).
        ReDim dataarray(15, 0)
        For d = 0 To DataGridView4.Rows.Count - 1
            ReDim Preserve dataarray(15, d)
            dataarray(0, d) = DataGridView4.Rows(d).Cells(3).Value

            Try
                'formatting dates
                datatype = lopend_docreg_inputarray(6, 7)

                ' Datatype codes 1, 3 and 4 in lopend_docreg_inputarray(6, 7) select this branch,
                ' and the text is cut to 200 characters before it goes to validxmlstring.
                If datatype = 1 OrElse datatype = 3 OrElse datatype = 4 Then
                    Try
                        If Val(lopend_docreg_resultarray(4, 7)) = 7 Then
                            value = validxmlstring(Strings.Left(bepaalinhoudstring(lopend_docreg_resultarray(7, 7), lopend_docreg_resultarray, dataarray, d, 3, dataarray(4, d), bepaalnietleeg(7, 2, 3), 7, 3), 200), 1)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                'formatting dates
                datatype = lopend_docreg_inputarray(6, 8)

                ' The same handling for column 8 allows up to 1000 characters.
                If datatype = 1 OrElse datatype = 3 OrElse datatype = 4 Then
                    Try
                        If Val(lopend_docreg_resultarray(4, 8)) = 8 Then
                            value = validxmlstring(Strings.Left(bepaalinhoudstring(lopend_docreg_resultarray(7, 8), lopend_docreg_resultarray, dataarray, d, 3, dataarray(4, d), bepaalnietleeg(8, 2, 3), 8, 3), 1000), 1)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Every row gets the same code as the one preselected in ComboBox1.
                DataGridView4.Rows(d).Cells(7).Value = lopend_docreg_inputarray(3, 3)
            Catch ex As Exception
            End Try

        Next d


    End Function

    Private Function zaaknummers()

        Try
            Dim zaaknummersarray(0)
            Dim d As Integer = 0
            Dim startindex As Integer

            ' The pattern comes from tzaaknummerformaat, and IgnoreCase makes matching
            ' case-insensitive.
            Dim zaaknummerpatroon As New Regex(tzaaknummerformaat, RegexOptions.IgnoreCase)
            Dim MatchResult As Match

            ' Modes 1 and 2 both try the subject first. A subject match fills slot 0 and sets d to
            ' 1, so later body matches go after it.
            Select Case casematchingmode
                Case 1, 2
                    MatchResult = zaaknummerpatroon.Match(mailonderwerp, 0)
                    If MatchResult.Success Then
                        zaaknummersarray(0) = MatchResult.Value
                        d = 1
                    End If

            End Select

            Select Case casematchingmode
                Case 2
                    Dim mailbody As String
                    mailbody = mailitem.Body.ToString()
                    startindex = 0

                    ' Body scanning needs a pattern of at least three characters.
                    If Len(tzaaknummerformaat) >= 3 Then
                        Do
                            MatchResult = zaaknummerpatroon.Match(mailbody, startindex)

                            If MatchResult.Success Then
                                ReDim Preserve zaaknummersarray(d)
                                zaaknummersarray(d) = MatchResult.Value
                                ' The next search starts one character past the start of the last
                                ' match, not past its end, so matches that overlap are also
                                ' collected.
                                startindex = MatchResult.Index + 1
                                d = d + 1

                                ' The loop stops once UBound reaches 5. That caps the list at six
                                ' numbers, counting a subject match.
                                If UBound(zaaknummersarray) >= 5 Then
                                    Exit Do
                                End If

                            Else
                                Exit Do
                            End If

                        Loop

                    End If
            End Select

            Try
                ComboBox2.Items.Clear()
                ComboBox2.Items.AddRange(zaaknummersarray)
                ' The first number found is preselected, and Button1_Click reads it through
                ' ComboBox2.Text.
                ComboBox2.SelectedIndex = 0

            Catch
            End Try

        Catch
        End Try
    End Function

    Private Sub FormRegion1_FormRegionClosed(sender As Object, e As EventArgs) Handles Me.FormRegionClosed
        Try
            ' Both folders are emptied when the region closes, and a failure here is ignored.
            Call leegmap(tempfiledir)
            Call leegmap(exportfiledir)
        Catch
        End Try
    End Sub
    Sub mailtextmatch()

        Select Case textmatchingcontext
            Case 0

            Case 1
        End Select

    End Sub

    ''' <summary>
    ''' The form is switched with formstatus(0) while the request runs and with formstatus(1)
    ''' afterwards, and mailsavecheck runs last.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        formstatus(0)
        Call statusregel(resourcetekst("zaaksysteem_retrieve_text"), 1)

        Dim wsresponse As ws_caseobject

        zaaktestid = ComboBox2.Text
        Call leegmap(tempfiledir)
        ' The folders are emptied and CheckBox1 and Button6 are reset before each lookup, so
        ' nothing from an earlier case carries over.
        Call leegmap(exportfiledir)

        CheckBox1.Checked = False
        Button6.Enabled = False
        wsresponse = Nothing

        ' The fifth argument is 1 only when CheckBox3 is checked, and only then is DataGridView1
        ' refilled with the case's documents.
        Select Case CheckBox3.Checked
            Case False
                wsresponse = execwebservices(1, zaaktestid, "", "", 0, 0, 0, Nothing, Nothing, Nothing, Nothing)
            Case True
                wsresponse = execwebservices(1, zaaktestid, "", "", 1, 0, 0, Nothing, Nothing, Nothing, Nothing)
        End Select

        Label4.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label19.Text = ""

        ' A Nothing response marks the case invalid through geldigezaak and turns Button1 red.
        ' Otherwise Button1 turns light green.
        If wsresponse IsNot Nothing Then
            Label4.Text = wsresponse.ws_case_subject
            Label8.Text = wsresponse.ws_case_handler
            Label9.Text = wsresponse.ws_case_result_text
            Label10.Text = wsresponse.ws_case_type
            Label19.Text = wsresponse.ws_case_start

            geldigezaak = True


            Select Case CheckBox3.Checked
                Case True
                    DataGridView1.Rows.Clear()
                    Dim ctra As Integer

                    For ctra = 0 To wsresponse.ws_case_document.Count - 1
                        ' Empty document entries are skipped, so the grid can have fewer rows than
                        ' ws_case_document has items.
                        If wsresponse.ws_case_document(ctra) IsNot Nothing Then
                            DataGridView1.Rows.Add(wsresponse.ws_case_document(ctra).ws_casedoc_docid, wsresponse.ws_case_document(ctra).ws_casedoc_createdate, wsresponse.ws_case_document(ctra).ws_casedoc_title, wsresponse.ws_case_document(ctra).ws_casedoc_class)
                        End If
                    Next

            End Select

            Button1.BackColor = Color.LightGreen

        Else
            Button1.BackColor = Color.Red
            geldigezaak = False
        End If

        ' CheckBox3 is cleared after every lookup, so listing the documents must be asked for
        ' again on each click.
        CheckBox3.Checked = False
        Call statusregel("Gereed.", 2)

        formstatus(1)
        mailsavecheck()
    End Sub

End Class
