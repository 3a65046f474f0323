' Stand-in for Outlook as the add-in's host, which is not to be had here. It plays Outlook's part
' and no more: it loads a mail from an .eml file, starts the add-in with its Factory, has the
' add-in's own form region factory for the mail's message class create the region, shows it in a
' window titled with the subject and raises the region's events in Outlook's order (Load, then
' FormRegionShowing, then focus; FormRegionClosed and the add-in's Shutdown when the window closes).
Imports System.Reflection
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Outlook

Public Class OutlookHost
    Private ReadOnly addin As OutlookAddInBase

    Public ReadOnly Property Mail As MailItem
    Public ReadOnly Property Region As FormRegionBase
    Public ReadOnly Property Window As Form

    ''' <summary>Opens the add-in's region on the mail, as Outlook does when a mail is opened.</summary>
    Public Sub New(mailbestand As String)
        Mail = New MailItem(mailbestand)
        Dim typen = Assembly.Load("OutlookAddIn").GetTypes()
        Dim factory As New Factory
        addin = CType(Activator.CreateInstance(typen.First(Function(t) GetType(OutlookAddInBase).IsAssignableFrom(t)), factory), OutlookAddInBase)
        addin.RaiseStartup()
        Dim regiofactory = typen.Where(Function(t) GetType(IFormRegionFactory).IsAssignableFrom(t) AndAlso
            t.GetCustomAttributes(Of FormRegionMessageClassAttribute)().Any(Function(a) a.MessageClass = Mail.MessageClass)).
            Select(Function(t) CType(Activator.CreateInstance(t), IFormRegionFactory)).First()
        If Not regiofactory.IsDisplayedForItem(Mail, OlFormRegionMode.olFormRegionRead, OlFormRegionSize.olFormRegionTypeAdjoining) Then
            Throw New InvalidOperationException("The add-in's region is not shown for this mail.")
        End If
        Region = CType(regiofactory.CreateFormRegion(New FormRegion(New Inspector(Mail))), FormRegionBase)
        Window = New Form With {.Text = Mail.Subject, .ClientSize = Region.Size}
        Region.Dock = DockStyle.Fill
        Window.Controls.Add(Region)
        AddHandler Window.FormClosed, Sub()
                                          Region.RaiseFormRegionClosed()
                                          addin.RaiseShutdown()
                                      End Sub
        Window.Show()
        Region.RaiseFormRegionShowing()
        Region.RaiseGotFocus()
    End Sub

    ''' <summary>
    ''' Opens the mail file named on the command line, sample.eml by default. The program's config
    ''' file is the add-in's own (app.config in src/).
    ''' </summary>
    <STAThread>
    Public Shared Function Main(args As String()) As Integer
        Dim host As New OutlookHost(Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.eml"))))
        Application.Run(host.Window)
        Return 0
    End Function
End Class
