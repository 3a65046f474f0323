Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Outlook

''' <summary>
''' Each test creates a `Regio` or its own objects inside a fresh domain, so nothing carries over
''' from an earlier test.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub De_factory_geeft_manifest_soort_en_maakt_de_regio()
        ' `InEigenDomein` returns True in the calling domain after running this same method in a
        ' new domain on an STA thread, so this copy stops here.
        If InEigenDomein() Then Return
        Dim mail As New MailItem(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.eml"))
        Dim addin As New ThisAddIn(New Factory)
        Dim factory As New SOLLATRA.FormRegion1Factory
        Assert.Equal("SOLLATRA", factory.Manifest.FormRegionName)
        Assert.Equal(FormRegionKindConstants.WindowsForms, factory.Kind)
        Assert.True(factory.IsDisplayedForItem(mail, OlFormRegionMode.olFormRegionRead, OlFormRegionSize.olFormRegionTypeAdjoining))
        ' The region must be a `SOLLATRA` whose `Factory` and `OutlookItem` are the very instances
        ' passed in, checked by reference.
        Dim regio = Assert.IsType(Of SOLLATRA)(factory.CreateFormRegion(New FormRegion(New Inspector(mail))))
        Assert.Same(factory, regio.Factory)
        Assert.Same(mail, regio.OutlookItem)
    End Sub

End Class
