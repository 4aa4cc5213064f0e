Imports System

Public Class ChgFolderName 

	Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click

		' check(define)flag
		Dim RestFlg As Boolean = True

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
				' RestFlg is True, so the sequence is reset to 1 only when the box is checked;
				' unchecked keeps the current number.
				Case RestFlg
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
		Dim InitializeStr As String = Settings.SettingsInstance.DefaultFolderName.Text
		DefaultFolderName.Text = InitializeStr

        '  Get-"Sequence Reset Flag" of a value
		Dim InitializeSeqResetChk As CheckState = Settings.SettingsInstance.SeqResetDefaultCheck.CheckState
		' Any other state, such as Indeterminate, keeps the designer default of checked.
		Select Case InitializeSeqResetChk
		Case CheckState.Unchecked
			SeqResetFlag.Checked = False
		Case CheckState.Checked
			SeqResetFlag.Checked = True
		End Select

        '  Get "auto-numbering" enable flags
		Dim AutoNumFlag As CheckState = Settings.SettingsInstance.AutoNumber.CheckState
		Select Case AutoNumFlag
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
