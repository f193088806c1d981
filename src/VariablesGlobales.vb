Imports System.Configuration
Imports MySql.Data.MySqlClient

''' <summary>
''' State shared by the whole program. The data classes open and close connGlobal themselves.
''' </summary>
Public Module VariablesGlobales
    Public connGlobal As New MySqlConnection(ConfigurationManager.ConnectionStrings("IxraTec").ConnectionString)
    ' "PENA" or "DALROZA", set by frmInicio at login.
    Public sistemaRemito As String = ""
    ' Edit mode of frmCosto, and set when frmAdjuntarCosto shows a note.
    Public esModificacion As Boolean = False
    ' Billing address that receives the cost mail.
    Public diNotificacionAdjuntoCosto As String = "facturacion@remitos.example"
End Module
