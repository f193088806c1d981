''' <summary>
''' Created by the data classes; every query runs on VariablesGlobales.connGlobal instead.
''' </summary>
Public Class pConexion
End Class
