' The project's resources: the ribbon buttons' images (blank placeholders, ..\Resources\blank.png).
Namespace My.Resources

    Friend Module Resources

        Friend ReadOnly Property ResourceManager() As System.Resources.ResourceManager = New System.Resources.ResourceManager("ZalnoRio.Resources", GetType(Resources).Assembly)

        Private Function Resim(ad As String) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(New System.IO.MemoryStream(CType(ResourceManager.GetObject(ad), Byte())))
        End Function

        Friend ReadOnly Property repair51() As System.Drawing.Bitmap
            Get
                Return Resim("repair51")
            End Get
        End Property

        Friend ReadOnly Property Statistics() As System.Drawing.Bitmap
            Get
                Return Resim("Statistics")
            End Get
        End Property

        Friend ReadOnly Property z_scoru_41() As System.Drawing.Bitmap
            Get
                Return Resim("z_scoru_41")
            End Get
        End Property

        Friend ReadOnly Property BireyselMalakka_3() As System.Drawing.Bitmap
            Get
                Return Resim("BireyselMalakka_3")
            End Get
        End Property

        Friend ReadOnly Property AnahtarlaBirleştir() As System.Drawing.Bitmap
            Get
                Return Resim("AnahtarlaBirleştir")
            End Get
        End Property

    End Module

End Namespace
