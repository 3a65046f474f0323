Imports System.IO

''' <summary>
''' The add-in. The host hands it its Factory, as the Office runtime does; on Startup it sets the
''' add-in's folder and creates the temp and export folders.
''' </summary>
Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.Outlook.OutlookAddInBase

    Public Sub New(factory As Microsoft.Office.Tools.Outlook.Factory)
        Globals.Factory = factory
        Globals.ThisAddIn = Me
    End Sub

    Private Sub ThisAddIn_Startup(sender As Object, e As EventArgs) Handles Me.Startup
        apppath = Path.GetDirectoryName(GetType(ThisAddIn).Assembly.Location)
        tempfiledir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "OutlookAddIn", "temp")).FullName
        exportfiledir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "OutlookAddIn", "export")).FullName
    End Sub
End Class

Friend Module Globals
    Friend Property Factory As Microsoft.Office.Tools.Outlook.Factory
    Friend Property ThisAddIn As ThisAddIn
End Module
