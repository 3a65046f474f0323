Imports DocumentFormat.OpenXml.Packaging

''' <summary>Previews of the attachments and the body, conversions of the PDF on show, the body registered.</summary>
Public Class WeergaveTests

    ''' <summary>
    ''' Makes cell 1 of the given row current before clicking `Button6`; the tests expect the
    ''' attachment of the current row, not a ticked row, to appear in `PdfViewer1`.
    ''' </summary>
    Private Shared Sub Tonen(r As Regio, rij As Integer)
        r.Sollatra.DataGridView4.CurrentCell = r.Sollatra.DataGridView4.Rows(rij).Cells(1)
        r.Sollatra.Button6.PerformClick()
    End Sub

    <Fact>
    Public Sub De_bijlagen_als_pdf_tonen()
        ' The outer call returns at once; the body below runs only inside the test's own domain.
        If InEigenDomein() Then Return
        Using r As New Regio
            Dim viewer = r.Sollatra.PdfViewer1
            Tonen(r, 0)
            ' The attachment that is already a PDF keeps its own lower-case name, while rows 1 to
            ' 3 are expected as converted copies ending in upper-case `.PDF`, all in
            ' `exportfiledir`.
            Assert.Equal(exportfiledir & "\bouwtekening.pdf", viewer.FileName)
            Assert.Contains("Bouwtekening Dorpsstraat 12", viewer.Text)
            Tonen(r, 1)
            Assert.Equal(exportfiledir & "\aanvraag.PDF", viewer.FileName)
            Assert.Contains("Aanvraag omgevingsvergunning", viewer.Text)
            ' The converted request must carry this notice in its text next to its own content.
            Assert.Contains("Made without a valid licence key", viewer.Text)
            Tonen(r, 2)
            Assert.Equal(exportfiledir & "\begroting.PDF", viewer.FileName)
            Assert.Contains("Fundering | 12500", viewer.Text)
            Tonen(r, 3)
            Assert.Equal(exportfiledir & "\logo.PDF", viewer.FileName)
            ' The bytes are read first so that no stream stays open on the file; the logo must
            ' become one page holding exactly one image.
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(File.ReadAllBytes(viewer.FileName))
                Assert.Equal(1, pdf.GetPage(1).GetImages().Count())
            End Using
            ' Four previews in a row must raise no message at all.
            Assert.Empty(r.Meldingen)
        End Using
        ' With this setting passed to `Regio`, showing the PDF attachment must still give the same
        ' file and no message.
        Using r As New Regio("412=0111111111")
            Tonen(r, 0)
            Assert.Equal(exportfiledir & "\bouwtekening.pdf", r.Sollatra.PdfViewer1.FileName)
            Assert.Empty(r.Meldingen)
        End Using
    End Sub

    <Fact>
    Public Sub De_mailtekst_als_pdf_tonen()
        If InEigenDomein() Then Return
        Using r As New Regio
            r.Sollatra.Button7.PerformClick()
            ' The body is converted into `tempfiledir`, not `exportfiledir`, under a fixed name,
            ' and HTML styling must not leak into the text.
            Assert.Equal(tempfiledir & "\EMAILBODYTEXT.PDF", r.Sollatra.PdfViewer1.FileName)
            Assert.Contains("Hierbij stuur ik de aanvullende stukken", r.Sollatra.PdfViewer1.Text)
            Assert.DoesNotContain("font-family", r.Sollatra.PdfViewer1.Text)
            ' After the file is deleted, ticking `CheckBox2` is expected to write it again at the
            ' path the viewer still holds.
            File.Delete(r.Sollatra.PdfViewer1.FileName)
            r.Sollatra.CheckBox2.Checked = True
            Assert.True(File.Exists(r.Sollatra.PdfViewer1.FileName))
        End Using
    End Sub

    <Fact>
    Public Sub De_getoonde_pdf_naar_word_omzetten()
        If InEigenDomein() Then Return
        Using r As New Regio
            Tonen(r, 0)
            ' `ToolStripMenuItem1` converts the PDF on show to a `.DOCX` beside it, and exactly
            ' one message names the saved path after a line break.
            r.Sollatra.ToolStripMenuItem1.PerformClick()
            Dim docx = exportfiledir & "\bouwtekening.DOCX"
            Assert.Equal({"Document opgeslagen in:" & vbCrLf & docx}, r.Meldingen)
            ' The document is opened read-only from a read stream, so the check cannot alter the
            ' file.
            Using document = WordprocessingDocument.Open(File.OpenRead(docx), False)
                Assert.Contains("Bouwtekening Dorpsstraat 12", document.MainDocumentPart.Document.Body.InnerText)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub De_getoonde_pdf_naar_xml_omzetten()
        If InEigenDomein() Then Return
        Using r As New Regio
            Tonen(r, 0)
            ' `ToolStripMenuItem2` writes a `.XML` beside the PDF; the first `page` element must
            ' hold the drawing's text.
            r.Sollatra.ToolStripMenuItem2.PerformClick()
            Dim xml = exportfiledir & "\bouwtekening.XML"
            Assert.Equal({"Document opgeslagen in:" & vbCrLf & xml}, r.Meldingen)
            Assert.Contains("Situatie en plattegrond", XElement.Load(File.OpenRead(xml)).Element("page").Value)
        End Using
    End Sub

    <Fact>
    Public Sub De_mailtekst_registreren_in_het_gekozen_formaat()
        If InEigenDomein() Then Return
        Using r As New Regio
            ' With every attachment unticked by `Button4` and `CheckBox1` ticked, three
            ' registrations follow: the first, before any radio button, yields HTML, after
            ' `RadioButton5` EML, and after `RadioButton2` PDF, found in `Registratie(1)`, `(2)`
            ' and `(3)`.
            r.Sollatra.ComboBox2.Text = "Z-2026-001"
            r.Sollatra.Button1.PerformClick()
            r.Sollatra.Button4.PerformClick()
            r.Sollatra.CheckBox1.Checked = True
            r.Sollatra.Button2.PerformClick()
            r.Sollatra.RadioButton5.PerformClick()
            r.Sollatra.Button2.PerformClick()
            r.Sollatra.RadioButton2.PerformClick()
            r.Sollatra.Button2.PerformClick()
            Assert.Equal({"Registratie voltooid.", "Registratie voltooid.", "Registratie voltooid."}, r.Meldingen)
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(Path.Combine(r.Registratie(3), "EMAILBODYTEXT.PDF"))
                Assert.Contains("Hierbij", pdf.GetPage(1).GetWords().Select(Function(w) w.Text))
            End Using
            ' The HTML file must equal `HTMLBody` exactly, and the EML file must be byte for byte
            ' the sample mail the region was opened with.
            Assert.Equal(r.Host.Mail.HTMLBody, File.ReadAllText(Path.Combine(r.Registratie(1), "EMAILBODYTEXT.HTML")))
            Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.eml")), File.ReadAllBytes(Path.Combine(r.Registratie(2), "EMAILBODYTEXT.EML")))
        End Using
    End Sub

    <Fact>
    Public Sub De_tekst_van_een_rtf_mail_registreren()
        If InEigenDomein() Then Return
        ' No case number is typed before `Button1`, yet both registrations must complete; the
        ' first gives RTF and the one after `RadioButton3` gives plain text, each keeping the
        ' body's words.
        Using r As New Regio(mail:="rtf.eml")
            r.Sollatra.Button1.PerformClick()
            r.Sollatra.CheckBox1.Checked = True
            r.Sollatra.Button2.PerformClick()
            r.Sollatra.RadioButton3.PerformClick()
            r.Sollatra.Button2.PerformClick()
            Assert.Equal({"Registratie voltooid.", "Registratie voltooid."}, r.Meldingen)
            Assert.Contains("Dit is een vet RTF bericht", File.ReadAllText(Path.Combine(r.Registratie(1), "EMAILBODYTEXT.RTF")))
            Assert.Contains("Dit is een vet RTF bericht", File.ReadAllText(Path.Combine(r.Registratie(2), "EMAILBODYTEXT.TXT")))
        End Using
    End Sub

End Class
