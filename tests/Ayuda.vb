Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: an empty database before and after each test, and answers to the program's
''' message boxes.
''' </summary>
Public Class PruebaConBd
    Implements IDisposable

    Public Sub New()
        Limpiar()
    End Sub

    ''' <summary>Also closes what a failed test left open, so the next test starts clean.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using New Dialogos("No")
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' Closing the main window would end the program.
                If TypeOf f Is MainForm Then f.Hide() Else f.Close()
            Next
        End Using
        Limpiar()
    End Sub

    ''' <summary>Empties every table of db/schema.sql, as the throwaway database starts.</summary>
    Public Shared Sub Limpiar()
        Sql("SET FOREIGN_KEY_CHECKS=0; TRUNCATE costo_remito; TRUNCATE costo_remito_pena; TRUNCATE remito; " &
            "TRUNCATE remito_pena; TRUNCATE costos_adicionales; TRUNCATE presupuesto_flete; TRUNCATE cliente; SET FOREIGN_KEY_CHECKS=1")
    End Sub

    Public Shared Function Sql(ByVal texto As String) As Object
        Using conn As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("IxraTec").ConnectionString)
            conn.Open()
            Return New MySqlCommand(texto, conn).ExecuteScalar()
        End Using
    End Function
End Class

''' <summary>
''' Answers each message box that opens while it is alive, with the button whose text it is given
''' (or the first button), and keeps the messages.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly boton As String
    Private WithEvents reloj As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal boton As String = "")
        Me.boton = boton
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Mensajes.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Dim botones = f.Controls.OfType(Of Button)().ToList()
                Dim elegido = botones.FirstOrDefault(Function(b) b.Text = boton)
                If elegido Is Nothing Then elegido = botones(0)
                elegido.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
    End Sub
End Class
