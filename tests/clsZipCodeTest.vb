Imports System.Windows.Forms
Imports mjFormZipCode
Imports Xunit

Public Class clsZipCodeTest
	
	' Acts on the next modal window.
	Private Shared Sub OnDialog(ByVal act As Action(Of Form))
		' A Forms timer ticks only through a message loop, which the modal ShowDialog runs, so the
		' action fires after the dialog opens. The test opens no other form, so OpenForms(0) is
		' the dialog.
		Dim t As New Timer With {.Enabled = True}
		AddHandler t.Tick, Sub()
			t.Stop()
			act(Application.OpenForms(0))
		End Sub
	End Sub
	
	<Fact>
	Public Sub FindZipCodeFillsChosenEntry()
		Dim txtZip As New TextBox, txtAddr As New TextBox
		' Accepts the preselected entry, which is the file's first line.
		OnDialog(Sub(f) f.AcceptButton.PerformClick())
		clsZipCode.FindZipCode(txtZip, txtAddr)
		Assert.Equal("135-010 서울특별시 강남구 논현동 ", txtZip.Text & " " & txtAddr.Text)
		OnDialog(Sub(f)
			f.Controls.OfType(Of TextBox).First().Text = "역삼"
			f.AcceptButton.PerformClick()
		End Sub)
		clsZipCode.FindZipCode(txtZip, txtAddr, txtAddr)
		' Closing gives no OK, and the assertion expects the boxes to keep the values from the
		' earlier search.
		OnDialog(Sub(f) f.Close())
		clsZipCode.FindZipCode(txtZip, txtAddr)
		Assert.Equal("135-080 서울특별시 강남구 역삼동", txtZip.Text & " " & txtAddr.Text)
	End Sub
	
	<Fact>
	Public Sub ValidateZipCodeChecksForm()
		Assert.True(clsZipCode.ValidateZipCode(New TextBox))
		Assert.True(clsZipCode.ValidateZipCode(New TextBox With {.Text = "123-456"}))
		' The timer is armed before the malformed case, so any dialog it opens is accepted and the
		' test does not block.
		OnDialog(Sub(f) f.AcceptButton.PerformClick())
		Assert.False(clsZipCode.ValidateZipCode(New TextBox With {.Text = "12-345"}))
	End Sub
End Class
