' Stand-in for SautinSoft's PDF Focus (PDF to Word and XML), which no registry serves: the members
' that the add-in calls. It reads each page's text with PdfPig and writes .docx with
' DocumentFormat.OpenXml. No serial is valid in the stand-in, so, as a trial copy does, its output
' carries a line saying so.
Imports System.Xml.Linq
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Namespace SautinSoft
    Public Class PdfFocus
        Private Const Proefregel As String = "Made by a trial copy of the PDF converter: no valid serial."
        Private paginas As New List(Of String)

        Public Property Serial As String

        Public Sub OpenPdf(path As String)
            paginas = PdfText.Paginas(File.ReadAllBytes(path))
        End Sub

        Public Sub ClosePdf()
            paginas = New List(Of String)
        End Sub

        ''' <summary>A .docx with a paragraph for each line of each page; 0 when it was written.</summary>
        Public Function ToWord(path As String) As Integer
            Using stream = File.Create(path), document = WordprocessingDocument.Create(stream, WordprocessingDocumentType.Document)
                Dim body As New Body
                For Each regel In {Proefregel}.Concat(paginas.SelectMany(Function(p) p.Split(CChar(vbLf))))
                    body.AppendChild(New Paragraph(New Run(New Text(regel) With {.Space = SpaceProcessingModeValues.Preserve})))
                Next
                document.AddMainDocumentPart().Document = New Document(body)
            End Using
            Return 0
        End Function

        ''' <summary>An XML file with one element for each page, holding its text; 0 when it was written.</summary>
        Public Function ToXml(path As String) As Integer
            Dim xml As New XElement("document", New XElement("trial", Proefregel),
                paginas.Select(Function(p, i) New XElement("page", New XAttribute("number", i + 1), p)))
            File.WriteAllText(path, xml.ToString())
            Return 0
        End Function
    End Class
End Namespace
