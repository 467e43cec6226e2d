Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Las pruebas manejan Form1 como lo hace el programa: por su instancia predeterminada de My.Forms,
' con BaseDatos.mdb junto al programa (Application.StartupPath) hecha con src/BaseDatos.sql.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test recreates this file. The ADODB Connection here opens it as an SQLite database,
    ''' whatever the extension.
    ''' </summary>
    Private ReadOnly rutaBase As String = Path.Combine(Application.StartupPath, "BaseDatos.mdb")
    ''' <summary>
    ''' The trailing separator lets file names be appended with plain concatenation, both when
    ''' writing the photos and in the ImageLocation assertions.
    ''' </summary>
    Private ReadOnly carpetaFotos As String = Path.Combine(Application.StartupPath, "fotos") & Path.DirectorySeparatorChar
    Private ReadOnly formulario As Form1
    ' Textos de los MsgBox que se han cerrado solos mientras corría la prueba.
    Private ReadOnly mensajes As New List(Of String)
    ''' <summary>
    ''' This WinForms timer ticks on the UI thread, so it still fires while a modal MsgBox is
    ''' running its own message loop.
    ''' </summary>
    Private WithEvents Reloj As New Timer With {.Interval = 50}

    Public Sub New()
        ' Connection.Open uses FailIfMissing=True, so the file must exist. Writing zero bytes
        ' gives SQLite an empty database, and any rows left by an earlier test are discarded.
        File.Delete(rutaBase)
        File.WriteAllBytes(rutaBase, New Byte() {})
        Dim Conexion As New ADODB.Connection
        Conexion.ConnectionString = "Data Source=" & rutaBase
        Conexion.Open()
        Conexion.Execute(File.ReadAllText(Path.Combine(Application.StartupPath, "BaseDatos.sql")))
        ' The workers are inserted out of alphabetical order, so the ordering asserted in
        ' AlIniciar_ListaLosTrabajadoresOrdenados has to come from Form1's query, not from
        ' insertion order.
        For Each trabajador As String() In {New String() {"Prieto Soler, Hugo", "hugo1"}, New String() {"Ortega Navas, Luis", "luis1"}, New String() {"Zamora Ruiz, Eva", "eva1"}}
            Dim Comando As New ADODB.Command
            Comando.ActiveConnection = Conexion
            ' The column name with a space needs brackets. The two ? placeholders take the name
            ' and then the key, in the order they are appended below.
            Comando.CommandText = "INSERT INTO TRABAJADOR (TRABAJADOR, [clave personal]) VALUES (?, ?)"
            For Each valor As String In trabajador
                Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Len(valor), valor))
            Next
            Comando.Execute()
        Next
        Conexion.Close()

        Directory.CreateDirectory(carpetaFotos)
        ' Only one worker gets an own photo. The test LaFoto_SaleDeLaCarpetaDelAjuste expects
        ' PageNotFoundMan.jpg for the others.
        For Each foto As String In {"luis.jpg", "PageNotFoundMan.jpg"}
            Using imagen As New Drawing.Bitmap(1, 1)
                imagen.Save(carpetaFotos & foto)
            End Using
        Next
        ' This is set before the default Form1 instance is first fetched, so the picture path it
        ' shows on startup already points into this folder.
        Global.insertarHorariosTrabajadores.My.MySettings.Default("RutaFotos") = carpetaFotos
        formulario = Global.insertarHorariosTrabajadores.My.MyProject.Forms.Form1
        ' Con la carga síncrona, una foto que no está en la carpeta hace fallar la prueba.
        formulario.PictureBox1.WaitOnLoad = True
        formulario.Show()
        Reloj.Start()
    End Sub

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Reloj.Tick
        ' The loop walks a copy of OpenForms, because Close removes forms from the live
        ' collection. Any form whose type has a non-public msgbox_text field is taken to be a
        ' message box: its text is recorded and the form is closed.
        For Each abierto As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            Dim texto As FieldInfo = abierto.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If texto IsNot Nothing Then
                mensajes.Add(CStr(texto.GetValue(abierto)))
                abierto.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' PerformClick runs Button1's handler synchronously. Every MsgBox it raises blocks until the
    ''' timer closes it, so the messages list is complete once this returns.
    ''' </summary>
    Private Sub Entrar(ByVal trabajador As String, ByVal clave As String)
        formulario.ComboBox1.SelectedItem = trabajador
        formulario.TextBox2.Text = clave
        formulario.Button1.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Dispose()
        ' Closing the default Form1 disposes it, so My.Forms hands the next test a new instance.
        For Each abierto As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            abierto.Close()
        Next
    End Sub

    <Fact>
    Public Sub AlIniciar_ListaLosTrabajadoresOrdenados()
        Assert.Equal("Nombre de usuario", formulario.ComboBox1.Text)
        Assert.Equal({"Ortega Navas, Luis", "Prieto Soler, Hugo", "Zamora Ruiz, Eva"}, formulario.ComboBox1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ConLaClaveCorrecta_AbreForm2ConElNombre_YAlCerrarloTermina()
        Entrar("Zamora Ruiz, Eva", "eva1")

        Dim siguiente As Form2 = Global.insertarHorariosTrabajadores.My.MyProject.Forms.Form2
        Assert.True(siguiente.Visible)
        Assert.Equal("Zamora Ruiz, Eva", siguiente.TextBox1.Text)
        Assert.False(formulario.Visible)
        Assert.Equal({"Zamora Ruiz, Eva"}, mensajes)

        siguiente.Close()
        ' Form2's FormClosed handler closes Form1. Form1 was shown modelessly, so closing it
        ' disposes it.
        Assert.True(formulario.IsDisposed)
    End Sub

    <Fact>
    Public Sub ConLaClaveDeOtroTrabajador_AvisaYNoEntra()
        Entrar("Zamora Ruiz, Eva", "luis1")

        Assert.Equal({"Zamora Ruiz, Eva", "El usuario no existe o la contraseña es incorrecta."}, mensajes)
        Assert.True(formulario.Visible)
        Assert.Empty(Application.OpenForms.OfType(Of Form2)())
    End Sub

    <Fact>
    Public Sub ConLaClaveVacia_AvisaSinAbrirLaBase()
        ' Without the database file Open would throw, so this passes only if the empty-key check
        ' runs before any connection is opened.
        File.Delete(rutaBase)
        Entrar("Zamora Ruiz, Eva", "")

        Assert.Equal({"la contraseña no puede ser vacía"}, mensajes)
        Assert.True(formulario.Visible)
    End Sub

    <Fact>
    Public Sub LaFoto_SaleDeLaCarpetaDelAjuste()
        Assert.Equal(carpetaFotos & "PageNotFoundMan.jpg", formulario.PictureBox1.ImageLocation)
        formulario.ComboBox1.SelectedItem = "Ortega Navas, Luis"
        Assert.Equal(carpetaFotos & "luis.jpg", formulario.PictureBox1.ImageLocation)
        formulario.ComboBox1.SelectedItem = "Zamora Ruiz, Eva"
        Assert.Equal(carpetaFotos & "PageNotFoundMan.jpg", formulario.PictureBox1.ImageLocation)
    End Sub
End Class
