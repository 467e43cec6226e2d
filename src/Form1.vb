' Login form backed by an Access database. On load it fills the combo box with worker names from
' the TRABAJADOR table through ADODB and shows a default photo. Picking a name swaps the photo for
' a file chosen by exact name. The button checks the typed password and the chosen name against
' the same table with a parameterized query. On a match it passes the name to Form2, shows it, and
' hides this form.
Imports System.Data.OleDb
Imports ADODB

Public Class Form1
    ''' <summary>
    ''' The database file has to sit next to the executable, because its path is built from
    ''' Application.StartupPath. Load and the password check each open their own connection with
    ''' this string.
    ''' </summary>
    Private cadena_conexion As String = "Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + _
             Application.StartupPath + "\BaseDatos.mdb; User Id=admin;Password=;"

    Public nombreUsuario As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim contrasena As String
        Dim usuario As String

        contrasena = TextBox2.Text
        ' If no name is selected, this is Nothing. VB treats Nothing as equal to "", so the check
        ' below skips the assignment.
        usuario = CType(ComboBox1.SelectedItem, String)


        ' The Boolean result is ignored, because the function shows its own messages and switches
        ' forms itself. nombreUsuario is therefore set whenever a name is selected, whatever the
        ' login outcome.
        Me.controlarUsuarioYPass(usuario, contrasena)
        If usuario <> "" Then
            Me.nombreUsuario = usuario
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Conexion As New ADODB.Connection
        Dim Rs As ADODB.Recordset

        ' Sets the combo box's editable text as a prompt, before any items exist.
        Me.ComboBox1.Text = "Nombre de usuario"
        Conexion.ConnectionString = cadena_conexion
        Conexion.Open()
        Rs = Conexion.Execute("SELECT TRABAJADOR FROM TRABAJADOR")
        While Not Rs.EOF
            ComboBox1.Items.Add(Rs.Fields("TRABAJADOR").Value)
            Rs.MoveNext()
        End While

        ' Setting Sorted after the loop re-sorts the items already added alphabetically.
        ComboBox1.Sorted = True
        ' RutaFotos is joined by plain concatenation, so the setting must end with a path
        ' separator.
        PictureBox1.ImageLocation = My.Settings.RutaFotos + "PageNotFoundMan.jpg"
        Conexion.Close()

    End Sub
    Private Function controlarUsuarioYPass(ByVal usuario As String, ByVal pass As String) As Boolean
        Dim Conexion As New ADODB.Connection
        Dim Rs As ADODB.Recordset
        ' An empty password is rejected before any database work.
        If pass <> "" Then

            Conexion.ConnectionString = cadena_conexion
            Conexion.Open()
            MsgBox(usuario)
            Dim Comando As New ADODB.Command
            Comando.ActiveConnection = Conexion
            Comando.CommandText = "SELECT * FROM TRABAJADOR WHERE [clave personal]=? AND TRABAJADOR=?"
            ' ADODB binds parameters by position, so they must be appended in the same order as
            ' the placeholders: password first, then name. The size must be positive. A password
            ' of "abc" gives size 3, while an empty value gives 0 and is raised to 1.
            Comando.Parameters.Append(Comando.CreateParameter("clave", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(pass)), pass))
            ' If(usuario, "") turns a Nothing name into "", so the query just finds no row.
            Comando.Parameters.Append(Comando.CreateParameter("trabajador", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(usuario)), If(usuario, "")))
            Rs = Comando.Execute()


            ' EOF on the first read means no row matched both the password and the name.
            If (Rs.EOF) Then
                MsgBox("El usuario no existe o la contraseña es incorrecta.", MsgBoxStyle.Exclamation, Nothing)
            Else
                Form2.TextBox1.Text = usuario
                ' Form2 is its default instance. This form is hidden rather than closed, so its
                ' state stays alive.
                Form2.Visible = True


                Me.Visible = False
            End If
            Conexion.Close()
        Else
            MsgBox("la contraseña no puede ser vacía", MsgBoxStyle.Exclamation, Nothing)

        End If
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged


        ' Matching is exact string equality, accents and punctuation included. Any name not listed
        ' falls back to the same default image used at load.
        Select Case ComboBox1.SelectedItem
            Case "Ortega Navas, Luis"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "luis.jpg"
            Case "Prieto Soler, Hugo"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "hugo.jpg"
            Case "Benítez Lara, Tomás"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "tomasbenitez.jpg"
            Case "Castro Vidal, Pedro"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "pedrocastro.jpg"
            Case "Herrera Campos, Raúl"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "raulherrera.jpg"
            Case "Iglesias Mora, Juan Carlos"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "iglesiasmora.jpg"
            Case "Delgado Rubio, Sergio"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "sergiodelgado.jpg"
            Case "Vega Cruz, Alberto Julián."
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "albertovega.jpg"
            Case "Moreno Pastor, Diego"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "diegomoreno.jpg"
            Case "Núñez Gil, Óscar"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "oscarnunez.jpg"
            Case "Cabrera Ruiz, Pablo"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "pablocabrera.jpg"
            Case "Medina Flores, Iván"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "ivanmedina.jpg"
            Case "Medina Flores, Lucía"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "luciamedina.jpg"
            Case "Romero Serrano, Andrés"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "andresromero.jpg"
            Case "Fuentes León, Gonzalo"
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "gonzalofuentes.jpg"
            Case Else
                PictureBox1.ImageLocation = My.Settings.RutaFotos + "PageNotFoundMan.jpg"

        End Select

    End Sub
End Class
