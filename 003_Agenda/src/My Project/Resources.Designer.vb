Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Recursos de Agenda (My Project\Resources.resx). Las imágenes no se incluyen: icono_empleado
    ''' devuelve Nothing.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Agenda.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icono_empleado() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icono_empleado"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
