Imports System.Reflection

''' <summary>Opening the region on a mail, focus, closing, the service down, and the fields' keys.</summary>
Public Class OpenenTests

    <Fact>
    Public Sub Opent_op_de_voorbeeldmail()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim s = r.Sollatra
            Assert.Equal(Color.FromArgb(30, 170, 60), CType(s.PictureBox1.Image, Bitmap).GetPixel(10, 10))
            Assert.Equal({"Djuma", "zaak ID", "document ID"}, {s.Label18.Text, s.Label3.Text, s.Label5.Text})
            Assert.Equal("Zaak ophalen uit het zaaksysteem", s.ToolTip2.GetToolTip(s.Button1))
            Assert.Equal("Vink de bijlagen aan die u wilt registreren", s.ToolTip5.GetToolTip(s.DataGridView4))
            Dim rijen = s.DataGridView4.Rows.Cast(Of DataGridViewRow)().ToList()
            Assert.Equal({"bouwtekening.pdf", "aanvraag.docx", "begroting.xlsx", "logo.png"}, rijen.Select(Function(rij) CStr(rij.Cells(1).Value)))
            ' The expected size column is rebuilt from the host mail's attachments as
            ' Math.Ceiling(Size / 1024) & "Kb", so 1500 bytes gives "2Kb" and exactly 1024 gives
            ' "1Kb".
            Assert.Equal(r.Host.Mail.Attachments.Cast(Of Microsoft.Office.Interop.Outlook.Attachment)().Select(Function(b) Math.Ceiling(b.Size / 1024) & "Kb"), rijen.Select(Function(rij) CStr(rij.Cells(2).Value)))
            ' Column 0 holds the check box value: the first three attachments start ticked,
            ' logo.png does not.
            Assert.Equal({1, 1, 1, 0}, rijen.Select(Function(rij) CInt(rij.Cells(0).Value)))
            Assert.Equal("Jan de Vries", s.TextBox4.Text)
            Assert.False(s.Button2.Enabled)
            Assert.Equal({"Openbaar", "Intern", "Vertrouwelijk"}, CType(s.ComboBox1.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(rij) CStr(rij("naam"))))
            ' SelectedValue is compared as the string "2".
            Assert.Equal("2", s.ComboBox1.SelectedValue)
            Assert.Empty(r.Meldingen)
        End Using
    End Sub

    <Fact>
    Public Sub Bij_focus_zaaknummers_uit_onderwerp_en_tekst_en_het_profiel()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim s = r.Sollatra
            Assert.Equal({"Z-2026-001", "Z-2026-002"}, s.ComboBox2.Items.Cast(Of String)())
            Assert.Equal("Z-2026-001", s.ComboBox2.Text)
            Assert.Equal("Inkomende e-mail", s.ComboBox3.Text)
            Assert.Equal(0, s.DataGridView2.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Bij_koppelmode_1_de_zaaktypen()
        If InEigenDomein() Then Return
        Using r As New Regio("411=1")
            Dim s = r.Sollatra
            Assert.Equal({"ZT01 Omgevingsvergunning", "ZT02 Klacht"}, s.DataGridView2.Rows.Cast(Of DataGridViewRow)().Select(Function(rij) rij.Cells(0).Value & " " & rij.Cells(1).Value))
            Assert.True(s.DataGridView2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Sluiten_leegt_de_tijdelijke_en_exportmap()
        If InEigenDomein() Then Return
        Using r As New Regio
            ' Files written here, before closing, show that Close empties both folders of
            ' everything and not only of what the region itself wrote.
            File.WriteAllText(Path.Combine(tempfiledir, "oud.txt"), "oud")
            File.WriteAllText(Path.Combine(exportfiledir, "oud.txt"), "oud")
            r.Host.Window.Close()
            Assert.Empty(Directory.GetFiles(tempfiledir))
            Assert.Empty(Directory.GetFiles(exportfiledir))
        End Using
    End Sub

    <Fact>
    Public Sub Zonder_webservice_rood_en_een_interne_fout()
        If InEigenDomein() Then Return
        ' With Nothing no server is started, so the region's service call fails and the timer in
        ' Regio reads the message box text into Meldingen.
        Using r As New Regio(Nothing)
            Dim s = r.Sollatra
            Assert.Equal({"Internal error: 328: webservice not available: http://localhost:61990/SOLLATRAWebService01.asmx"}, r.Meldingen)
            Assert.Equal(Color.FromArgb(220, 30, 30), CType(s.PictureBox1.Image, Bitmap).GetPixel(10, 10))
            Assert.Equal({Color.Red, Color.Red}, {s.Button1.BackColor, s.Button5.BackColor})
            Assert.False(s.Button1.Enabled Or s.Button5.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Escape_wordt_in_de_velden_ingeslikt()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim veld As Control = r.Sollatra.TextBox1
            Dim toets = Function(teken As Char)
                            Dim e As New KeyPressEventArgs(teken)
                            ' OnKeyPress is protected, so it is invoked by reflection; the lambda
                            ' returns whether the control marked the key as handled.
                            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(veld, {e})
                            Return e.Handled
                        End Function
            Assert.True(toets(ChrW(Keys.Escape)))
            Assert.False(toets("a"c))
            ' From here the key goes to the region itself, and the asserts around it show that a
            ' key there clears the mail's UnRead flag.
            veld = r.Sollatra
            Assert.True(r.Host.Mail.UnRead)
            Assert.False(toets("a"c))
            Assert.False(r.Host.Mail.UnRead)
            Assert.True(toets(ChrW(Keys.Escape)))
            veld = r.Sollatra.TextBox1
            Dim voor As New PreviewKeyDownEventArgs(Keys.Escape)
            ' IsInputKey being True means Escape is taken as an input key, so it reaches the
            ' field's KeyPress.
            GetType(Control).GetMethod("OnPreviewKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(veld, {voor})
            Assert.True(voor.IsInputKey)
        End Using
    End Sub

End Class
