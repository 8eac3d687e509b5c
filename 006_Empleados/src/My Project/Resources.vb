Namespace My

    Partial Friend Class Resources

        ''' <summary>
        ''' Imagen de la foto vacía. Las imágenes no se incluyen, así que es Nothing y la foto queda en blanco.
        ''' </summary>
        Friend Shared ReadOnly Property Portafoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Portafoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Class

End Namespace
