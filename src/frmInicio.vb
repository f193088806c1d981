Public Class frmInicio

    Private Sub cmdIngresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIngresar.Click

        If txtClave.Text = "5003" Then
            ' Set before MainForm.Show so the system is chosen when it loads.
            sistemaRemito = "PENA"
            MainForm.Show()
            ' Hidden, not closed: closing the Application.Run form would end the program.
            Me.Hide()
        ElseIf txtClave.Text = "41000" Then
            sistemaRemito = "DALROZA"
            MainForm.Show()
            Me.Hide()
        Else
            MessageBox.Show("Código incorrecto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Sub New()
        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(frmInicio)
    End Sub
End Class
