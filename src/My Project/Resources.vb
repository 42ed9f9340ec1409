Namespace My.Resources
    ''' <summary>
    ''' The program's pictures, embedded as PNG files from Resources\ (blank placeholders of their
    ''' panels' sizes).
    ''' </summary>
    Friend Module Resources
        Private Function Png(ByVal name As String) As Bitmap
            ' The name plus ".png" must match the embedded resource name exactly. Every property
            ' call decodes a new Bitmap, so each caller gets its own copy and is the one to
            ' dispose it.
            Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(name & ".png"))
        End Function

        Friend ReadOnly Property ObdeNo() As Bitmap
            Get
                Return Png("ObdeNo")
            End Get
        End Property

        Friend ReadOnly Property 現場で使う() As Bitmap
            Get
                Return Png("現場で使う")
            End Get
        End Property

        Friend ReadOnly Property NCsoft_for_Machineshop() As Bitmap
            Get
                Return Png("NCsoft_for_Machineshop")
            End Get
        End Property

        Friend ReadOnly Property JIKU() As Bitmap
            Get
                Return Png("JIKU")
            End Get
        End Property
    End Module
End Namespace
