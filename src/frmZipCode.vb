Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class frmZipCode
	Inherits Form
	
	Friend WithEvents txtFind As New TextBox
	Private lstZip As New ListBox
	Private WithEvents cmdOK As New Button
	''' <summary>
	''' Read once, when the form is constructed, from zipcode.txt in the application's base folder.
	''' If the file is missing, construction throws.
	''' </summary>
	Private sLines() As String = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "zipcode.txt"))
	
	Public ResultPostCode, ResultAddr As String
	
	Public Sub New()
		
		Text = "우편번호 찾기"
		txtFind.Dock = DockStyle.Top
		lstZip.Dock = DockStyle.Fill
		cmdOK.Dock = DockStyle.Bottom
		cmdOK.Text = "확인"
		' lstZip comes first, so it is on top of the z-order and docked last, filling only the
		' space left between the top and bottom controls.
		Controls.AddRange(New Control() {lstZip, txtFind, cmdOK})
		AcceptButton = cmdOK
		ActiveControl = txtFind
		
	End Sub
	
	' Shows the "123-456 address" lines that hold the text.
	Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load, txtFind.TextChanged
		
		lstZip.Items.Clear()
		For Each sLine As String In sLines
			' Contains is case-sensitive, and an empty search text matches every line, so on Load
			' the list shows the whole file.
			If sLine.Contains(txtFind.Text) Then lstZip.Items.Add(sLine)
		Next
		' Preselecting the first match lets Enter, via AcceptButton, return a result straight
		' away.
		If lstZip.Items.Count > 0 Then lstZip.SelectedIndex = 0
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		
		If lstZip.SelectedItem Is Nothing Then Exit Sub
		' Splitting at the first space only keeps the address's own spaces, including any trailing
		' one.
		Dim sPart() As String = Split(lstZip.SelectedItem, " ", 2)
		ResultPostCode = sPart(0)
		ResultAddr = sPart(1)
		' Setting DialogResult closes the modal form and returns OK to ShowDialog.
		DialogResult = DialogResult.OK
		
	End Sub
End Class
