' Part of the stand-ins for Spire's PDF viewer and SautinSoft's PDF Focus: the text of each page of
' a PDF, read with PdfPig.
Imports UglyToad.PdfPig
Imports UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor

Friend Module PdfText
    Function Paginas(pdf As Byte()) As List(Of String)
        Using document = PdfDocument.Open(pdf)
            Return document.GetPages().Select(Function(p) ContentOrderTextExtractor.GetText(p)).ToList()
        End Using
    End Function
End Module
