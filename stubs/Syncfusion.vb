' Stand-in for Syncfusion Essential Studio (licensing, DocIO, XlsIO, PDF and the Word and Excel to
' PDF converters), which no registry serves: the members that the add-in calls. It writes real PDF
' files with PdfPig, reads .docx with DocumentFormat.OpenXml and .xls/.xlsx with ExcelDataReader.
' No licence key is valid in the stand-in, so, as an unlicensed copy does, every PDF it writes
' carries a line saying so.
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports ExcelDataReader
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Fonts.Standard14Fonts
Imports UglyToad.PdfPig.Writer

Namespace Syncfusion.Licensing
    Public NotInheritable Class SyncfusionLicenseProvider
        ''' <summary>No key is valid in the stand-in: the copy stays unlicensed.</summary>
        Public Shared Sub RegisterLicense(licenseKey As String)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Pdf
    Public Class PdfDocument
        Friend Const Breedte As Single = 595, Hoogte As Single = 842, Marge As Single = 40

        Public ReadOnly Property Pages As New PdfPageCollection(Me)

        Public Sub Save(path As String)
            Dim builder As New PdfDocumentBuilder
            Dim font = builder.AddStandard14Font(Standard14Font.Helvetica)
            If Pages.Lijst.Count = 0 Then Pages.Add()
            For Each pagina In Pages.Lijst
                Dim uit = builder.AddPage(UglyToad.PdfPig.Content.PageSize.A4)
                If pagina Is Pages.Lijst(0) Then
                    uit.AddText("Made without a valid licence key: unlicensed copy of the PDF library.", 8, New PdfPoint(Marge, Hoogte - 20), font)
                End If
                For Each regel In pagina.Graphics.Regels
                    uit.AddText(Leesbaar(regel.Item1), regel.Item3, New PdfPoint(Marge + regel.Item2.X, Hoogte - Marge - regel.Item2.Y - regel.Item3), font)
                Next
                For Each beeld In pagina.Graphics.Beelden
                    Dim r = beeld.Item2
                    Dim vlak As New PdfRectangle(Marge + r.X, Hoogte - Marge - r.Bottom, Marge + r.Right, Hoogte - Marge - r.Y)
                    If beeld.Item1.Png Then uit.AddPng(beeld.Item1.Inhoud, vlak) Else uit.AddJpeg(beeld.Item1.Inhoud, vlak)
                Next
            Next
            File.WriteAllBytes(path, builder.Build())
        End Sub

        Public Sub Close(completely As Boolean)
        End Sub

        ' Helvetica holds Latin-1 only: other characters become "?".
        Private Shared Function Leesbaar(tekst As String) As String
            Return New String(tekst.Select(Function(c) If(c = vbTab, " "c, If((c >= " "c AndAlso c <= "~"c) OrElse (c >= ChrW(160) AndAlso c <= ChrW(255)), c, "?"c))).ToArray())
        End Function
    End Class

    Public Class PdfPageCollection
        Friend ReadOnly Lijst As New List(Of PdfPage)
        Private ReadOnly document As PdfDocument

        Friend Sub New(document As PdfDocument)
            Me.document = document
        End Sub

        Public Function Add() As PdfPage
            Dim pagina As New PdfPage(document)
            Lijst.Add(pagina)
            Return pagina
        End Function
    End Class

    ''' <summary>An A4 page; its client area lies within a margin of 40 points.</summary>
    Public Class PdfPage
        Friend ReadOnly Document As PdfDocument

        Friend Sub New(document As PdfDocument)
            Me.Document = document
        End Sub

        Public ReadOnly Property Graphics As New PdfGraphics

        Public Function GetClientSize() As SizeF
            Return New SizeF(PdfDocument.Breedte - 2 * PdfDocument.Marge, PdfDocument.Hoogte - 2 * PdfDocument.Marge)
        End Function
    End Class
End Namespace

