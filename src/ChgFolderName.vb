Imports System

Public Class ChgFolderName 

	Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click

        ' validate foldername
		If DefaultFolderName.Text = "" Then
			MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFoldername, MsgBoxStyle.Critical)
		Else
			' Rejects any character listed by Path.GetInvalidFileNameChars; the empty name is
			' caught above.
			If main.TextValidate(DefaultFolderName.Text) Then
		' Folder Name
				Settings.SettingsInstance.DefaultFolderName.Text = DefaultFolderName.Text

		' Sequence Reset Flag
				Select Case SeqResetFlag.Checked
				' The sequence is reset to 1 only when the box is checked;
				' unchecked keeps the current number.
				Case True
					Settings.SettingsInstance.SaveSeq.Text = 1
				End Select

		' Save Registry
				Settings.SettingsInstance.SaveRegistry()

		' close
				Close()
			Else
				MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFoldername, MsgBoxStyle.Critical)
			End If
		End If
	End Sub

	Private Sub ChgFolderName_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Initialize the value to be displayed in the textbox
		DefaultFolderName.Text = Settings.SettingsInstance.DefaultFolderName.Text

        '  Get-"Sequence Reset Flag" of a value
		' Any other state, such as Indeterminate, keeps the designer default of checked.
		Select Case Settings.SettingsInstance.SeqResetDefaultCheck.CheckState
		Case CheckState.Unchecked
			SeqResetFlag.Checked = False
		Case CheckState.Checked
			SeqResetFlag.Checked = True
		End Select

        '  Get "auto-numbering" enable flags
		Select Case Settings.SettingsInstance.AutoNumber.CheckState
		Case CheckState.Unchecked
			SeqResetFlag.Enabled = True
		Case CheckState.Checked
			SeqResetFlag.Enabled = False
		End Select
	End Sub

	''' <summary>
	''' Closes without changing or saving any settings.
	''' </summary>
	Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
		Close()
	End Sub

End Class
