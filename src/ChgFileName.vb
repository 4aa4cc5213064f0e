Imports System

''' <summary>
''' Opened by hotkey 4: edits the file name pattern of the settings and saves it.
''' </summary>
Public Class ChgFileName

	Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click

        ' validate filename
		If DefaultFileAddString.Text = "" Then
			MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFilename, MsgBoxStyle.Critical)
		ElseIf main.TextValidate(DefaultFileAddString.Text) Then
		' File Name
			Settings.SettingsInstance.DefaultFileAddString.Text = DefaultFileAddString.Text

		' Save Registry
			Settings.SettingsInstance.SaveRegistry()

		' close
			Close()
		Else
			MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFilename, MsgBoxStyle.Critical)
		End If
	End Sub

	Private Sub ChgFileName_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Initialize the value to be displayed in the textbox
		DefaultFileAddString.Text = Settings.SettingsInstance.DefaultFileAddString.Text
	End Sub

	''' <summary>
	''' Closes without changing or saving any settings.
	''' </summary>
	Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
		Close()
	End Sub

End Class