Namespace Syncfusion.Pdf.Graphics
    Public Class PdfGraphics
        Friend ReadOnly Regels As New List(Of Tuple(Of String, PointF, Single))
        Friend ReadOnly Beelden As New List(Of Tuple(Of PdfImage, RectangleF))

        Public Sub DrawImage(image As PdfImage, rectangle As RectangleF)
            Beelden.Add(Tuple.Create(image, rectangle))
        End Sub
    End Class

    Public Class PdfImage
        Friend Inhoud As Byte()
        Friend Png As Boolean
    End Class

    ''' <summary>PNG and JPEG are kept as they are; BMP, TIFF and the rest become PNG.</summary>
    Public Class PdfBitmap
        Inherits PdfImage

        Public Sub New(path As String)
            Inhoud = File.ReadAllBytes(path)
            Png = Inhoud.Length > 3 AndAlso Inhoud(0) = &H89 AndAlso Inhoud(1) = &H50
            If Png OrElse (Inhoud.Length > 1 AndAlso Inhoud(0) = &HFF AndAlso Inhoud(1) = &HD8) Then Return
            Using beeld = Image.FromStream(New MemoryStream(Inhoud)), uit As New MemoryStream
                beeld.Save(uit, Imaging.ImageFormat.Png)
                Inhoud = uit.ToArray()
                Png = True
            End Using
        End Sub
    End Class

    Public Enum PdfFontFamily
        Helvetica = 0
    End Enum

    Public Class PdfStandardFont
        Public Sub New(fontFamily As PdfFontFamily, size As Single)
            Me.Size = size
        End Sub

        Public ReadOnly Property Size As Single
    End Class

    ''' <summary>Text that wraps within its bounds and goes on over new pages of the document.</summary>
    Public Class PdfTextElement
        Public Sub New(text As String, font As PdfStandardFont)
            Me.Text = text
            Me.Font = font
        End Sub

        Public ReadOnly Property Text As String
        Public ReadOnly Property Font As PdfStandardFont

        Public Sub Draw(page As PdfPage, bounds As RectangleF)
            Dim regelhoogte = Font.Size * 1.25F
            Dim tekens = Math.Max(1, CInt(bounds.Width / (Font.Size * 0.55F)))
            Dim y = bounds.Y
            For Each alinea In If(Text, "").Replace(vbCr, "").Split(CChar(vbLf))
                Do
                    Dim regel = alinea
                    If regel.Length > tekens Then
                        Dim knip = regel.LastIndexOf(" "c, tekens)
                        regel = regel.Substring(0, If(knip > 0, knip, tekens))
                    End If
                    alinea = alinea.Substring(regel.Length).TrimStart()
                    If y + regelhoogte > bounds.Bottom Then
                        page = page.Document.Pages.Add()
                        y = bounds.Y
                    End If
                    page.Graphics.Regels.Add(Tuple.Create(regel, New PointF(bounds.X, y), Font.Size))
                    y += regelhoogte
                Loop While alinea.Length > 0
            Next
        End Sub
    End Class

    Friend Module Tekstpaginas
        ''' <summary>A document of text pages, as the converters write them.</summary>
        Function Schrijf(tekst As String) As PdfDocument
            Dim document As New PdfDocument
            Dim pagina = document.Pages.Add()
            Call New PdfTextElement(tekst, New PdfStandardFont(PdfFontFamily.Helvetica, 10)).Draw(pagina, New RectangleF(PointF.Empty, pagina.GetClientSize()))
            Return document
        End Function
    End Module
End Namespace

Namespace Syncfusion.DocIO.DLS
    ''' <summary>A Word document's paragraphs. No served package reads Word 97 (.doc) files.</summary>
    Public Class WordDocument
        Friend ReadOnly Tekst As String

        Public Sub New(path As String)
            If UCase(IO.Path.GetExtension(path)) = ".DOCX" Then
                Using document = WordprocessingDocument.Open(path, False)
                    Tekst = String.Join(vbLf, document.MainDocumentPart.Document.Body.Descendants(Of Paragraph)().Select(Function(p) p.InnerText))
                End Using
            Else
                Tekst = IO.Path.GetFileName(path) & ": the content of a Word 97 document can't be shown."
            End If
        End Sub

        Public Sub Close()
        End Sub
    End Class
End Namespace

Namespace Syncfusion.DocToPDFConverter
    Public Class DocToPDFConverter
        Public Function ConvertToPDF(document As DocIO.DLS.WordDocument) As PdfDocument
            Return Tekstpaginas.Schrijf(document.Tekst)
        End Function
    End Class
End Namespace

Namespace Syncfusion.XlsIO
    Public Enum ExcelVersion
        Excel97to2003 = 0
        Excel2016 = 1
    End Enum

    Public Enum ExcelOpenType
        Automatic = 0
    End Enum

    Public Interface IApplication
        Property DefaultVersion As ExcelVersion
        ReadOnly Property Workbooks As IWorkbooks
    End Interface

    Public Interface IWorkbooks
        Function Open(path As String, openType As ExcelOpenType) As IWorkbook
    End Interface

    Public Interface IWorkbook
        Sub Close()
    End Interface

    Public Class ExcelEngine
        Public ReadOnly Property Excel As IApplication = New Rekenblad
    End Class

    Friend Class Rekenblad
        Implements IApplication, IWorkbooks

        Public Property DefaultVersion As ExcelVersion Implements IApplication.DefaultVersion

        Public ReadOnly Property Workbooks As IWorkbooks Implements IApplication.Workbooks
            Get
                Return Me
            End Get
        End Property

        Public Function Open(path As String, openType As ExcelOpenType) As IWorkbook Implements IWorkbooks.Open
            Return New Werkmap(path)
        End Function
    End Class

    ''' <summary>A workbook's sheets as text: each sheet's name, then its rows.</summary>
    Friend Class Werkmap
        Implements IWorkbook

        Friend ReadOnly Tekst As New System.Text.StringBuilder

        Public Sub New(path As String)
            Using stream = File.OpenRead(path), reader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Tekst.AppendLine(reader.Name)
                    While reader.Read()
                        Tekst.AppendLine(String.Join(" | ", Enumerable.Range(0, reader.FieldCount).Select(Function(i) Convert.ToString(reader.GetValue(i)))))
                    End While
                    Tekst.AppendLine()
                Loop While reader.NextResult()
            End Using
        End Sub

        Public Sub Close() Implements IWorkbook.Close
        End Sub
    End Class
End Namespace

Namespace Syncfusion.ExcelToPdfConverter
    Public Class ExcelToPdfConverter
        Private ReadOnly werkmap As XlsIO.Werkmap

        Public Sub New(workbook As XlsIO.IWorkbook)
            werkmap = CType(workbook, XlsIO.Werkmap)
        End Sub

        Public Function Convert() As PdfDocument
            Return Tekstpaginas.Schrijf(werkmap.Tekst.ToString())
        End Function
    End Class
End Namespace
