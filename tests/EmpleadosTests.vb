Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Empleados (006): el arranque de frm_Principal (identidad del equipo en Datos.mdb junto al programa,
''' contraseña contestada con la ruta de la base de datos) y las reglas de la ficha. El Load del formulario
''' se para en el número oculto que lee el constructor de Utilidades1, así que no se muestra.
''' </summary>
Public Class EmpleadosTests
    Implements IDisposable

    Private ReadOnly datosDisco As String = Path.Combine(Application.StartupPath, "Datos.mdb")

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(datosDisco)
    End Sub

    ' Arranca como lo hace el programa: Datos.mdb junto al ejecutable y la ruta de la base en la contraseña.
    Private Function Arrancar(Optional ByVal sql As String = "") As Empleados.frm_Principal
        File.Copy(CrearBaseDatos("Datos.mdb", {"006_Empleados/src/Datos.sql"}), datosDisco, True)
        Dim bd As String = CrearBaseDatos("Empleados.mdb", {"002_Utilidades/src/Utilidades.sql", "006_Empleados/src/Empleados.sql"}, sql)
        ResponderDialogo(bd)
        Return New Empleados.frm_Principal()
    End Function

    Private Shared Function Hijo(Of T As Control)(ByVal padre As Control, ByVal nombre As String) As T
        Return CType(padre.Controls.Find(nombre, True).First(), T)
    End Function

    Private Shared Function Privado(ByVal nombre As String) As MemberInfo
        Return GetType(Empleados.frm_Principal).GetMember(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First()
    End Function

    ' La base contestada se abre y el formulario toma los colores y el tamaño guardados para el equipo
    <Fact>
    Public Sub ArrancaConLaBaseContestadaYElAspectoDelEquipo()
        Using frm = Arrancar("INSERT INTO PantallaUsuario VALUES (900, 650, 'DISCO1PROC1');")
            Assert.Equal("EMPLEADOS", frm.obtenerNombreBD())
            Assert.Equal(New Size(900, 650), frm.Size)
            Assert.Equal(Color.FromArgb(240, 240, 240), frm.BackColor)
        End Using
    End Sub

    ' Los teléfonos y el código postal solo admiten cifras (y teclas de control)
    <Fact>
    Public Sub TelefonosYCodigoPostalSoloAdmitenCifras()
        Using frm = Arrancar()
            Dim pulsar = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
            For Each campo In {"txtTlfMovil", "txtTlfFijo", "txtCP"}
                For Each tecla In {"7"c, "a"c, "-"c, ChrW(8)}
                    Dim e As New KeyPressEventArgs(tecla)
                    pulsar.Invoke(Hijo(Of TextBox)(frm, campo), {e})
                    Assert.Equal(If(tecla = "a"c Or tecla = "-"c, ChrW(0), tecla), e.KeyChar)
                Next
            Next
        End Using
    End Sub

    ' El código propuesto para un alta salta los que ya tienen otros empleados
    <Fact>
    Public Sub CodigoNuevoSaltaLosQueYaEstanOcupados()
        Using frm = Arrancar("DELETE FROM empleados; INSERT INTO empleados (id, codigo, nombre) VALUES (1, '2', 'Ana'), (2, '1', 'Luis');")
            CType(Privado("NombreCuentaContable"), MethodInfo).Invoke(frm, Nothing)
            Assert.Equal(3L, CType(Privado("CuentaNueva"), FieldInfo).GetValue(frm))
            Assert.Equal("3", Hijo(Of TextBox)(frm, "txtcodigo").Text)
        End Using
    End Sub

    ' Un código que ya tiene otro empleado no se acepta; el suyo propio sí
    <Fact>
    Public Sub CodigoDeOtroEmpleadoNoSeAcepta()
        Using frm = Arrancar()
            CType(Privado("CuentaNueva"), FieldInfo).SetValue(frm, 2L)
            Dim ocupado = CType(Privado("ObtenerCuentaContableCaja"), MethodInfo)
            Assert.Equal(1L, ocupado.Invoke(frm, {"1"}))
            Assert.Equal(0L, ocupado.Invoke(frm, {"2"}))
            Assert.Equal(0L, ocupado.Invoke(frm, {"9"}))
        End Using
    End Sub

    ' Un empleado sin foto guardada da una ruta vacía
    <Fact>
    Public Sub EmpleadoSinFotoDaRutaVacia()
        Using frm = Arrancar()
            Assert.Equal("", CType(Privado("buscarRuta"), MethodInfo).Invoke(frm, {"1"}))
        End Using
    End Sub

End Class
