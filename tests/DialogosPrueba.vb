''' <summary>
''' Responde desde la prueba al próximo cuadro modal que se abra (InputBox, MsgBox o un formulario
''' mostrado con ShowDialog): escribe el texto dado en su primer TextBox y lo cierra con el resultado.
''' </summary>
Public Module DialogosPrueba

    Public Sub ResponderDialogo(Optional ByVal texto As String = Nothing, Optional ByVal resultado As DialogResult = DialogResult.OK)
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.Modal Then
                        reloj.Stop()
                        reloj.Dispose()
                        If texto IsNot Nothing Then PrimerTextBox(f).Text = texto
                        f.DialogResult = resultado
                        Exit For
                    End If
                Next
            End Sub
        reloj.Start()
    End Sub

    ''' <summary>
    ''' Ejecuta la acción; a cada cuadro modal que abra le aplica "en" y, si sigue abierto, lo cierra.
    ''' </summary>
    Public Sub EnDialogos(ByVal accion As Action, ByVal en As Action(Of Form))
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick,
            Sub()
                Dim dialogo As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                If dialogo Is Nothing Then Exit Sub
                en(dialogo)
                If dialogo.Visible Then dialogo.Close()
            End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
    End Sub

    ' Ejecuta la acción cerrando cada MsgBox que abra; devuelve sus textos (el MessageBox de Mono los guarda en msgbox_text).
    Public Function CerrandoAvisos(ByVal accion As Action) As List(Of String)
        Dim textos As New List(Of String)
        EnDialogos(accion, Sub(f) textos.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))))
        Return textos
    End Function

    Private Function PrimerTextBox(ByVal padre As Control) As TextBox
        For Each c As Control In padre.Controls
            If TypeOf c Is TextBox Then Return c
            Dim hijo As TextBox = PrimerTextBox(c)
            If hijo IsNot Nothing Then Return hijo
        Next
        Return Nothing
    End Function

End Module
