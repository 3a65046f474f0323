' Shows the open mail's attachments and body inside the embedded PDF viewer. Attachments are saved
' to exportfiledir, and Word, Excel and image files are first turned there into a PDF with the
' same base name, while htmltopdf and txttopdf render a body's text as a PDF. The PDF in the
' viewer can be exported to XML, and initviewer switches viewer and menu features from the digit
' flags in viewersetup, which CellClick also reads. The two view buttons and the XML export do
' their work between formstatus(0) and formstatus(1), with statusregel messages. PreviewKeyDown
' and KeyPress handlers are paired so that Escape reaches the grids, boxes and viewer and is then
' swallowed there, and the nested factory tells Outlook to build this region for mail items.
' Option Compare Text makes string comparisons, such as the Select Case tests, case-insensitive.
Option Compare Text

Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.Office

Imports System.Web
Imports System.IO
Imports System.Windows
Imports Spire.PdfViewer.Forms
Imports System.Timers
Imports System.Drawing.Drawing2D
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.DocToPDFConverter
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.XlsIO
Imports Syncfusion.Licensing
Imports System.Runtime.InteropServices


Partial Public Class SOLLATRA
    Inherits Microsoft.Office.Tools.Outlook.FormRegionBase

    ''' <summary>
    ''' Exports the PDF now in the viewer to XML in exportfiledir, and does nothing when no document
    ''' is loaded. Errors while saving or converting are caught by the inner Try, so the status line
    ''' and form state are still reset afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Try
            If PdfViewer1.IsDocumentLoaded Then
                Call formstatus(0)
                Call statusregel("Documentconversie...", 1)
                ' pdfdoc is the viewer's own file path. SaveToFile writes the loaded document
                ' back over that file before pdftoxml reads it.
                Dim pdfdoc As String = PdfViewer1.FileName
                ' Keeps the viewer file's base name and uses an .XML extension. For example, a
                ' viewer file ending in Factuur.pdf gives exportfiledir\Factuur.XML.
                Dim xmldoc As String = exportfiledir & "\" & Path.GetFileNameWithoutExtension(pdfdoc) & ".XML"
                Try
                    wisfile(exportfiledir)
                    PdfViewer1.SaveToFile(pdfdoc)
                    ' The success message below appears whenever pdftoxml returns without
                    ' throwing, whatever result code it gives.
                    pdftoxml(1, 1, pdfdoc, xmldoc)
                    MsgBox("Document opgeslagen in:" & vbCrLf & xmldoc, vbInformation, "Conversie voltooid")
                Catch ex As System.Exception
                End Try
                Call statusregel("Gereed.", 2)
                Call formstatus(1)
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies viewersetup positions 1 to 6, one digit each: 0 turns a feature off, 1 turns it on,
    ''' and any other digit leaves it as it was. Position 1 attaches ContextMenuStrip1 to the
    ''' viewer, 2 to 4 show ToolStripMenuItem1, ToolStripMenuItem3 and ToolStripMenuItem2 (the XML
    ''' export), 5 allows printing and 6 allows saving. For example, "100110" gives the viewer its
    ''' menu with only the export item visible, printing on and saving off.
    ''' </summary>
    Private Function initviewer()
        Select Case Mid$(viewersetup, 1, 1)
            Case 0
                Me.PdfViewer1.ContextMenuStrip = Nothing
            Case 1
                Me.PdfViewer1.ContextMenuStrip = ContextMenuStrip1
        End Select
        Select Case Mid$(viewersetup, 2, 1)
            Case 0
                Me.ToolStripMenuItem1.Visible = False
            Case 1
                Me.ToolStripMenuItem1.Visible = True
        End Select
        Select Case Mid$(viewersetup, 3, 1)
            Case 0
                Me.ToolStripMenuItem3.Visible = False
            Case 1
                Me.ToolStripMenuItem3.Visible = True
        End Select
        Select Case Mid$(viewersetup, 4, 1)
            Case 0
                Me.ToolStripMenuItem2.Visible = False
            Case 1
                Me.ToolStripMenuItem2.Visible = True
        End Select
        Select Case Mid$(viewersetup, 5, 1)
            Case 0
                Me.PdfViewer1.CanPrint = False
            Case 1
                Me.PdfViewer1.CanPrint = True
        End Select
        Select Case Mid$(viewersetup, 6, 1)
            Case 0
                Me.PdfViewer1.CanSave = False
            Case 1
                Me.PdfViewer1.CanSave = True
        End Select
        ' Whatever position 1 chose, the menu strip itself ends hidden and disabled here. Button6
        ' enables it again when an attachment is shown, and Button7 disables it for the body.
        Me.ContextMenuStrip1.Visible = False
        Me.ContextMenuStrip1.Enabled = False

        PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
        Me.PdfViewer1.Enabled = True
        Me.PdfViewer1.Visible = True
    End Function


    ''' <summary>
    ''' Shows the attachment in the selected grid row. The attachment is saved under its own name in
    ''' exportfiledir, then loaded directly if it is a PDF; otherwise it is converted into pdffile
    ''' and that file is loaded. An extension not matched below is saved but not loaded.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Call statusregel("Weergave voorbereiden...", 1)
        Call formstatus(0)
        Try

            ' With nothing selected only the message is shown, and the status reset after the Try
            ' still runs.
            If DataGridView4.SelectedCells.Count < 1 Then
                MsgBox("Geen bijlage geselecteerd!", vbExclamation, "Foutbericht")
            Else

                Me.ContextMenuStrip1.Visible = False
                Me.ContextMenuStrip1.Enabled = True
                Me.PdfViewer1.MultiPagesThreshold = 8

                Me.PdfViewer1.Visible = True

                'Kopieren bijlage naar tijdelijke directory
                Dim viewerfile As String = exportfiledir + "\" + Path.GetFileName(mailbijlagen(1, DataGridView4.SelectedCells.Item(0).RowIndex))
                ' Converted output goes next to the saved attachment with the same base name and a
                ' .PDF extension. For example, Offerte.docx gives exportfiledir\Offerte.PDF. Only
                ' the first selected cell's row picks the attachment, even when several cells are
                ' selected.
                Dim pdffile As String = exportfiledir & "\" & Path.GetFileNameWithoutExtension(mailbijlagen(1, DataGridView4.SelectedCells.Item(0).RowIndex)) & ".PDF"
                ' Grid rows count from 0 while Outlook's Attachments collection counts from 1,
                ' hence the +1: row 0 saves attachment 1. The file name comes from mailbijlagen
                ' for that same row, so mailbijlagen, the grid rows and the mail's attachments
                ' must be in the same order.
                mailitem.Attachments.Item(DataGridView4.SelectedCells.Item(0).RowIndex + 1).SaveAsFile(viewerfile)

                'Weergave bijlage
                Select Case UCase(Path.GetExtension(viewerfile))
                    ' The extension is upper-cased before matching, so report.pdf and REPORT.PDF
                    ' take the same branch. A PDF is shown from the saved file itself, without
                    ' conversion.
                    Case ".PDF"
                        Me.PdfViewer1.LoadFromFile(viewerfile)
                        Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
                        Call Me.PdfViewer1.Show()
                    Case ".DOC", ".DOCX"
                        ' Each Syncfusion branch registers the licence key before it creates any
                        ' Syncfusion object.
                        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
                        'Instantiate a Word document for loading the file.
                        Dim document As WordDocument = New WordDocument(viewerfile)

                        'Instantiate DocToPDFConverter for Word to PDF conversion.
                        Dim renderer As DocToPDFConverter = New DocToPDFConverter

                        'Convert Word document into PDF document.
                        Dim pdfDocument As PdfDocument = renderer.ConvertToPDF(document)

                        'Save the PDF document and close the documents.
                        pdfDocument.Save(pdffile)
                        pdfDocument.Close(True)
                        document.Close()

                        Me.PdfViewer1.LoadFromFile(pdffile)
                        Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
                        Call Me.PdfViewer1.Show()
                    ' The two Excel branches differ only in DefaultVersion: 97-2003 for .XLS and
                    ' 2016 for .XLSX. Both open the workbook with automatic type detection before
                    ' converting it.
                    Case ".XLS"
                        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
                        Dim excelEngine As ExcelEngine = New ExcelEngine()
                        Dim application As IApplication = excelEngine.Excel
                        application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel97to2003
                        Dim workbook As IWorkbook = application.Workbooks.Open(viewerfile, Syncfusion.XlsIO.ExcelOpenType.Automatic)
                        Dim excelToPDFConverter As Syncfusion.ExcelToPdfConverter.ExcelToPdfConverter = New Syncfusion.ExcelToPdfConverter.ExcelToPdfConverter(workbook)
                        Dim pdfDocument1 As PdfDocument = New PdfDocument()
                        pdfDocument1 = excelToPDFConverter.Convert()
                        pdfDocument1.Save(pdffile)
                        pdfDocument1.Close(True)
                        workbook.Close()
                        Me.PdfViewer1.LoadFromFile(pdffile)
                        Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
                        Call Me.PdfViewer1.Show()
                    Case ".XLSX"
                        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
                        Dim excelEngine As ExcelEngine = New ExcelEngine()
                        Dim application As IApplication = excelEngine.Excel
                        application.DefaultVersion = Syncfusion.XlsIO.ExcelVersion.Excel2016
                        Dim workbook As IWorkbook = application.Workbooks.Open(viewerfile, Syncfusion.XlsIO.ExcelOpenType.Automatic)
                        Dim excelToPDFConverter As Syncfusion.ExcelToPdfConverter.ExcelToPdfConverter = New Syncfusion.ExcelToPdfConverter.ExcelToPdfConverter(workbook)
                        Dim pdfDocument1 As PdfDocument = New PdfDocument()
                        pdfDocument1 = excelToPDFConverter.Convert()
                        pdfDocument1.Save(pdffile)
                        pdfDocument1.Close(True)
                        workbook.Close()
                        Me.PdfViewer1.LoadFromFile(pdffile)
                        Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
                        Call Me.PdfViewer1.Show()

                    Case ".TXT", ".RTF"
                    Case ".JPG", ".JPEG", ".BMP", ".PNG", ".TIF", ".TIFF"
                        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
                        'Create a new PDF document.
                        Dim document As PdfDocument = New PdfDocument

                        'Add a page to the document.
                        Dim page As PdfPage = document.Pages.Add

                        ' The image is drawn over the whole client area of one page, so it is
                        ' stretched to that size without keeping its aspect ratio. A wide photo is
                        ' therefore squeezed to the page's width-to-height ratio.
                        Dim Fsize As SizeF = page.GetClientSize

                        'Create PDF graphics for the page.
                        Dim graphics As PdfGraphics = page.Graphics

                        'Load the image from the disk.
                        Dim image As PdfBitmap = New PdfBitmap(viewerfile)

                        'Draw the PDF bitmap.
                        graphics.DrawImage(image, New RectangleF(0, 0, Fsize.Width, Fsize.Height))

                        'Save the PDF to disk.
                        document.Save(pdffile)

                        'Close the document.
                        document.Close(True)

                        Me.PdfViewer1.LoadFromFile(pdffile)
                        Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
                        Call Me.PdfViewer1.Show()
                End Select
            End If
        Catch ex As System.Exception
            ' Any failure in saving, converting or loading ends here with one generic message, and
            ' the status reset below still runs.
            MsgBox("Interne fout bij weergeven document!", vbExclamation, "Foutbericht")
        End Try
        Call statusregel("Gereed.", 2)
        Call formstatus(1)
    End Sub

    ''' <summary>
    ''' Shows the mail body in the viewer with the context menu hidden and disabled. Any error is
    ''' ignored, and the status is reset afterwards.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Call statusregel("Weergave voorbereiden...", 1)
        Call formstatus(0)
        Try
            Dim bodybestand
            ' toonmailbody returns an indexable value whose element 0 is the path of a file
            ' the viewer can load. bodybestand is late-bound.
            bodybestand = toonmailbody()
            Me.ContextMenuStrip1.Visible = False
            Me.ContextMenuStrip1.Enabled = False
            Me.PdfViewer1.LoadFromFile(bodybestand(0))
            Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
            Call Me.PdfViewer1.Show()
            Me.PdfViewer1.SetViewerMode(Spire.PdfViewer.Forms.PdfViewerMode.PdfViewerMode.XfaForms)
        Catch
        End Try
        Call statusregel("Gereed.", 2)
        Call formstatus(1)

    End Sub


    ''' <summary>
    ''' Double-clicking a cell in column 3, 4 or 6 puts it in edit mode with its text selected;
    ''' other columns do nothing. A double-click on a header gives row index -1, the row lookup then
    ''' throws, and the empty Catch ignores it.
    ''' </summary>
    Private Sub DataGridView4_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        Try
            Select Case e.ColumnIndex
                Case 3
                    Dim cell As DataGridViewCell = DataGridView4.Rows(e.RowIndex).Cells(3)
                    DataGridView4.CurrentCell = cell
                    DataGridView4.BeginEdit(True)
                Case 4
                    Dim cell As DataGridViewCell = DataGridView4.Rows(e.RowIndex).Cells(4)
                    DataGridView4.CurrentCell = cell
                    DataGridView4.BeginEdit(True)
                Case 6
                    Dim cell As DataGridViewCell = DataGridView4.Rows(e.RowIndex).Cells(6)
                    DataGridView4.CurrentCell = cell
                    DataGridView4.BeginEdit(True)
            End Select
        Catch
        End Try

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    ''' <summary>
    ''' Marking Escape as an input key sends it to this control instead of letting the form handle
    ''' it first, for instance for a cancel button. The matching KeyPress handler then swallows the
    ''' Escape character through keyhandler. The same pair is repeated for the other text boxes, the
    ''' combo box, both grids and the viewer.
    ''' </summary>
    Private Sub TextBox1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TextBox1.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub TextBox2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TextBox2.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    ''' <summary>
    ''' Marks the Escape character (code 27, the same value as Keys.Escape) as handled, so the
    ''' control does nothing with it. Every other character passes through unchanged, and the
    ''' function returns nothing.
    ''' </summary>
    Private Function keyhandler(kc As Char, e As KeyPressEventArgs)
        Select Case kc
            Case ChrW(Keys.Escape)
                e.Handled = True
        End Select

    End Function

    Private Sub ComboBox2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles ComboBox2.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub TextBox3_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TextBox3.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    Private Sub DataGridView4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView4.KeyPress
        Call keyhandler(e.KeyChar, e)
    End Sub

    Private Sub DataGridView4_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles DataGridView4.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select

    End Sub

    Private Sub DataGridView1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles DataGridView1.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    Private Sub PdfViewer1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PdfViewer1.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub PdfViewer1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PdfViewer1.KeyPress
        Call keyhandler(e.KeyChar, e)

    End Sub

    ''' <summary>
    ''' A click in column 0 toggles the cell between 0 and 1: 0 becomes 1 and any other value
    ''' becomes 0. An empty cell compares equal to 0 and so becomes 1. Column 7 becomes editable
    ''' only when the 9th viewersetup character is "1", as in "100110001". Errors, such as a header
    ''' click with row -1, are ignored.
    ''' </summary>
    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        Try
            Select Case e.ColumnIndex
                Case 0
                    Dim cell As DataGridViewCell = DataGridView4.Rows(e.RowIndex).Cells(0)
                    DataGridView4.CurrentCell = cell
                    If cell.Value = 0 Then
                        cell.Value = 1
                    Else
                        cell.Value = 0
                    End If
                Case 7
                    Select Case Mid(viewersetup, 9, 1)
                        Case "1"
                            Dim cell As DataGridViewCell = DataGridView4.Rows(e.RowIndex).Cells(7)
                            DataGridView4.CurrentCell = cell
                            DataGridView4.BeginEdit(True)
                    End Select
            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Writes a PDF of the body's text: the HTML reduced to its text with HtmlAgilityPack.
    ''' </summary>
    Private Function htmltopdf(html, pdffile, mail)
        Dim document As New HtmlAgilityPack.HtmlDocument
        document.LoadHtml(html)
        ' The nodes are copied into a list first, so removing them inside the loop does not
        ' disturb the enumeration. Script, style and head are dropped with their content. A
        ' newline text node is added after each block element, so InnerText keeps the breaks
        ' between paragraphs, rows and list items.
        For Each node In document.DocumentNode.Descendants().ToList()
            Select Case node.Name
                Case "script", "style", "head"
                    node.Remove()
                Case "br", "p", "div", "tr", "li", "h1", "h2", "h3"
                    node.ParentNode.InsertAfter(document.CreateTextNode(vbLf), node)
            End Select
        Next
        Dim tekst As String = HtmlAgilityPack.HtmlEntity.DeEntitize(document.DocumentNode.InnerText)
        ' The pattern turns trailing spaces or tabs, a line break and any following whitespace
        ' that holds at least one more line break into exactly one blank line. For example, "a  \n
        ' \n\n b" becomes "a\n\nb", while single line breaks are left alone. The trimmed text goes
        ' to txttopdf, and its returned PDF path becomes this function's result.
        Return txttopdf(System.Text.RegularExpressions.Regex.Replace(tekst, "[ \t]*\r?\n\s*\n\s*", vbLf & vbLf).Trim(), pdffile, mail)
    End Function

    ''' <summary>
    ''' Writes a PDF of a text, or of rich text (the RTFBody's bytes) reduced to its text.
    ''' </summary>
    Private Function txttopdf(tekst, pdffile, mail)
        ' A byte array is read as RTF in the system's default ANSI code page and reduced to plain
        ' text by a RichTextBox. A string is used as it is.
        If TypeOf tekst Is Byte() Then
            Using rtf As New RichTextBox
                rtf.Rtf = System.Text.Encoding.Default.GetString(tekst)
                tekst = rtf.Text
            End Using
        End If
        SyncfusionLicenseProvider.RegisterLicense(SyncFusionWinKey)
        Dim document As PdfDocument = New PdfDocument
        Dim page As PdfPage = document.Pages.Add
        ' The whole text is drawn in 10-point Helvetica from the top-left of the first page's
        ' client area. The given path is returned, so the caller can load that file.
        Dim element As New PdfTextElement(tekst, New PdfStandardFont(PdfFontFamily.Helvetica, 10))
        element.Draw(page, New RectangleF(New PointF(0, 0), page.GetClientSize))
        document.Save(pdffile)
        document.Close(True)
        Return pdffile
    End Function

    ''' <summary>
    ''' Converts a PDF to Word (.docx) with the PDF extractor. Returns its result code, 0 when the
    ''' file was written.
    ''' </summary>
    Private Function pdftodocx(mode, appl_code, pdffile, docxfile)
        ' Order matters: the serial is set before the PDF is opened, the conversion runs, and the
        ' extractor is closed last. The value returned by ToWord is assigned to the function name
        ' and becomes the result.
        Dim extractor As New SautinSoft.PdfFocus
        extractor.Serial = PDFextractorkey
        extractor.OpenPdf(pdffile)
        pdftodocx = extractor.ToWord(docxfile)
        extractor.ClosePdf()
    End Function

    ''' <summary>
    ''' Converts a PDF to XML with the PDF extractor. Returns its result code, 0 when the file was
    ''' written.
    ''' </summary>
    Private Function pdftoxml(mode, appl_code, pdffile, xmlfile)
        Dim extractor As New SautinSoft.PdfFocus
        extractor.Serial = PDFextractorkey
        extractor.OpenPdf(pdffile)
        ' The value returned by ToXml is assigned to the function name and becomes the result,
        ' after the same serial, open and close order as pdftodocx.
        pdftoxml = extractor.ToXml(xmlfile)
        extractor.ClosePdf()
    End Function

    <FormRegionMessageClass(FormRegionMessageClassAttribute.Note)>
    <FormRegionName("OutlookAddIn.SOLLATRA")>
    Partial Public Class FormRegion1Factory
        Implements IFormRegionFactory

        ''' <summary>
        ''' Raised by IsDisplayedForItem for each item Outlook asks about. A handler that sets
        ''' Cancel to True keeps the region off that item.
        ''' </summary>
        Public Event FormRegionInitializing As FormRegionInitializingEventHandler

        <DebuggerNonUserCode>
        Public Sub New()
            ' One manifest is created per factory and filled by SOLLATRA.InitializeManifest.
            ' Manifest returns this same instance.
            _Manifest = Globals.Factory.CreateFormRegionManifest()
            SOLLATRA.InitializeManifest(_Manifest, Globals.Factory)
        End Sub

        Public ReadOnly Property Manifest As FormRegionManifest Implements IFormRegionFactory.Manifest
            Get
                Return _Manifest
            End Get
        End Property

        <DebuggerNonUserCode>
        Public Function CreateFormRegion(formRegion As Microsoft.Office.Interop.Outlook.FormRegion) As IFormRegion Implements IFormRegionFactory.CreateFormRegion
            ' Each call builds a new SOLLATRA for the given Outlook form region and links it back
            ' to this factory.
            Dim form As SOLLATRA = New SOLLATRA(formRegion)
            form.Factory = Me
            Return form
        End Function

        <DebuggerNonUserCode>
        Public Function GetFormRegionStorage(outlookItem As Object, formRegionMode As Microsoft.Office.Interop.Outlook.OlFormRegionMode, formRegionSize As Microsoft.Office.Interop.Outlook.OlFormRegionSize) As Byte() Implements IFormRegionFactory.GetFormRegionStorage
            ' A Windows Forms region (see Kind) takes no stored layout, so any call raises
            ' NotSupportedException.
            Throw New NotSupportedException()
        End Function

        <DebuggerNonUserCode>
        Public Function IsDisplayedForItem(outlookItem As Object, formRegionMode As Microsoft.Office.Interop.Outlook.OlFormRegionMode, formRegionSize As Microsoft.Office.Interop.Outlook.OlFormRegionSize) As Boolean Implements IFormRegionFactory.IsDisplayedForItem
            ' Cancel starts as False, so the region is shown unless a FormRegionInitializing
            ' handler cancels it. The answer to Outlook is the inverse of Cancel after the event.
            Dim cancelArgs As FormRegionInitializingEventArgs = Globals.Factory.CreateFormRegionInitializingEventArgs(outlookItem, formRegionMode, formRegionSize, False)
            cancelArgs.Cancel = False
            RaiseEvent FormRegionInitializing(Me, cancelArgs)
            Return Not cancelArgs.Cancel
        End Function

        Public ReadOnly Property Kind As FormRegionKindConstants Implements IFormRegionFactory.Kind
            Get
                Return FormRegionKindConstants.WindowsForms
            End Get
        End Property

        ''' <summary>
        ''' This handler leaves Cancel unchanged, so on its own it does not hide the region for any
        ''' item.
        ''' </summary>
        Private Sub FormRegion1Factory_FormRegionInitializing(sender As Object, e As FormRegionInitializingEventArgs) Handles Me.FormRegionInitializing
        End Sub
    End Class
End Class
