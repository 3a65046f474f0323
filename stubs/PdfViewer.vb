' Stand-in for Spire's PDF viewer control (Spire.PdfViewer.Forms), which no registry serves. A
' renderer is not rebuilt: the control shows the file's name, its page count and the text of each
' page, so that a person sees what was loaded; SaveToFile writes the loaded document.
Namespace Spire.PdfViewer.Forms.PdfViewerMode
    Public Enum PdfViewerMode
        XfaForms = 1
    End Enum
End Namespace

Namespace Spire.PdfViewer.Forms
    Public Class PdfViewer
        Inherits UserControl

        Private ReadOnly weergave As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private inhoud As Byte()

        Public Sub New()
            Controls.Add(weergave)
        End Sub

        Public ReadOnly Property FileName As String
        Public ReadOnly Property IsDocumentLoaded As Boolean
        Public Property CanPrint As Boolean
        Public Property CanSave As Boolean
        Public Property MultiPagesThreshold As Integer

        ''' <summary>The text that the viewer shows.</summary>
        Public Overrides Property Text As String
            Get
                Return weergave.Text
            End Get
            Set(value As String)
                weergave.Text = value
            End Set
        End Property

        Public Sub LoadFromFile(filename As String)
            Dim bytes = File.ReadAllBytes(filename)
            Dim paginas = PdfText.Paginas(bytes)
            Text = filename & vbCrLf & paginas.Count & " pagina('s)" & vbCrLf &
                String.Join("", paginas.Select(Function(p, i) vbCrLf & "--- " & (i + 1) & " ---" & vbCrLf & p.Replace(vbLf, vbCrLf)))
            inhoud = bytes
            _FileName = filename
            _IsDocumentLoaded = True
        End Sub

        Public Sub SaveToFile(filename As String)
            File.WriteAllBytes(filename, inhoud)
        End Sub

        Public Sub SetViewerMode(mode As PdfViewerMode.PdfViewerMode)
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            ' Mono's text box has a menu of its own that would show instead.
            weergave.ContextMenu = Nothing
            weergave.ContextMenuStrip = ContextMenuStrip
            MyBase.OnContextMenuStripChanged(e)
        End Sub
    End Class
End Namespace
