Namespace Global.App.Resources

    ''' <summary>
    ''' Lectores de las cadenas y números que la biblioteca guarda ocultos en recursos incrustados.
    ''' Esos recursos no forman parte de esta versión: cada lectura lanza NotSupportedException.
    ''' </summary>
    Friend NotInheritable Class StringResources
        Public Shared Function ReadString(ByVal posicion As Integer) As String
            Throw New NotSupportedException("La cadena oculta " & posicion & " no forma parte de esta versión.")
        End Function
    End Class

    Friend NotInheritable Class ResourceBuffer
        Public Shared Function ReadInt32(ByVal posicion As Integer) As Integer
            Throw New NotSupportedException("El número oculto " & posicion & " no forma parte de esta versión.")
        End Function

        Public Shared Function ReadDouble(ByVal posicion As Integer) As Double
            Throw New NotSupportedException("El número oculto " & posicion & " no forma parte de esta versión.")
        End Function
    End Class

    Friend NotInheritable Class StringArrays
        Public Shared Function Create(ByVal posicion As Integer) As String()
            Throw New NotSupportedException("La lista oculta " & posicion & " no forma parte de esta versión.")
        End Function
    End Class

End Namespace
