Namespace EmbeddedResources
    ''' <summary>
    ''' Descomprime los recursos incrustados donde el formulario guarda sus cadenas y números ocultos.
    ''' Esos recursos no forman parte de esta versión, así que no hay nada que descomprimir.
    ''' </summary>
    Friend NotInheritable Class StreamInflater
        Friend Shared Function Inflate(ByVal clave As Long, ByVal datos As System.IO.Stream) As Byte()
            Throw New NotSupportedException("Los datos ocultos del formulario no forman parte de esta versión.")
        End Function
    End Class
End Namespace
