' Stand-in for Microsoft Outlook's object model (Microsoft.Office.Interop.Outlook), which is only
' to be had inside Outlook. It holds the members that the add-in calls, on a mail read from an
' .eml file with MimeKit.
Imports MimeKit

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
        olFormatRichText = 3
    End Enum

    Public Enum OlSaveAsType
        olTXT = 0
        olMSG = 3
        olMHTML = 10
    End Enum

    Public Enum OlFormRegionMode
        olFormRegionRead = 0
    End Enum

    Public Enum OlFormRegionSize
        olFormRegionTypeAdjoining = 1
    End Enum

    Public Class MailItem
        Private ReadOnly bericht As Byte()

        Public Property Subject As String
        Public Property Body As String = ""
        Public Property HTMLBody As String
        Public Property RTFBody As Object
        Public Property BodyFormat As OlBodyFormat
        Public Property SenderName As String
        Public Property SenderEmailAddress As String
        Public Property ReceivedTime As Date
        Public Property UnRead As Boolean = True
        ''' <summary>
        ''' Fixed to IPM.Note for every loaded file, whereas Outlook reports each item's own class,
        ''' such as the longer class of a signed mail.
        ''' </summary>
        Public ReadOnly Property MessageClass As String = "IPM.Note"
        Public ReadOnly Property Attachments As New Attachments

        ''' <summary>
        ''' Reads a mail from an .eml file: an HTML part gives olFormatHTML, a text/rtf part
        ''' olFormatRichText (its Body, without a text part, the rich text's text), text alone
        ''' olFormatPlain.
        ''' </summary>
        Public Sub New(emlbestand As String)
            bericht = File.ReadAllBytes(emlbestand)
            Dim mime = MimeMessage.Load(New MemoryStream(bericht))
            Subject = mime.Subject
            Dim afzender = mime.From.Mailboxes.FirstOrDefault()
            If afzender IsNot Nothing Then
                SenderName = If(String.IsNullOrEmpty(afzender.Name), afzender.Address, afzender.Name)
                SenderEmailAddress = afzender.Address
            End If
            ' Taken from the Date header, which is the sending time, whereas Outlook's
            ' ReceivedTime is the time the mail arrived.
            ReceivedTime = mime.Date.LocalDateTime
            Dim rtf = mime.BodyParts.OfType(Of TextPart).FirstOrDefault(Function(p) p.IsRichText AndAlso Not p.IsAttachment)
            If mime.HtmlBody IsNot Nothing Then
                BodyFormat = OlBodyFormat.olFormatHTML
                HTMLBody = mime.HtmlBody
                Body = If(mime.TextBody, Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(mime.HtmlBody, "<[^>]*>", "")))
            ElseIf rtf IsNot Nothing Then
                BodyFormat = OlBodyFormat.olFormatRichText
                Dim bytes As New MemoryStream
                rtf.Content.DecodeTo(bytes)
                RTFBody = bytes.ToArray()
                Using tekst As New RichTextBox With {.Rtf = System.Text.Encoding.Default.GetString(RTFBody)}
                    Body = If(mime.TextBody, tekst.Text)
                End Using
            Else
                BodyFormat = OlBodyFormat.olFormatPlain
                Body = If(mime.TextBody, "")
            End If
            For Each deel In mime.Attachments.OfType(Of MimePart)()
                Dim inhoud As New MemoryStream
                deel.Content.DecodeTo(inhoud)
                Attachments.Add(New Attachment(Attachments.Count + 1, deel.FileName, inhoud.ToArray()))
            Next
        End Sub

        ''' <summary>
        ''' olTXT writes the body text; the other types write the message as it was loaded.
        ''' </summary>
        Public Sub SaveAs(path As String, type As OlSaveAsType)
            If type = OlSaveAsType.olTXT Then
                File.WriteAllText(path, Body)
            Else
                ' For olMSG and olMHTML this writes the .eml bytes as they were loaded, unlike
                ' Outlook, which writes a .msg compound file or an MHTML page.
                File.WriteAllBytes(path, bericht)
            End If
        End Sub
    End Class

    Public Class Attachments
        Implements IEnumerable

        Private ReadOnly lijst As New List(Of Attachment)

        Public ReadOnly Property Count As Integer
            Get
                Return lijst.Count
            End Get
        End Property

        ''' <summary>The first attachment has index 1.</summary>
        Default Public ReadOnly Property Item(index As Object) As Attachment
            Get
                Return lijst(CInt(index) - 1)
            End Get
        End Property

        Friend Sub Add(bijlage As Attachment)
            lijst.Add(bijlage)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lijst.GetEnumerator()
        End Function
    End Class

    Public Class Attachment
        Private ReadOnly inhoud As Byte()

        Friend Sub New(index As Integer, fileName As String, inhoud As Byte())
            Me.Index = index
            Me.FileName = fileName
            Me.inhoud = inhoud
        End Sub

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property FileName As String

        ''' <summary>The size in bytes.</summary>
        Public ReadOnly Property Size As Integer
            Get
                Return inhoud.Length
            End Get
        End Property

        Public Sub SaveAsFile(path As String)
            File.WriteAllBytes(path, inhoud)
        End Sub
    End Class

    Public Class Inspector
        Public Sub New(currentItem As Object)
            Me.CurrentItem = currentItem
        End Sub

        Public ReadOnly Property CurrentItem As Object
    End Class

    Public Class FormRegion
        Public Sub New(inspector As Inspector)
            Me.Inspector = inspector
        End Sub

        Public ReadOnly Property Inspector As Inspector
    End Class

End Namespace
