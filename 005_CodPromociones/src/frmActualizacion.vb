' Slides a small notice window up into place, shows a web link chosen by the database name, and
' slides it away again. The constructor stores the connection, applies coloring and resizing,
' positions the window and derives the database name. Load collapses the window, tmrAbrir's ticks
' grow it back, and cmdSalir or tmrEspera start tmrCerrar, which shrinks the window and closes it.
Imports System.Data.OleDb
Imports System.Reflection

Public Class frmActualizacion

    Dim mdConexion As OleDbConnection
    Dim mRedimensionar As RedimensionarNet
    Dim mColor As ColorearNet
    Dim mIdioma As IdiomasNet
    Dim mconn As ConexionNet
    Dim mBaseDeDatos As String
    Dim mTextoIdioma As String
    Dim mDisco As String
    Dim mProceso As String
    Dim TiempoEsperaClick As Long = 0
    Dim mHoraUltimoCaptado As Date
    Dim nTope As Integer
    Dim nAlto As Integer
    Dim mNombreBD As String

    ''' <summary>
    ''' Only builds the controls, so mdConexion and mNombreBD stay unset.
    ''' </summary>
    Sub New()

        InitializeComponent()

    End Sub

    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal _tam As RedimensionarNet, ByVal posicion As Point, ByVal tamaño As Size, ByVal _idioma As String)

        InitializeComponent()

        Me.mdConexion = conexion

        mconn = New ConexionNet(Me.mdConexion)

        'Dimensionar tamaño  formulario
        Me.mRedimensionar = _tam

        Me.mDisco = disco
        Me.mProceso = proc

        ' The coloring key joins the assembly name and the full type name with a colon.
        mColor = New ColorearNet(Me.mdConexion, disco, proc, Assembly.GetExecutingAssembly.GetName.Name & ":" & Me.GetType.ToString)
        mColor.ColorearFormulario(Me)

        mRedimensionar.CambiarTamaño(Me, Me.Width, Me.Height, tamaño.Width, tamaño.Height, False)


        Me.Top = posicion.Y
        Me.Left = posicion.X


        ' Must run after mdConexion is assigned, since it reads DataSource.
        mNombreBD = obtenerNombreBD()

    End Sub

    Function obtenerNombreBD() As String
        obtenerNombreBD = ""

        ' Takes the file name up to its first dot, so "C:\datos\Ventas.mdb" gives "Ventas". If the
        ' connection string mentions client or comercio, the Database property is used instead,
        ' and either result is upper-cased.
        obtenerNombreBD = Split(IO.Path.GetFileName(mdConexion.DataSource), ".")(0)
        If LCase(mdConexion.ConnectionString).Contains("client") Or LCase(mdConexion.ConnectionString).Contains("comercio") Then
            obtenerNombreBD = mdConexion.Database
        End If

        Return UCase(obtenerNombreBD)

    End Function

    Private Sub FrmLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' Saves the final height and top, then shows zero height with the top at the old bottom,
        ' so opening grows upward.
        nTope = Me.Top
        nAlto = Me.Height
        Me.Height = 0
        Me.Top += nAlto

        Dim mTextoWeb As String = "https://www.telterex.example/contact/"

        If UCase(mNombreBD).Contains("CLIENTES") Then
            mTextoWeb = "www.telterex.example"
        End If

        If UCase(mNombreBD).Contains("COMERCIO") Then
            mTextoWeb = "www.telterex.example"
        End If

        lblWeb.Text = mTextoWeb

        Label1.Text = Label1.Text.Replace("@pweb", mTextoWeb)

    End Sub

    Private Sub tmrEspera_Tick(sender As Object, e As EventArgs) Handles tmrEspera.Tick
        cmdSalir_Click(sender, Nothing)
    End Sub

    Private Sub tmrAbrir_Tick(sender As Object, e As EventArgs) Handles tmrAbrir.Tick
        ' Growing by 5 while moving up by 5 keeps the bottom edge fixed; the clamp restores the
        ' exact saved size.
        Me.Height += 5
        Me.Top -= 5

        If Me.Height >= nAlto Then
            tmrAbrir.Enabled = False
            Me.Height = nAlto
            Me.Top = nTope
        End If

    End Sub

    Private Sub tmrCerrar_Tick(sender As Object, e As EventArgs) Handles tmrCerrar.Tick
        ' Closes once the height reaches 5 or less.
        Me.Height -= 5
        Me.Top += 5

        If Me.Height <= 5 Then
            tmrCerrar.Enabled = False
            Me.Close()

        End If

    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        ' Stops any opening in progress so the two timers don't move the window at once.
        tmrAbrir.Enabled = False
        tmrCerrar.Enabled = True
    End Sub

    Private Sub cmdComprarPromo_Click(sender As Object, e As EventArgs) Handles cmdComprarPromo.Click
        Panel1.Location = PromoPanel.Location
        Panel1.Visible = True
    End Sub


    Private Sub lblWeb_Click(sender As Object, e As EventArgs) Handles lblWeb.Click
        Dim mPagina As String = "https://www.telterex.example/contact/"
        If UCase(mNombreBD).Contains("CLIENTES") Then
            mPagina = "www.telterex.example/productos-clientes-lanvozo/"
        End If
        ' This check comes second, so a name holding both words gets this page.
        If UCase(mNombreBD).Contains("COMERCIO") Then
            mPagina = "www.telterex.example/productos-comercio-lanvozo/telterex-solucion-integral-info-comercios-pymes/"
        End If
        Dim Proc As Process = System.Diagnostics.Process.Start(mPagina)
    End Sub
End Class
