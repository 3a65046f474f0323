Imports System.Net

''' <summary>
''' The add-in's region, opened by the host stand-in on the sample mail against the SOAP stand-in,
''' as a user meets it. The message boxes that it shows are read into Meldingen and closed.
''' </summary>
Public Class Regio
    Implements IDisposable

    Private Shared ReadOnly Map As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly server As Process
    Private WithEvents sluiter As New Timer With {.Interval = 100, .Enabled = True}

    Public ReadOnly Host As OutlookHost.OutlookHost
    Public ReadOnly Meldingen As New List(Of String)
    Public ReadOnly Opslag As String = Path.Combine(Path.GetTempPath(), "OutlookAddIn.Tests", Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' sleutels: registry keys that differ from the stand-in's data file, as "411=1"; Nothing when
    ''' no service runs. mail: the mail file that the region opens on.
    ''' </summary>
    Public Sub New(Optional sleutels As String = "", Optional mail As String = "sample.eml")
        If sleutels IsNot Nothing Then
            Dim data = XDocument.Load(Path.Combine(Map, "data.xml"))
            For Each paar In sleutels.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                data.Root.Elements("registry").First(Function(r) r.@key = paar.Split("="c)(0)).@value = paar.Split("="c)(1)
            Next
            Directory.CreateDirectory(Opslag)
            data.Save(Path.Combine(Opslag, "data.xml"))
            server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" ""{2}""", Path.Combine(Map, "SoapServer.exe"), Path.Combine(Opslag, "data.xml"), Path.Combine(Opslag, "registraties"))) With {.UseShellExecute = False})
            For poging = 1 To 100
                Try
                    Call New WebClient().DownloadString("http://localhost:61990/")
                    Exit For
                Catch ex As WebException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End If
        Host = New OutlookHost.OutlookHost(Path.Combine(Map, mail))
    End Sub

    Public ReadOnly Property Sollatra As SOLLATRA
        Get
            Return CType(Host.Region, SOLLATRA)
        End Get
    End Property

    ''' <summary>The record of the n-th registration that the stand-in kept, and its folder.</summary>
    Public Function Registratie(n As Integer) As String
        Return Path.Combine(Opslag, "registraties", n.ToString("0000"))
    End Function

    ''' <summary>The value of field h that a registration sent.</summary>
    Public Function Veld(registratiemap As String, h As Integer) As String
        Dim record = XElement.Load(Path.Combine(registratiemap, "record.xml"))
        Return record.Elements().First(Function(e) e.Name.LocalName = "ws_veldarray").Elements()(h).Elements().First(Function(e) e.Name.LocalName = "ws_metareg_field_value").Value
    End Function

    Private Sub sluiter_Tick(sender As Object, e As EventArgs) Handles sluiter.Tick
        For Each venster In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Meldingen.Add(CStr(venster.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(venster)))
            venster.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Host.Window.IsDisposed Then Host.Window.Close()
        sluiter.Dispose()
        If server IsNot Nothing AndAlso Not server.HasExited Then
            server.Kill()
            server.WaitForExit()
        End If
    End Sub
End Class
