Imports System.Reflection

''' <summary>Retrieving a case, checking a document, choosing attachments and registering the mail.</summary>
Public Class ZaakTests

    ''' <summary>
    ''' `CheckBox3` is always set, so leaving `documenten` out clears it and the fetch loads no
    ''' documents into `DataGridView1`.
    ''' </summary>
    Private Shared Sub Ophalen(r As Regio, zaak As String, Optional documenten As Boolean = False)
        r.Sollatra.ComboBox2.Text = zaak
        r.Sollatra.CheckBox3.Checked = documenten
        r.Sollatra.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Een_zaak_ophalen_met_documenten()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim s = r.Sollatra
            Ophalen(r, "Z-2026-001", True)
            ' The five labels are expected in this order, with the date written day-month-year.
            Assert.Equal({"Aanvraag omgevingsvergunning Dorpsstraat 12", "J. de Vries", "In behandeling", "Omgevingsvergunning", "02-11-2026"}, {s.Label4.Text, s.Label8.Text, s.Label9.Text, s.Label10.Text, s.Label19.Text})
            ' Each grid row is read as its cells joined by spaces: number, date, title and
            ' direction.
            Assert.Equal({"D-1001 02-11-2026 Aanvraagformulier Inkomend", "D-1002 20-11-2026 Ontvangstbevestiging Uitgaand"},
                         s.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(rij) String.Join(" ", rij.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value))))
            Assert.Equal(Color.LightGreen, s.Button1.BackColor)
            Assert.True(s.Button2.Enabled)
            ' A fetch with documents unticks `CheckBox3` again, so the next fetch loads none
            ' unless it is ticked anew.
            Assert.False(s.CheckBox3.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Een_onbekende_zaak_maakt_de_knop_rood()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim s = r.Sollatra
            Ophalen(r, "Z-2026-001")
            ' Without `CheckBox3` the grid stays empty even for a known case.
            Assert.Equal(0, s.DataGridView1.Rows.Count)
            Ophalen(r, "Z-1999-999")
            ' Joining the labels gives an empty string only if every one of them was cleared by
            ' the unknown case.
            Assert.Equal("", s.Label4.Text & s.Label8.Text & s.Label9.Text & s.Label10.Text & s.Label19.Text)
            Assert.Equal(Color.Red, s.Button1.BackColor)
            Assert.False(s.Button2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Bij_koppelmode_1_blijft_registreren_mogelijk_zonder_zaak()
        If InEigenDomein() Then Return
        ' With this setting `Button2` is enabled before any fetch and stays so after an unknown
        ' case turns `Button1` red.
        Using r As New Regio("411=1")
            Assert.True(r.Sollatra.Button2.Enabled)
            Ophalen(r, "Z-1999-999")
            Assert.Equal(Color.Red, r.Sollatra.Button1.BackColor)
            Assert.True(r.Sollatra.Button2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Een_bestaand_document_controleren()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim s = r.Sollatra
            ' `Button5` works without a fetched case; a known document number turns `Button1`
            ' green and enables `ComboBox1` and `Button2`, while an unknown one turns it red and
            ' disables `ComboBox1`.
            Assert.True(s.Button5.Enabled)
            s.TextBox3.Text = "D-2001"
            s.Button5.PerformClick()
            Assert.Equal(Color.LightGreen, s.Button1.BackColor)
            Assert.True(s.ComboBox1.Enabled And s.Button2.Enabled)
            s.TextBox3.Text = "D-9999"
            s.Button5.PerformClick()
            Assert.Equal(Color.Red, s.Button1.BackColor)
            Assert.False(s.ComboBox1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Bijlagen_kiezen_en_bewerken()
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim raster = r.Sollatra.DataGridView4
            ' Reads the tick column of every row as 0 or 1, in row order.
            Dim vinkjes = Function() raster.Rows.Cast(Of DataGridViewRow)().Select(Function(rij) CInt(rij.Cells(0).Value)).ToArray()
            ' Calls the grid's non-public `On...` handlers through reflection, since no public
            ' member raises these cell events.
            Dim klik = Sub(methode As String, kolom As Integer, rij As Integer) GetType(DataGridView).GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(raster, {New DataGridViewCellEventArgs(kolom, rij)})
            ' A mouse click on a tick box is a cell click and a content click; then another cell is current.
            Dim aanvinken = Sub(rij As Integer)
                                klik("OnCellClick", 0, rij)
                                klik("OnCellContentClick", 0, rij)
                                raster.CurrentCell = raster.Rows(rij).Cells(1)
                            End Sub
            r.Sollatra.Button3.PerformClick()
            Assert.Equal({1, 1, 1, 1}, vinkjes())
            r.Sollatra.Button4.PerformClick()
            Assert.Equal({0, 0, 0, 0}, vinkjes())
            ' Ticking rows 1 and 2 gives 0,1,1,0; ticking row 2 again unticks it, so each click
            ' toggles one row.
            aanvinken(1)
            aanvinken(2)
            Assert.Equal({0, 1, 1, 0}, vinkjes())
            aanvinken(2)
            Assert.Equal({0, 1, 0, 0}, vinkjes())
            ' A double-click on column 1 leaves the grid out of edit mode, while one on column 3
            ' edits that cell and makes it current.
            klik("OnCellDoubleClick", 1, 0)
            Assert.False(raster.IsCurrentCellInEditMode)
            klik("OnCellDoubleClick", 3, 0)
            Assert.True(raster.IsCurrentCellInEditMode)
            Assert.Equal(3, raster.CurrentCell.ColumnIndex)
        End Using
    End Sub

    <Fact>
    Public Sub De_mail_registreren_met_de_aangevinkte_bijlagen()
        If InEigenDomein() Then Return
        Using r As New Regio
            Ophalen(r, "Z-2026-001")
            r.Sollatra.TextBox1.Text = "Aanvullende stukken"
            ' Row 1 is shown before registering, so the registration follows a preview.
            r.Sollatra.DataGridView4.CurrentCell = r.Sollatra.DataGridView4.Rows(1).Cells(1)
            r.Sollatra.Button6.PerformClick()
            r.Sollatra.Button2.PerformClick()
            Assert.Equal({"Registratie voltooid."}, r.Meldingen)
            Dim map = r.Registratie(1)
            ' The attachments are stored under their own names and extensions, not as converted
            ' PDFs, together with `record.xml`; the logo is absent.
            Assert.Equal({"aanvraag.docx", "begroting.xlsx", "bouwtekening.pdf", "record.xml"}, Directory.GetFiles(map).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal(r.Host.Mail.Subject, r.Veld(map, 12))
            Assert.Equal("Z-2026-001", r.Veld(map, 20))
            Assert.Equal("Aanvullende stukken", r.Veld(map, 7))
            Assert.Equal("2", r.Veld(map, 3))
            Assert.Equal("Jan de Vries", r.Veld(map, 22))
            Assert.Equal("1", XElement.Load(Path.Combine(map, "record.xml")).Descendants().Single(Function(e) e.Name.LocalName = "ws_metareg_element_code").Value)
            ' While `aanvraag.docx` is held open with `FileShare.None`, the second registration is
            ' expected to fail.
            Using slot As New FileStream(Path.Combine(exportfiledir, "aanvraag.docx"), FileMode.Open, FileAccess.Read, FileShare.None)
                r.Sollatra.Button2.PerformClick()
            End Using
            ' The third registration runs against a changed service address and must fail as well.
            olwebserviceurl = "http://localhost:61991/SOLLATRAWebService01.asmx"
            r.Sollatra.Button2.PerformClick()
            Assert.Equal({"Registratie voltooid.", "Registratie mislukt!", "Registratie mislukt!"}, r.Meldingen)
            ' A failed registration leaves no folder behind for its number.
            Assert.False(Directory.Exists(r.Registratie(2)))
        End Using
    End Sub

    <Fact>
    Public Sub Zonder_aangevinkte_bijlagen_mislukt_de_registratie()
        If InEigenDomein() Then Return
        Using r As New Regio
            Ophalen(r, "Z-2026-001")
            r.Sollatra.Button4.PerformClick()
            r.Sollatra.Button2.PerformClick()
            ' With no attachment ticked the registration fails, yet the first folder still holds
            ' `record.xml` alone.
            Assert.Equal({"Registratie mislukt!"}, r.Meldingen)
            Assert.Equal({"record.xml"}, Directory.GetFiles(r.Registratie(1)).Select(AddressOf Path.GetFileName))
        End Using
    End Sub

End Class
