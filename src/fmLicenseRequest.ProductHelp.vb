Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class fmLicenseRequest
	Inherits System.Windows.Forms.Form

	Private Sub lblProductMoreInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblProductMoreInfo.Click
		On Error Resume Next
		
		Dim sURL As Object
		
		' With no focused row, FocusedItem is Nothing, so reading Text raises an error that Resume
		' Next swallows. The Err.Number test below then turns that error into the no-help message.
		sURL = lvwProducts.FocusedItem.Text
		If Err.Number Then
			MsgBox("No Help Available on this topic.", MsgBoxStyle.Information, "No Help Available")
		Else
			System.Diagnostics.Process.Start("https://www.vendor.example/register/ProductHelp.asp?Product=" & lvwProducts.FocusedItem.Text)
		End If
		
	End Sub
End Class
