Namespace My.Resources

    ''' <summary>
    ''' The add-in's images, embedded from Resources\. The status art is a plain placeholder: a red
    ''' and a green square of 20 by 20.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private Function afbeelding(naam As String) As Bitmap
            Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("OutlookAddIn." & naam & ".png"))
        End Function

        Friend ReadOnly Property redcheck_20x20() As Bitmap
            Get
                Return afbeelding("redcheck_20x20")
            End Get
        End Property

        Friend ReadOnly Property greencheck_20x20() As Bitmap
            Get
                Return afbeelding("greencheck_20x20")
            End Get
        End Property
    End Module
End Namespace
