' Stand-in for the Visual Studio Tools for Office runtime (Microsoft.Office.Tools.Outlook), which
' only runs inside Outlook: the form region and add-in types that the add-in uses. The host in
' OutlookHost/ plays Outlook's part and raises their events.
Imports System.ComponentModel
Imports OlInterop = Microsoft.Office.Interop.Outlook

Namespace Microsoft.Office.Tools.Outlook

    Public Enum FormRegionKindConstants
        WindowsForms = 0
    End Enum

    Public Enum FormRegionType
        Adjoining = 1
    End Enum

    Public Interface IFormRegion
    End Interface

    Public Interface IFormRegionFactory
        ReadOnly Property Manifest As FormRegionManifest
        ReadOnly Property Kind As FormRegionKindConstants
        Function CreateFormRegion(formRegion As OlInterop.FormRegion) As IFormRegion
        Function GetFormRegionStorage(outlookItem As Object, formRegionMode As OlInterop.OlFormRegionMode, formRegionSize As OlInterop.OlFormRegionSize) As Byte()
        Function IsDisplayedForItem(outlookItem As Object, formRegionMode As OlInterop.OlFormRegionMode, formRegionSize As OlInterop.OlFormRegionSize) As Boolean
    End Interface

    Public Class FormRegionManifest
        Public Property FormRegionName As String
        Public Property FormRegionType As FormRegionType
        Public Property Title As String
    End Class

    Public Class FormRegionInitializingEventArgs
        Inherits CancelEventArgs

        Public Sub New(outlookItem As Object, formRegionMode As OlInterop.OlFormRegionMode, formRegionSize As OlInterop.OlFormRegionSize, cancel As Boolean)
            MyBase.New(cancel)
            Me.OutlookItem = outlookItem
            Me.FormRegionMode = formRegionMode
            Me.FormRegionSize = formRegionSize
        End Sub

        Public ReadOnly Property OutlookItem As Object
        Public ReadOnly Property FormRegionMode As OlInterop.OlFormRegionMode
        Public ReadOnly Property FormRegionSize As OlInterop.OlFormRegionSize
    End Class

    Public Delegate Sub FormRegionInitializingEventHandler(sender As Object, e As FormRegionInitializingEventArgs)

    ''' <summary>What an add-in's Globals.Factory is: the host hands it to the add-in.</summary>
    Public Class Factory
        Public Function CreateFormRegionManifest() As FormRegionManifest
            Return New FormRegionManifest
        End Function

        Public Function CreateFormRegionInitializingEventArgs(outlookItem As Object, formRegionMode As OlInterop.OlFormRegionMode, formRegionSize As OlInterop.OlFormRegionSize, cancel As Boolean) As FormRegionInitializingEventArgs
            Return New FormRegionInitializingEventArgs(outlookItem, formRegionMode, formRegionSize, cancel)
        End Function
    End Class

    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)>
    Public Class FormRegionMessageClassAttribute
        Inherits Attribute

        Public Const Note As String = "IPM.Note"

        Public Sub New(messageClass As String)
            Me.MessageClass = messageClass
        End Sub

        Public ReadOnly Property MessageClass As String
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class FormRegionNameAttribute
        Inherits Attribute

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    ''' <summary>A form region: a user control made from a factory and Outlook's form region.</summary>
    Public Class FormRegionBase
        Inherits UserControl
        Implements IFormRegion

        Public Sub New(factory As Global.Microsoft.Office.Tools.Outlook.Factory, formRegion As OlInterop.FormRegion)
            OutlookFormRegion = formRegion
        End Sub

        Public ReadOnly Property OutlookFormRegion As OlInterop.FormRegion

        Public ReadOnly Property OutlookItem As Object
            Get
                Return OutlookFormRegion.Inspector.CurrentItem
            End Get
        End Property

        Public Property Factory As IFormRegionFactory

        Public Event FormRegionShowing As EventHandler
        Public Event FormRegionClosed As EventHandler

        ' The host raises the region's events in Outlook's order: showing, focus, closed.
        Public Sub RaiseFormRegionShowing()
            RaiseEvent FormRegionShowing(Me, EventArgs.Empty)
        End Sub

        Public Sub RaiseGotFocus()
            OnGotFocus(EventArgs.Empty)
        End Sub

        Public Sub RaiseFormRegionClosed()
            RaiseEvent FormRegionClosed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The base of an add-in's ThisAddIn; the host raises Startup and Shutdown.</summary>
    Public Class OutlookAddInBase
        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Public Sub RaiseStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Public Sub RaiseShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
