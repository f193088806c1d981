' A Windows Forms screen for adding, editing, searching and deleting cost records through pCosto,
' shown in a ListView whose hidden first column holds each record's Id. Double-clicking a row
' copies it into the text boxes, stores its Id in id and sets esModificacion. The Ingresar button
' then updates that record instead of inserting a new one. A successful update clears the flag
' again.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.SqlClient

Public Class frmCosto
	public Sub New()
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		Me.InitializeComponent()
	End Sub
	
	''' <summary>
	''' Id of the row loaded by a double-click; modificarCosto sends it as the key of the record to
	''' update.
	''' </summary>
	Dim id As Integer
	
	Sub CmdIngresarClick(sender As Object, e As EventArgs) Handles cmdIngresar.Click
		
		' Only the description is checked; Monto, Codigo and Ordinal are passed on as typed, even
		' when empty.
		If txtDescripcion.Text <> "" Then
			
			If esModificacion = False Then
				
			Dim obj As New Costo
			Dim pc As New pCosto	
			obj.Descripcion = txtDescripcion.Text
			obj.Monto = txtMonto.Text
			obj.Codigo = txtCodigo.Text
			obj.Ordinal = txtOrdinal.text
			
			pc.ingresarCosto(obj)
			vaciarCampos()
			cargarLista()
			
			Else
				
				modificarCosto()
				
			End If
			
		Else
			MessageBox.Show("Debe completar todos los campos", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
	End Sub
	
	Sub diseñoLista()
		' Width 0 hides the Id column, but it stays as SubItems(0), which the delete and
		' double-click handlers read as the record key.
		lstLista.Columns.Add("Id", 0, HorizontalAlignment.Center)
		lstLista.Columns.Add("Código", 50, HorizontalAlignment.Center)
		lstLista.Columns.Add("Descripción", 250, HorizontalAlignment.Center)
		lstLista.Columns.Add("Monto", 250, HorizontalAlignment.Center)
		lstLista.Columns.Add("Ordinal", 250, HorizontalAlignment.Center)

		lstLista.GridLines = True
		lstLista.MultiSelect = False
		lstLista.FullRowSelect = True
		lstLista.View = View.Details
	End Sub
	
	Sub vaciarCampos()
		txtDescripcion.Text = ""
		txtMonto.Text = ""
		txtCodigo.Text = ""
		txtOrdinal.text = ""
	End Sub
	
	Sub cargarLista()
		lstLista.Items.Clear()
		
		Dim lista As New List (Of Costo)
		Dim ch As ListViewItem
		Dim pc As New pCosto
		lista = pc.ListarCostos()
		
		For i = 0 To lista.Count - 1
			' The item text is the Id and the sub-items follow the column order, so indices 1 to 4
			' are Codigo, Descripcion, Monto and Ordinal, as the double-click handler expects.
			ch = lstLista.Items.Add(lista(i).Id)
			ch.SubItems.Add(lista(i).Codigo)
			ch.SubItems.Add(lista(i).Descripcion)
			ch.SubItems.Add(lista(i).Monto)
			ch.SubItems.Add(lista(i).Ordinal)
		Next
		
		' Shades every other row starting at the first: with 5 items, rows 0, 2 and 4 turn light
		' blue.
		For i = 0 To lstLista.Items.Count - 1 Step 2
			lstLista.Items(i).BackColor = Color.LightBlue
		Next
	End Sub
	
	Sub FrmCostoLoad(sender As Object, e As EventArgs) Handles MyBase.Load
		
		Cursor.Current = Cursors.WaitCursor
		diseñoLista()
		cargarLista()
		
		' This runs after the first cargarLista, so only later text/number conversions on this
		' thread use a comma as decimal separator, e.g. "12,50".
		Dim regionInfo As New Globalization.CultureInfo("es-ES")
		regionInfo.NumberFormat.CurrencyDecimalSeparator = ","
		regionInfo.NumberFormat.NumberDecimalSeparator = ","
		Threading.Thread.CurrentThread.CurrentCulture = regionInfo
	End Sub
	
	Sub CmdBuscarClick(sender As Object, e As EventArgs) Handles cmdBuscar.Click
		lstLista.Items.Clear()
		Dim pc As New pCosto
		Dim ch As ListViewItem
		Dim lista As New List (Of Costo)
		
		Try
			' The list was already cleared, so if the search throws, the list stays empty after
			' the error message.
			lista = pc.buscarCosto(txtBuscar.Text)
			For i = 0 To lista.Count - 1
				ch = lstLista.Items.Add (lista(i).Id)
				ch.SubItems.Add(lista(i).Codigo)
				ch.SubItems.Add(lista(i).Descripcion)
				ch.SubItems.Add(lista(i).Monto)
				ch.SubItems.Add(lista(i).Ordinal)
			Next
			
			For i = 0 To lstLista.Items.Count - 1 Step(2)
				lstLista.Items(i).BackColor = Color.LightBlue
			Next
		Catch ex As Exception
			MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
		
	End Sub
	
	
	Sub Button1Click(sender As Object, e As EventArgs) Handles button1.Click
		
		If lstLista.SelectedItems.Count = 0 Then
			MessageBox.Show("No hay items seleccionados", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			Dim res As DialogResult = MessageBox.Show("Realmente desea eliminar el registro?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			If res = DialogResult.Yes Then
				Try
					Dim c As New pCosto
					' The row is removed only after eliminarCosto returns without throwing. Rows
					' are not reloaded, so the alternate shading can end up uneven.
					c.eliminarCosto(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text)
					lstLista.SelectedItems(0).Remove()
					MessageBox.Show("Registro eliminado", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Catch exMysql As MySql.Data.MySqlClient.MySqlException
					' Raised when another row still references this cost through a foreign key,
					' which the message reports as use in a remito.
					If exMysql.Number = MySql.Data.MySqlClient.MySqlErrorCode.RowIsReferenced2 Then
						MessageBox.Show("No se puede eliminar porque está agregado a un remito", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Else
						MessageBox.Show("Error! - " & exMysql.Message(), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
					End If
				Catch ex As Exception
					MessageBox.Show("Error! - " & ex.Message(), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try
			End If
		End If
	End Sub
	
	Sub LstLista_DoubleClick(sender As Object, e As EventArgs) Handles lstLista.DoubleClick
		esModificacion = True
		id = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text
		txtCodigo.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(1).Text
		txtDescripcion.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(2).Text
		txtMonto.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(3).Text
		txtOrdinal.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(4).Text
	End Sub
	
	Sub modificarCosto()
		Try
			Dim Costo As New Costo
			Dim pc As New pCosto
			Costo.Id = id
			Costo.Codigo = txtCodigo.Text
			Costo.Descripcion = txtDescripcion.Text
			Costo.Monto = txtMonto.Text
			Costo.Ordinal = txtOrdinal.Text
			pc.modificarCosto(Costo)
			MessageBox.Show("Se actualizaron los datos", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
			' The flag is reset only on success; after an error the form stays in edit mode, so
			' the next Ingresar click retries the update.
			esModificacion = False
			vaciarCampos()
			cargarLista()
		Catch ex As Exception
			MessageBox.Show("Error! - " & ex.Message(), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	
End Class
