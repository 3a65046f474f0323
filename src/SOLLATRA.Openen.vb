' Option Compare Text makes string comparisons here case-insensitive. Each time the Outlook form
' region is shown, the selected mail item is read into shared fields. The form stays hidden while
' its controls are set up from settings, the viewersetup flag string and the web service status,
' and is then shown again. leesmailitem must run first because it fills mailitem and mailbijlagen,
' which the handler reads to label the body format and list the attachments. When the item is not
' a mail item, an internal error is reported and Button1 and Button2 are disabled instead.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Syncfusion.Licensing


Partial Public Class SOLLATRA
    Private Sub FormRegion1_FormRegionShowing(sender As Object, e As EventArgs) Handles Me.FormRegionShowing

        ' Runs before anything else because every later step that looks at mailitem or
        ' mailbijlagen depends on the values it sets.
        leesmailitem()

        ' The form stays hidden during setup so intermediate control states are not drawn; the
        ' last line makes it visible again.
        Me.Visible = False

        Dim i As Integer = 0

        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)

        inituser()
        inittabellen()

        Label16.Text = ""

        Label18.Text = My.Settings.res_ecm_system_name 'ECM systeem
        Label3.Text = My.Settings.res_ecm_case_object_name 'dossier
        Label5.Text = My.Settings.res_ecm_document_object_name 'document

        CheckBox3.Checked = False
        ComboBox1.Enabled = False

        DataGridView4.Rows.Clear()
        DataGridView1.Rows.Clear()

        Button2.Enabled = False
        Button2.BackColor = Color.White
        Button5.Enabled = False
        Button5.BackColor = Color.White

        PdfViewer1.Location = New System.Drawing.Point(1112, 8)

        ToolTip1.SetToolTip(PictureBox1, olwebserviceurl)
        ToolTip2.SetToolTip(Button1, resourcetekst("Button1_text"))
        ToolTip3.SetToolTip(Button5, resourcetekst("Button5_text"))
        ToolTip4.SetToolTip(Button2, resourcetekst("Button2_text"))
        ToolTip5.SetToolTip(DataGridView4, resourcetekst("DataGridView4_text"))
        ToolTip6.SetToolTip(PictureBox2, appinfotekst)

        ' viewersetup
        Select Case Mid(viewersetup, 7, 1)
            ' Character 7 of viewersetup decides whether TextBox1 is editable: 0 locks it, 1
            ' unlocks it, and any other character leaves the designer state. Characters 8 and 10
            ' do the same for TextBox2 and TextBox4.
            Case 0
                TextBox1.Enabled = False
                TextBox1.ReadOnly = True
            Case 1
                TextBox1.Enabled = True
                TextBox1.ReadOnly = False
        End Select
        Select Case Mid(viewersetup, 8, 1)
            Case 0
                TextBox2.Enabled = False
                TextBox2.ReadOnly = True
            Case 1
                TextBox2.Enabled = True
                TextBox2.ReadOnly = False
        End Select
        Select Case Mid(viewersetup, 10, 1)
            Case 0
                TextBox4.Enabled = False
                TextBox4.ReadOnly = True
            Case 1
                TextBox4.Enabled = True
                TextBox4.ReadOnly = False
        End Select

        Select Case wfm_webservice_type
            ' Service type 9 caps the three text boxes at 200, 1000 and 200 characters. Other
            ' types keep the designer limits.
            Case 9  ' xECM
                TextBox1.MaxLength = 200
                TextBox2.MaxLength = 1000
                TextBox4.MaxLength = 200
            Case Else
        End Select

        formstatus(0)

        ' Errors while emptying the temp and export folders are swallowed, so a locked leftover
        ' file does not stop the region from opening.
        Try
            statusregel("Initialiseren mappen...", 1)
            leegmap(tempfiledir)
            leegmap(exportfiledir)
        Catch
        End Try

        ' web service status
        Select Case wsasmxstatus
            ' Status 0 shows the red icon and 1 the green one. Any other value leaves the picture
            ' unchanged.
            Case 0
                PictureBox1.Image = My.Resources.redcheck_20x20
            Case 1
                PictureBox1.Image = My.Resources.greencheck_20x20
        End Select

        formstatus(1)

        If Not mailitem Is Nothing Then

            ' Mailbody status
            Select Case mailitem.BodyFormat
                Case Outlook.OlBodyFormat.olFormatHTML
                    Label16.Text = "(body: HTML)"
                Case Outlook.OlBodyFormat.olFormatPlain
                    Label16.Text = "(body: Plain)"
                Case Outlook.OlBodyFormat.olFormatRichText
                    Label16.Text = "(body: RTF)"
                Case Outlook.OlBodyFormat.olFormatUnspecified
                    Label16.Text = "(body: onbekend)"
            End Select

            statusregel("Evalueren bijlagen...", 1)

            ' Any failure while building the attachment grid is ignored, which can leave the grid
            ' partly filled.
            Try

                ' The confidentiality column stores the code field of DDL2DT rows and shows their
                ' naam field.
                Dim DataGridView4_Column7 As New DataGridViewComboBoxColumn
                DataGridView4_Column7.ValueMember = "code"
                DataGridView4_Column7.DisplayMember = "naam"
                DataGridView4_Column7.DataSource = DDL2DT

                DataGridView4_Column7.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                DataGridView4_Column7.HeaderText = "Vertrouwelijkheid"


                Try
                    ' Removes a column left at index 7 by an earlier showing, so it is not added
                    ' twice. The exception raised when there is no such column is ignored.
                    DataGridView4.Columns.RemoveAt(7)
                Catch ex As Exception
                End Try

                ' Add appends at the end, so Columns(7) below refers to this column only when
                ' seven other columns precede it.
                DataGridView4.Columns.Add(DataGridView4_Column7)

                ' Character 9 of viewersetup decides whether the confidentiality column can be
                ' edited.
                Select Case Mid(viewersetup, 9, 1)
                    Case "0"
                        DataGridView4.Columns(7).ReadOnly = True
                    Case "1"
                        DataGridView4.Columns(7).ReadOnly = False
                End Select

                ' The size test skips empty columns. With zero attachments, leesmailitem still
                ' creates one column (UBound 0) whose size is empty, so no row is added.
                For i = 0 To UBound(mailbijlagen, 2)
                    If mailbijlagen(3, i) > 0 Then
                        Select Case mailbijlagen(4, i)
                            Case 0

                                ' Cells in order: the tick flag from mailbijlagen(4), name, size
                                ' with "Kb", name twice, the attachment Index, nu(4), and an empty
                                ' confidentiality choice.
                                DataGridView4.Rows.Add(0, mailbijlagen(1, i),
                                                   mailbijlagen(3, i) & "Kb",
                                                   mailbijlagen(1, i), mailbijlagen(1, i), mailbijlagen(5, i), nu(4), Nothing)

                            Case 1
                                DataGridView4.Rows.Add(1, mailbijlagen(1, i),
                                                 mailbijlagen(3, i) & "Kb",
                                                 mailbijlagen(1, i), mailbijlagen(1, i), mailbijlagen(5, i), nu(4), Nothing)
                        End Select
                    End If
                Next

                DataGridView4.ClearSelection()
                DataGridView4.Update()

            Catch
            End Try

            ' Mode 0 leaves all seven body-format choices to the user. Modes 1 to 7 clear and lock
            ' every choice, copy the mode into bodysaveformat, and then tick only the matching
            ' button.
            Select Case bodysavemode
                Case 0
                    RadioButton1.Enabled = True
                    RadioButton2.Enabled = True
                    RadioButton3.Enabled = True
                    RadioButton4.Enabled = True
                    RadioButton5.Enabled = True
                    RadioButton6.Enabled = True
                    RadioButton7.Enabled = True
                Case 1 To 7
                    CheckBox1.Checked = False

                    RadioButton1.Enabled = False
                    RadioButton1.Checked = False
                    RadioButton2.Enabled = False
                    RadioButton2.Checked = False
                    RadioButton3.Enabled = False
                    RadioButton3.Checked = False
                    RadioButton4.Enabled = False
                    RadioButton4.Checked = False
                    RadioButton5.Enabled = False
                    RadioButton5.Checked = False
                    RadioButton6.Enabled = False
                    RadioButton6.Checked = False
                    RadioButton7.Enabled = False
                    RadioButton7.Checked = False

                    bodysaveformat = bodysavemode

                    ' Modes 4 and 5 map crosswise: mode 4 ticks RadioButton5 and mode 5 ticks
                    ' RadioButton4.
                    Select Case bodysavemode

                        Case 1
                            RadioButton1.Checked = True
                        Case 2
                            RadioButton2.Checked = True
                        Case 3
                            RadioButton3.Checked = True
                        Case 4
                            RadioButton5.Checked = True
                        Case 5
                            RadioButton4.Checked = True
                        Case 6
                            RadioButton6.Checked = True
                        Case 7
                            RadioButton7.Checked = True
                    End Select
            End Select

            statusregel("Emailbericht evalueren...", 1)

            ' Viewer, body format, body display, preview and the save and text checks run in this
            ' order, after bodysaveformat has been set above.
            initviewer()
            initmailbodyformat()
            toonmailbody()
            enablepreview()
            mailsavecheck()
            mailtextmatch()

        Else
            internalerror("204")
            Button1.BackColor = Color.White
            Button1.Enabled = False

            Button2.Enabled = False

        End If

        ' An unreachable web service turns Button1 and Button5 red and disables them, overriding
        ' any state set earlier in the handler.
        Select Case wsasmxstatus
            Case 0
                Button1.Enabled = False
                Button1.BackColor = Color.Red
                Button5.Enabled = False
                Button5.BackColor = Color.Red
                ComboBox2.Enabled = False
                TextBox3.Enabled = False
            Case 1

        End Select

        statusregel("Gereed.", 2)

        ' Marks the end of setup for code that reads regionstatus.
        regionstatus = 1

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' The mail variables come from the region's item. Attachment i fills column i-1 of
    ''' mailbijlagen: (1) file name, (3) size in Kb rounded up, (4) 1 for ticked, 0 for an image
    ''' below email_graphicfile_minimumsize Kb, (5) the attachment's Index.
    ''' </summary>
    Private Function leesmailitem()
        ' A non-mail item leaves mailitem as Nothing, which the showing handler checks, and
        ' returns Nothing without touching the other fields.
        mailitem = TryCast(Me.OutlookItem, Outlook.MailItem)
        If mailitem Is Nothing Then Return Nothing
        mailonderwerp = mailitem.Subject
        mailauteur = mailitem.SenderName
        email_afzender_naam = mailitem.SenderName
        email_afzender_adres = mailitem.SenderEmailAddress
        email_bericht_datum = mailitem.ReceivedTime
        ' Math.Max keeps at least one column, so the array exists even when there are no
        ' attachments.
        ReDim mailbijlagen(10, Math.Max(mailitem.Attachments.Count - 1, 0))
        For Each bijlage As Outlook.Attachment In mailitem.Attachments
            ' Outlook attachment indexes start at 1, so attachment 1 lands in column 0.
            Dim i As Integer = bijlage.Index - 1
            mailbijlagen(1, i) = bijlage.FileName
            ' Rounds up. For example, 1500 bytes gives 1500 / 1024 ≈ 1.46, which becomes 2 Kb.
            mailbijlagen(3, i) = CInt(Math.Ceiling(bijlage.Size / 1024))
            mailbijlagen(4, i) = 1
            Select Case UCase(IO.Path.GetExtension(bijlage.FileName))
                Case ".JPG", ".JPEG", ".BMP", ".PNG", ".TIF", ".TIFF", ".GIF"
                    ' Example: a 3 Kb PNG with a minimum size of 5 is left unticked, while a 6 Kb
                    ' PNG stays ticked.
                    If mailbijlagen(3, i) < email_graphicfile_minimumsize Then mailbijlagen(4, i) = 0
            End Select
            mailbijlagen(5, i) = bijlage.Index
        Next
        Return mailitem
    End Function

End Class
