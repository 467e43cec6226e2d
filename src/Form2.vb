Public Class Form2

    ' Form1 solo se oculta al entrar; al cerrar Form2 se cierra Form1 y termina el programa.
    Private Sub Form2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form1.Close()
    End Sub
End Class
