' Keeps the SOLLATRA form's controls in step with the mail being filed. It gates Button2 and the
' document controls by link mode, maps the body-format radio buttons to bodysaveformat, and
' renders the mail body into PdfViewer1 through bodytekst. The render handlers run only while
' regionstatus is 1, except RadioButton2's, and each render uses statusregel to show a busy label
' and then a ready one. formstatus(0) saves and disables twelve controls in objectstatus, and
' formstatus(1) puts them back, so the two calls must come as a pair.
Option Compare Text
Imports htmlagility = HtmlAgilityPack
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports System.Resources.ResXFileRef

Partial Public Class SOLLATRA
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'Alles selecteren

        Try
            ' Cell 0 is set to 1 row by row; an exception from any row is swallowed, so rows
            ' before it stay ticked and the rest are left as they were.
            For i = 0 To DataGridView4.Rows.Count - 1
                DataGridView4.Rows(i).Cells(0).Value = 1
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'Derselecteren
        Try
            ' ClearSelection empties SelectedRows, which enablepreview reads, but Button6 is not
            ' re-evaluated here; the ticks in cell 0 are a separate value and are reset below.
            DataGridView4.ClearSelection()
            Try
                For i = 0 To DataGridView4.Rows.Count - 1
                    DataGridView4.Rows(i).Cells(0).Value = 0
                Next
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The body is re-rendered only when regionstatus is 1; any other value leaves the preview
        ' and Button6 untouched.
        Select Case regionstatus
            Case 1
                toonmailbody()
                enablepreview()
        End Select
    End Sub

    Private Function mailsavecheck()
        ' initdocregprofiel runs before koppelmode, geldigezaak and toevoegenaanbestaanddocument
        ' are read, so those reads see whatever it leaves; Val turns a non-numeric
        ' standaardprofiel into 0.
        initdocregprofiel(Val(standaardprofiel), 0)
        Select Case koppelmode
            Case 0 'Algemene mail
                ' In general-mail mode Button2 is usable only when geldigezaak is True, and
                ' DataGridView2 stays off; a koppelmode other than 0 or 1 changes neither control.
                If geldigezaak = True Then
                    Button2.Enabled = True
                    Button2.BackColor = Color.LightGreen
                Else
                    Button2.Enabled = False
                    Button2.BackColor = Color.White
                End If
                DataGridView2.Enabled = False
            Case 1 'Pesonlijke mail
                Button2.Enabled = True
                Button2.BackColor = Color.LightGreen
                DataGridView2.Enabled = True
        End Select
        Select Case toevoegenaanbestaanddocument
            Case 0
                TextBox3.Enabled = False
                Button5.Enabled = False
                ComboBox1.Enabled = False
            ' Value 1 enables TextBox3 and Button5 but leaves ComboBox1 in whatever state it
            ' already has.
            Case 1
                TextBox3.Enabled = True
                Button5.Enabled = True
        End Select
        prefills()
    End Function
    ''' <summary>
    ''' The event fires both for the option losing the check and for the one gaining it, and the
    ''' Checked test keeps the cleared one from writing. For example, checking RadioButton4 finds it
    ''' at array index 4, so bodysaveformat becomes 5.
    ''' </summary>
    Private Sub bodyformaat_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged
        ' bodysaveformat follows the checked option, by the mapping of FormRegionShowing: format 4
        ' is RadioButton5 and format 5 RadioButton4.
        If sender.Checked Then bodysaveformat = Array.IndexOf({RadioButton1, RadioButton2, RadioButton3, RadioButton5, RadioButton4, RadioButton6, RadioButton7}, sender) + 1
    End Sub
    ''' <summary>
    ''' For RadioButton1 this runs alongside bodyformaat_CheckedChanged, on both checking and
    ''' unchecking, so leaving the HTML option also re-renders when regionstatus is 1.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        Select Case regionstatus
            Case 1
                toonmailbody()
                enablepreview()
        End Select
    End Sub
    ''' <summary>
    ''' Only bodysavemode 0 does anything: all seven options are enabled and cleared, then the one
    ''' that matches mailitem.BodyFormat is checked.
    ''' </summary>
    Private Function initmailbodyformat()
        Select Case bodysavemode
            Case 0
                RadioButton1.Enabled = True
                RadioButton1.Checked = False
                RadioButton2.Enabled = True
                RadioButton2.Checked = False
                RadioButton3.Enabled = True
                RadioButton3.Checked = False
                RadioButton4.Enabled = True
                RadioButton4.Checked = False
                RadioButton5.Enabled = True
                RadioButton5.Checked = False
                RadioButton6.Enabled = True
                RadioButton6.Checked = False
                RadioButton7.Enabled = True
                RadioButton7.Checked = False
                ' Clearing first leaves no option checked when the format matches none of the four
                ' cases. Checking an option also raises bodyformaat_CheckedChanged, which writes
                ' the same bodysaveformat value, and a change to RadioButton1 or RadioButton2 can
                ' trigger a render through their own handlers.
                Select Case mailitem.BodyFormat
                    Case Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                        bodysaveformat = 1
                        RadioButton1.Checked = True
                    Case Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                        bodysaveformat = 3
                        RadioButton3.Checked = True
                    Case Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatRichText
                        bodysaveformat = 2
                        RadioButton2.Checked = True
                    Case Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatUnspecified
                        bodysaveformat = 7
                        RadioButton7.Checked = True
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Mode 1 shows a busy look (yellow on black) and mode 2 a ready look; any other mode leaves
    ''' the text and colours unchanged. Update repaints the label at once, so the text shows even
    ''' while the calling code keeps the UI thread busy.
    ''' </summary>
    Private Function statusregel(tekst As String, mode As Integer)
        Select Case mode
            Case 1
                statuslabel.BackColor = Color.Black
                statuslabel.ForeColor = Color.Yellow
                statuslabel.Text = tekst
            Case 2
                statuslabel.BackColor = Color.Azure
                statuslabel.ForeColor = Color.Black
                statuslabel.Text = tekst
        End Select
        statuslabel.Update()
    End Function
    Private Function formstatus(mode As Integer)
        Select Case mode
            ' Each control's Enabled is recorded in objectstatus(1) to (12), with index 0 unused,
            ' before everything is disabled. Calling mode 0 twice before mode 1 overwrites the
            ' saved states with False, and the form would then stay locked.
            Case 0
                objectstatus(1) = Button1.Enabled
                objectstatus(2) = Button2.Enabled
                objectstatus(3) = Button3.Enabled
                objectstatus(4) = Button4.Enabled
                objectstatus(5) = Button5.Enabled
                objectstatus(6) = ComboBox1.Enabled
                objectstatus(7) = DataGridView2.Enabled
                objectstatus(8) = ComboBox2.Enabled
                objectstatus(9) = Button6.Enabled
                objectstatus(10) = Button7.Enabled
                objectstatus(11) = DataGridView1.Enabled
                objectstatus(12) = DataGridView4.Enabled

                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button6.Enabled = False
                Button7.Enabled = False
                ComboBox1.Enabled = False
                ComboBox2.Enabled = False
                DataGridView2.Enabled = False
                DataGridView1.Enabled = False
                DataGridView4.Enabled = False

            ' The stored flags are copied back one by one; without a prior mode 0, whatever
            ' objectstatus already holds is applied.
            Case 1
                Select Case objectstatus(1)
                    Case True
                        Button1.Enabled = True
                    Case False
                        Button1.Enabled = False
                End Select
                Select Case objectstatus(2)
                    Case True
                        Button2.Enabled = True
                    Case False
                        Button2.Enabled = False
                End Select
                Select Case objectstatus(3)
                    Case True
                        Button3.Enabled = True
                    Case False
                        Button3.Enabled = False
                End Select
                Select Case objectstatus(4)
                    Case True
                        Button4.Enabled = True
                    Case False
                        Button4.Enabled = False
                End Select
                Select Case objectstatus(5)
                    Case True
                        Button5.Enabled = True
                    Case False
                        Button5.Enabled = False
                End Select
                Select Case objectstatus(6)
                    Case True
                        ComboBox1.Enabled = True
                    Case False
                        ComboBox1.Enabled = False
                End Select
                Select Case objectstatus(7)
                    Case True
                        DataGridView2.Enabled = True
                    Case False
                        DataGridView2.Enabled = False
                End Select
                Select Case objectstatus(8)
                    Case True
                        ComboBox2.Enabled = True
                    Case False
                        ComboBox2.Enabled = False
                End Select
                Select Case objectstatus(9)
                    Case True
                        Button6.Enabled = True
                    Case False
                        Button6.Enabled = False
                End Select
                Select Case objectstatus(10)
                    Case True
                        Button7.Enabled = True
                    Case False
                        Button7.Enabled = False
                End Select
                Select Case objectstatus(11)
                    Case True
                        DataGridView1.Enabled = True
                    Case False
                        DataGridView1.Enabled = False
                End Select
                Select Case objectstatus(12)
                    Case True
                        DataGridView4.Enabled = True
                    Case False
                        DataGridView4.Enabled = False
                End Select

        End Select
    End Function
    Private Function enablepreview()
        ' Button6 is on when at least one DataGridView4 row is highlighted or CheckBox1 is ticked;
        ' the cell-0 ticks set by Button3 do not count.
        If DataGridView4.SelectedRows.Count >= 1 Or CheckBox1.Checked Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Function

    Private Function toonmailbody()
        statusregel("Mailbody voorbereiden...", 1)
        ' The Syncfusion licence key is registered before PdfViewer1 is made visible; the function
        ' returns whatever bodytekst returns for mailitem and tempfiledir.
        Syncfusion.Licensing.SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
        PdfViewer1.Visible = True
        toonmailbody = bodytekst(mailitem, tempfiledir, 7, 0)
        statusregel("Gereed.", 2)

    End Function


    ''' <summary>
    ''' Unlike RadioButton1's handler, this one has no regionstatus check, so it renders on every
    ''' check change of RadioButton2, including when initmailbodyformat unchecks it.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        toonmailbody()
        enablepreview()
    End Sub
End Class
