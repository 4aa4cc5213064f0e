Imports System.IO

Public Class main

	'entry point
	'restricts the main form to a single instance

    <STAThread()> _
    Public Shared Sub Main()
		'stores this unique ID
		Const appName As String = "FreeScreenshotWin"
		'creates a new Mutex
		Dim onlyMutexOneAllowed = New Threading.Mutex(False, appName)

		Dim hasHandle As Boolean = False
		' A zero timeout makes WaitOne return at once; an abandoned mutex still hands ownership to
		' this thread.
		Try
			Try
				'checks whether another thread has ownership
				hasHandle = onlyMutexOneAllowed.WaitOne(0, False)
			Catch ex As Threading.AbandonedMutexException
				'if the other thread is abandoned
				hasHandle = True
			End Try
			'if not terminates
			If hasHandle = False Then Exit Sub
			'main form is shown
			Application.EnableVisualStyles()
			' This must run before any window is created.
			Application.SetCompatibleTextRenderingDefault(False)
			Application.Run(New Settings)
		Finally
			'if the mutex is grabbed
			If hasHandle Then
				'releases it
				onlyMutexOneAllowed.ReleaseMutex()
			End If
			' The mutex is released only when owned, because releasing an unowned mutex throws;
			' Close runs either way.
			onlyMutexOneAllowed.Close()
		End Try

	End Sub

	Public Shared Function TextValidate(name As String)
		Dim retval As Boolean
		Dim invalidChars() As Char = Path.GetInvalidFileNameChars()
		If name.IndexOfAny(invalidChars) < 0 Then
			retval = True
		Else
			retval = False
		End If
		Return retval
	End Function

End Class
