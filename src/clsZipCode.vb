' Opens a search dialog seeded with the typed zip text, copies the chosen code and address into
' the caller's text boxes, and checks the zip format; both public lookups share one private helper
' that shows and disposes the dialog.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class clsZipCode
	
	Public Shared Sub FindZipCode(ByVal ctlZipCode As TextBox, ByVal ctlAddr As TextBox)
		
		Dim sCode As String
		Dim sAddr As String
		
		sCode = ""
		sAddr = ""
		If FindZipCode_sub(ctlZipCode.Text, sCode, sAddr) Then
			ctlZipCode.Text = sCode
			' The trailing space and the caret at the end let the user keep typing the rest of the
			' address.
			ctlAddr.Text = sAddr & " "
			ctlAddr.SelectionStart = ctlAddr.TextLength
			ctlAddr.Select()
		Else
			' On cancel neither box changes, since the helper only sets its outputs on OK.
			ctlZipCode.Select()
		End If
		
	End Sub
	
	Public Shared Sub FindZipCode(ByVal ctlZipCode As TextBox, ByVal ctlAddr1 As TextBox, ByVal ctlAddr2 As TextBox)
		
		Dim sCode As String
		Dim sAddr As String
		
		sCode = ""
		sAddr = ""
		If FindZipCode_sub(ctlZipCode.Text, sCode, sAddr) Then
			ctlZipCode.Text = sCode
			ctlAddr1.Text = sAddr
			' Focus skips the first box and goes to the second, where the rest of the address is
			' typed.
			ctlAddr2.Select()
		Else
			ctlZipCode.Select()
		End If
		
	End Sub
	
	Private Shared Function FindZipCode_sub(ByVal sFind As String, ByRef outCode As String, ByRef outAddr As String) As Boolean
		
		Dim Find As New frmZipCode
		Find.txtFind.Text = sFind
		If Find.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			outCode = Find.ResultPostCode
			outAddr = Find.ResultAddr
			FindZipCode_sub = True
		Else
			FindZipCode_sub = False
		End If
		' This runs on both outcomes, because a form shown with ShowDialog is not disposed when it
		' closes.
		Find.Dispose()
		
	End Function
	
	'return true - pass, false - error
	Public Shared Function ValidateZipCode(ByVal ctlZipCode As TextBox) As Boolean
		
		' An empty box passes, so the field is optional.
		If ctlZipCode.Text = "" Then
			ValidateZipCode = True
			Exit Function
		End If
		
		' Three digits, a dash and three digits pass, e.g. "123-456".
		If Not (ctlZipCode.Text Like "###-###") Then
			MessageBox.Show("우편번호 형식이 잘못되었습니다.")
			ctlZipCode.Select()
			ValidateZipCode = False
		Else
			ValidateZipCode = True
		End If
		
	End Function
End Class
