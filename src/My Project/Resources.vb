' The project's images, embedded from the files beside this one. auto.png (the car on a busy bay)
' and null.png (an empty bay) are blank placeholders until the real art is added.
Namespace My.Resources

    Friend Module Resources

        Private Function Picture(ByVal Name As String) As Bitmap
            Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(Name))
        End Function

        Friend ReadOnly Property _auto() As Bitmap
            Get
                Return Picture("auto.png")
            End Get
        End Property

        Friend ReadOnly Property null() As Bitmap
            Get
                Return Picture("null.png")
            End Get
        End Property

    End Module

End Namespace
