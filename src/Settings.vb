' Runs a tray-resident screenshot tool from its settings form. Global hotkeys registered on the
' form's window handle arrive in WndProc, which captures the primary screen or the foreground
' window, can draw the cursor and copy to the clipboard, and then saves to a path that getSavePath
' builds from the folder and file patterns. Settings live under HKCU\Software\FreeScreenshot.
' LoadRegistry fills the controls and hotkey fields at load and on cancel, SaveRegistry writes
' them back on OK, Accept and exit, and SaveSeqReg stores only the running counter after each
' capture. Hotkeys must be unregistered before new combinations are typed and registered again
' afterwards, and hotkeyChgFlg tracks that state between HotkeyChgBtn and the OK, Accept and
' Cancel paths. A close by the user only hides the window, while the Exit menu ends the process.
Imports Microsoft.Win32
Imports System.Windows.Forms.Form
Imports FreeScreenshotWin.main
''' <summary>
''' The form is both the settings screen and the window that owns the hotkeys, because Me.Handle
''' receives WM_HOTKEY. Hiding it keeps that handle alive, which is why user closes are turned into
''' hides.
''' </summary>
Public Class Settings
    ' RegisterHotkey API用の呼び出し定数、戻り値
    Public Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Keys) As Integer
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal ID As Integer) As Integer

    ''' <summary>
    ''' The CustomHot ApKey fields hold values from this set: 1 Alt, 2 Control, 4 Shift, 0 none.
    ''' Every registration ORs in MOD_NOREPEAT, so holding a combination down yields one WM_HOTKEY
    ''' instead of a repeating stream. For Alt+PrtSc the flags are 1 Or &amp;H4000 = &amp;H4001.
    ''' </summary>
    Const MOD_ALT = &H1                 '<ALT>キー
    Const MOD_CONTROL = &H2             '<CTRL>キー
    Const MOD_SHIFT = &H4               '<SHIFT>キー
    Const MOD_NOREPEAT = &H4000         '繰り返し回避
    Const MOD_WIN = &H8                 'Windowsキー
    Const WM_HOTKEY = &H312             'WM_HOTHEYメッセージ
    Const SRCCOPY As Integer = &HCC0020
    Const CAPTUREBLT As Integer = &H40000000
    ''' <summary>
    ''' The atoms created in Settings_Load serve as the four hotkey ids, and ExitMenu_Click deletes
    ''' them again.
    ''' </summary>
    Private Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Short
    Private Declare Function GlobalDeleteAtom Lib "kernel32" (ByVal nAtom As Short) As Short
    ''' <summary>
    ''' WndProc compares the incoming WParam against these four values to pick the action.
    ''' </summary>
    Private hotkeyID1 As Short         ' ホットキーID(全画面)
    Private hotkeyID2 As Short         ' ホットキーID(アクティブウィンドウ)
    Private hotkeyID3 As Short         ' ホットキーID(フォルダ名編集)
    Private hotkeyID4 As Short         ' ホットキーID(ファイル名編集)
    ''' <summary>
    ''' Set to 1 by HotkeyChgBtn or by missing settings, and back to 0 by OK, Accept, Cancel or a close.
    ''' While it is 1 the four hotkeys are not registered.
    ''' </summary>
    Private hotkeyChgFlg As Integer = 0          '   キー変更実行中 0:変更していない 1:変更中
    ''' <summary>
    ''' Display text of each custom combination, such as "Alt + F9". The KeyUp handlers and
    ''' LoadRegistry set it, but SaveRegistry writes the text box contents rather than these fields.
    ''' </summary>
    Private CustomHot1Str As String     'カスタムホットキー配列（1）
    Private CustomHot2Str As String     'カスタムホットキー配列（2）
    Private CustomHot3Str As String     'カスタムホットキー配列（3）
    Private CustomHot4Str As String     'カスタムホットキー配列（4）
    ''' <summary>
    ''' ApKey is a MOD_ value and SubKey a Keys value. The initial pairs are PrtSc alone, Alt+PrtSc,
    ''' Control+PrtSc and Shift+PrtSc (44 is Keys.Snapshot). These are the same defaults that
    ''' LoadRegistry falls back to, that SaveRegistry writes for the default radio and that the
    ''' LostFocus handlers restore.
    ''' </summary>
    Private CustomHot1ApKey As Integer = 0  'カスタムホットキー配列（1）補助キー
    Private CustomHot1SubKey As Integer = 44 'カスタムホットキー配列（1）機能キー
    Private CustomHot2ApKey As Integer = 1  'カスタムホットキー配列（2）補助キー
    Private CustomHot2SubKey As Integer = 44 'カスタムホットキー配列（2）機能キー
    Private CustomHot3ApKey As Integer = 2  'カスタムホットキー配列（3）補助キー
    Private CustomHot3SubKey As Integer = 44 'カスタムホットキー配列（3）機能キー
    Private CustomHot4ApKey As Integer = 4  'カスタムホットキー配列（4）補助キー
    Private CustomHot4SubKey As Integer = 44 'カスタムホットキー配列（4）機能キー

    ' ReleaseDC (画面記録用)
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the window that has focus anywhere in the session, not this form. Both the
    ''' active-window capture and the cursor placement call it.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    ''' <summary>
    ''' Fills the structure through ByRef with the window's outer rectangle in screen coordinates.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function GetWindowRect(ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Integer
    End Function

    ''' <summary>
    ''' The field order must stay left, top, right, bottom, because GetWindowRect fills four 32-bit
    ''' integers by position.
    ''' </summary>
    Private Structure RECT
        Public left As Integer      '最も左の座標
        Public top As Integer       '最も上の座標
        Public right As Integer     '最も右の座標
        Public bottom As Integer    '最も下の座標
    End Structure

    ''' <summary>
    ''' Unregister, free the atoms, then save. SaveRegistry writes whatever the fields hold at this
    ''' moment, including edits not accepted. The tray icon is disposed before Application.Exit, since
    ''' disposing the form does not always dispose it, and an icon left alive keeps the process running.
    ''' </summary>
    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        '終了時にホットキー取り消し
        UnregisterHotKey(Me.Handle, hotkeyID1)
        UnregisterHotKey(Me.Handle, hotkeyID2)
        UnregisterHotKey(Me.Handle, hotkeyID3)
        UnregisterHotKey(Me.Handle, hotkeyID4)

        ' アトムグローバル削除
        GlobalDeleteAtom(hotkeyID1)
        ' Pairs with the four GlobalAddAtom calls in Settings_Load, one delete for each atom.
        GlobalDeleteAtom(hotkeyID2)
        GlobalDeleteAtom(hotkeyID3)
        GlobalDeleteAtom(hotkeyID4)
        '設定を保存する
        SaveRegistry()
        'タスクトレイのアイコンを破棄する
        NotifyIcon1.Dispose()

        ' Application.Exit raises FormClosing with CloseReason.ApplicationExitCall rather than
        ' UserClosing, so Settings_FormClosing lets this close through.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' A close by the user becomes a hide followed by the Cancel path, so unaccepted edits are
    ''' dropped and the process stays in the tray. Closes for other reasons, such as Windows
    ''' shutdown or Application.Exit, are not cancelled.
    ''' </summary>
    Private Sub Settings_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        'ユーザーの操作によるフォームを閉じるイベントをキャンセルする
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            '設定画面の時に閉じられたら、レジストリのを、再チェックする
            ' Cancel also registers the hotkeys again when change mode or a first start left them off.
            CancelBtn_Click(sender, e)
            '設定画面のフォームを不可視化する
            Me.Visible = False
            ' The form is left invisible and minimized, and OpenSetting_Click and the tray
            ' double-click restore it by setting Visible and Normal.
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. The atom ids must exist before any RegisterHotKey call uses them, and
    ''' LoadRegistry must fill the CustomHot fields before registration. When it returns 1 (no
    ''' stored key), nothing is registered, and the form stays open in change mode until OK, Accept,
    ''' Cancel or the close box registers the keys.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '  ユニークなアトムをグルーバルアトムテーブルに追加し、IDを取得
        hotkeyID1 = GlobalAddAtom("GlobalHotKey1 " & Me.GetHashCode.ToString)   '全画面呼出
        hotkeyID2 = GlobalAddAtom("GlobalHotKey2 " & Me.GetHashCode.ToString)   'アクティブウィンドウ呼出
        hotkeyID3 = GlobalAddAtom("GlobalHotKey3 " & Me.GetHashCode.ToString)   'フォルダ名編集呼出
        hotkeyID4 = GlobalAddAtom("GlobalHotKey4 " & Me.GetHashCode.ToString)   'ファイル名編集呼出
        '設定がない場合、初期値を設定する
        If LoadRegistry() = 0 Then
            ' ホットキー登録
            RegisterHotKey(Me.Handle, hotkeyID1, CustomHot1ApKey Or MOD_NOREPEAT, CType(CustomHot1SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID2, CustomHot2ApKey Or MOD_NOREPEAT, CType(CustomHot2SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID3, CustomHot3ApKey Or MOD_NOREPEAT, CType(CustomHot3SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID4, CustomHot4ApKey Or MOD_NOREPEAT, CType(CustomHot4SubKey, Keys)) 'カスタムキー登録
        End If

        ' SettingsInstance stays Nothing until Load reaches this line, so anything reading it
        ' earlier gets Nothing.
        SettingsInstance = Me 'インスタンス化
    End Sub


    ''' <summary>
    ''' Base processing runs first so ordinary messages behave as usual, and only WM_HOTKEY is acted
    ''' on. The full-screen and active-window captures share one sequence: switch the tray icon to
    ''' the busy image, resolve the path, capture, add the optional cursor and clipboard copy, save
    ''' with overwrite handling, advance the counter, persist it and restore the icon.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        'Windowメッセージを取得
        MyBase.WndProc(m)
        Dim img As Bitmap
        Dim path As String
        Dim imgtype = System.Drawing.Imaging.ImageFormat.Png

        If m.Msg = WM_HOTKEY Then

            ' Text that matches none of the cases leaves imgtype at its initial PNG, which matches
            ' the ".png" fallback in getSavePath.
            Select Case DefaultImageType.Text
                Case "PNG"
                    imgtype = System.Drawing.Imaging.ImageFormat.Png
                Case "BMP"
                    imgtype = System.Drawing.Imaging.ImageFormat.Bmp
                Case "JPEG"
                    imgtype = System.Drawing.Imaging.ImageFormat.Jpeg
            End Select
            ' WParam carries the id given to RegisterHotKey, so it is matched against the four
            ' atom ids. A message whose id matches none falls through with no action.
            Select Case m.WParam 'ファンクションキーに一致するキーを探す
                Case hotkeyID2 'id2のか確認(アクティブウィンドウ）
                    NotifyIcon1.Icon = My.Resources.FreePrtScShot
                    ' The path is resolved before the capture. getSavePath may create folders and
                    ' reset SaveSeq to 1 under AutoNumber, so the file name and the increments
                    ' below both see that reset.
                    path = getSavePath()
                    img = CaptureActiveWindow()

                    ' カーソルを付ける
                    If CBIncCursor.CheckState = CheckState.Checked Then
                        Dim g As Graphics = Graphics.FromImage(img)
                        Dim cursorPoint As Point = System.Windows.Forms.Cursor.Position
                        ' The rectangle is read again from the foreground window so that the
                        ' cursor's screen position can be shifted into the bitmap's coordinates,
                        ' whose origin is the window's top-left.
                        Dim foregroundwindowhandle As IntPtr = GetForegroundWindow()              ' Set reference to "Receive Window"
                        Dim windowRect As New RECT                                                     ' ' Define rectangle to receive screen coordinates----------------------------------------
                        Call GetWindowRect(foregroundwindowhandle, windowRect)
                        Dim cursorInBitmap As Point
                        ' Example: a window at left 100, top 50 with the cursor at screen (300,
                        ' 200) gives bitmap point (200, 150). A cursor outside the window gives a
                        ' point off the image, and nothing visible is drawn there.
                        cursorInBitmap.X = cursorPoint.X - windowRect.left
                        cursorInBitmap.Y = cursorPoint.Y - windowRect.top
                        Dim cursorBounds As Rectangle
                        cursorBounds.X = cursorInBitmap.X
                        cursorBounds.Y = cursorInBitmap.Y
                        ' This draws the image of the form's own Cursor property, not necessarily
                        ' the pointer shape shown on screen. cursorBounds keeps zero width and
                        ' height.
                        Me.Cursor.Draw(g, cursorBounds)
                        g.Dispose()
                    End If

                    ' The clipboard gets a copy of the image before the file step, so it is copied
                    ' even when the overwrite is declined. It is a copy because img is disposed below,
                    ' and a clipboard that keeps the object it is given (Mono's) would hold a dead one.
                    If CBCopyCheck.CheckState = CheckState.Checked Then
                        Clipboard.SetImage(New Bitmap(img))
                    End If

                    ' When no file exists at the path, the image is saved and SaveSeq rises by one
                    ' without wrapping, so 9999 becomes 10000. Val of an empty box is 0, so the
                    ' counter then becomes 1.
                    If System.IO.File.Exists(path) = False Then
                        img.Save(path, imgtype)
                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                        img.Dispose()
                        ' Balloon and sound exclude each other. When both boxes are checked, only
                        ' the balloon is used.
                        If DefaultNotifFlag.CheckState = CheckState.Checked Then
                            NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                            NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                            NotifyIcon1.ShowBalloonTip(30)
                            NotifyIcon1.BalloonTipText = ""
                        ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                            Media.SystemSounds.Hand.Play()
                        End If
                    Else
                        '上書き確認を実施する場合
                        'are you sure, you won't to over write image now ?
                        If OverwriteFlag.CheckState = CheckState.Checked Then
                            'すでに存在する場合の処理  
                            '例 上書き確認
                            Dim r As MsgBoxResult = MsgBox(My.Resources.MsgBoxRes.MsgBoxOverwrite1 & vbCrLf & My.Resources.MsgBoxRes.MsgBoxOverwrite2, MsgBoxStyle.YesNo)
                            ' Yes overwrites and then acts like a fresh save. No skips the file
                            ' but still advances the counter and frees the image, so the next
                            ' capture targets the next number. A YesNo box returns only these two
                            ' results.
                            Select Case r
                                Case MsgBoxResult.Yes
                                    img.Save(path, imgtype)
                                    ' In the existing-file branches the counter wraps: 9999
                                    ' becomes 1 instead of 10000, and 41 becomes 42.
                                    If Val(SaveSeq.Text) >= 9999 Then
                                        SaveSeq.Text = 1
                                    Else
                                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                                    End If
                                    img.Dispose()
                                    If DefaultNotifFlag.CheckState = CheckState.Checked Then
                                        NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                                        NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                                        NotifyIcon1.ShowBalloonTip(30)
                                        NotifyIcon1.BalloonTipText = ""
                                    ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                                        Media.SystemSounds.Hand.Play()
                                    End If
                                Case MsgBoxResult.No
                                    If Val(SaveSeq.Text) >= 9999 Then
                                        SaveSeq.Text = 1
                                    Else
                                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                                    End If
                                    img.Dispose()
                            End Select
                        Else
                            '上書き確認を実施しない場合
                            img.Save(path, imgtype)
                            If Val(SaveSeq.Text) >= 9999 Then
                                SaveSeq.Text = 1
                            Else
                                SaveSeq.Text = Val(SaveSeq.Text) + 1
                            End If
                            img.Dispose()
                            If DefaultNotifFlag.CheckState = CheckState.Checked Then
                                NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                                NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                                NotifyIcon1.ShowBalloonTip(30)
                                NotifyIcon1.BalloonTipText = ""
                            ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                                Media.SystemSounds.Hand.Play()
                            End If
                        End If
                    End If
                    ' The advanced counter is written at once, so it is kept even if the process
                    ' ends without going through SaveRegistry.
                    SaveSeqReg()
                    NotifyIcon1.Icon = My.Resources.FreePrtSc
                    Exit Sub
                Case hotkeyID1 'id1か確認(フルスクリーン）
                    NotifyIcon1.Icon = My.Resources.FreePrtScShot
                    path = getSavePath()
                    ' The bitmap's origin is the primary screen's top-left, which is screen (0,0),
                    ' so the cursor position is used below without an offset.
                    img = CaptureScreen()
                    ' カーソルを付ける
                    If CBIncCursor.CheckState = CheckState.Checked Then
                        Dim g As Graphics = Graphics.FromImage(img)
                        Dim cursorPoint As Point = System.Windows.Forms.Cursor.Position
                        Dim cursorBounds As Rectangle
                        cursorBounds.X = cursorPoint.X
                        cursorBounds.Y = cursorPoint.Y
                        Me.Cursor.Draw(g, cursorBounds)
                        g.Dispose()
                    End If

                    If CBCopyCheck.CheckState = CheckState.Checked Then
                        Clipboard.SetImage(New Bitmap(img))
                    End If

                    ' Same save, counter and notification rules as the active-window branch above.
                    If System.IO.File.Exists(path) = False Then
                        img.Save(path, imgtype)
                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                        img.Dispose()
                        If DefaultNotifFlag.CheckState = CheckState.Checked Then
                            NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                            NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                            NotifyIcon1.ShowBalloonTip(30)
                            NotifyIcon1.BalloonTipText = ""
                        ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                            Media.SystemSounds.Hand.Play()
                        End If
                    Else
                        '上書き確認を実施する場合
                        'are you sure, you won't to over write image now ?
                        If OverwriteFlag.CheckState = CheckState.Checked Then
                            'すでに存在する場合の処理  
                            '例 上書き確認
                            Dim r As MsgBoxResult
                            r = MsgBox(My.Resources.MsgBoxRes.MsgBoxOverwrite1 & vbCrLf & My.Resources.MsgBoxRes.MsgBoxOverwrite2, MsgBoxStyle.YesNo)
                            Select Case r
                                Case MsgBoxResult.Yes
                                    img.Save(path, imgtype)
                                    If Val(SaveSeq.Text) >= 9999 Then
                                        SaveSeq.Text = 1
                                    Else
                                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                                    End If
                                    img.Dispose()
                                    If DefaultNotifFlag.CheckState = CheckState.Checked Then
                                        NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                                        NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                                        NotifyIcon1.ShowBalloonTip(30)
                                        NotifyIcon1.BalloonTipText = ""
                                    ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                                        Media.SystemSounds.Hand.Play()
                                    End If
                                Case MsgBoxResult.No
                                    If Val(SaveSeq.Text) >= 9999 Then
                                        SaveSeq.Text = 1
                                    Else
                                        SaveSeq.Text = Val(SaveSeq.Text) + 1
                                    End If
                                    img.Dispose()
                            End Select
                        Else
                            '上書き確認を実施しない場合
                            'すでに存在する場合の処理  
                            img.Save(path, imgtype)
                            If Val(SaveSeq.Text) >= 9999 Then
                                SaveSeq.Text = 1
                            Else
                                SaveSeq.Text = Val(SaveSeq.Text) + 1
                            End If
                            img.Dispose()
                            If DefaultNotifFlag.CheckState = CheckState.Checked Then
                                NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
                                NotifyIcon1.BalloonTipText = path & My.Resources.MsgBoxRes.MsgBoxSaveresult
                                NotifyIcon1.ShowBalloonTip(30)
                                NotifyIcon1.BalloonTipText = ""
                            ElseIf DefaultNotifSound.CheckState = CheckState.Checked Then
                                Media.SystemSounds.Hand.Play()
                            End If
                        End If
                    End If
                    SaveSeqReg()
                    NotifyIcon1.Icon = My.Resources.FreePrtSc
                    Exit Sub

                Case hotkeyID3  'id3か確認(フォルダ名編集）
                    ' Ids 3 and 4 only show the ChgFolderName and ChgFileName forms. No capture
                    ' runs and SaveSeq is untouched.
                    ChgFolderName.Show()
                    Exit Sub

                Case hotkeyID4  'id4か確認(ファイル名編集）
                    ChgFileName.Show()
                    Exit Sub

            End Select
        End If

    End Sub

    'ホットキーを検知時に、保存パスを返す
    Private Function getSavePath() As String
        'デフォルトのフォルダが存在しない場合、作成せずにフォルダを指定するダイアログを開く
        If System.IO.Directory.Exists(DefaultFolderPath.Text) = False Then

            ' getSavePath runs before the capture in WndProc, so this message box and the folder
            ' dialog are closed before the screen is copied. The path is built as
            ' DefaultFolderPath, expanded folder pattern and expanded file pattern, joined with the
            ' platform's path separator, plus the extension.
            MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFolderPath, MsgBoxStyle.Critical)
            ' A cancelled dialog leaves DefaultFolderPath unchanged, and the path is still built
            ' from it below.
            Dim ret As DialogResult = FolderBrowserDialog1.ShowDialog()
            If ret = System.Windows.Forms.DialogResult.OK Then
                ' Setting the text raises TextChanged and enables AcceptBtn. The new folder
                ' reaches the registry only through a later SaveRegistry.
                DefaultFolderPath.Text = FolderBrowserDialog1.SelectedPath
            End If
        End If

        'フォルダはない場合は、作成する。
        Dim path As String = DefaultFolderPath.Text & System.IO.Path.DirectorySeparatorChar & ReplaceFolderName(DefaultFolderName.Text)
        ' Directory.CreateDirectory makes every missing level, so a missing DefaultFolderPath is
        ' created along with the expanded subfolder. Example: pattern "%h%m%s" at 09:05:07 gives
        ' the subfolder "090507".
        If System.IO.Directory.Exists(path) = False Then
            System.IO.Directory.CreateDirectory(path)
            '自動番号付の場合は、新しいフォルダが作成された時、OSSQを１に戻す
            If AutoNumber.CheckState = CheckState.Checked Then
                ' AutoNumber restarts numbering in each newly created folder. Because the file
                ' name is built after this line, with "####" the first file there is numbered
                ' 0001.
                SaveSeq.Text = 1
            End If
        End If

        'ファイル名決定
        Dim filename As String = ReplaceFileName(DefaultFileAddString.Text)
        ' Example: base folder P, folder pattern "%h" at hour 09, file pattern "####" with SaveSeq
        ' 7 and DefaultAddFolderName off give P\09\0007 before the extension. With
        ' DefaultAddFolderName on, the name becomes 09-0007.
        path = path & System.IO.Path.DirectorySeparatorChar & filename


        '拡張子を設定する
        Select Case DefaultImageType.Text
            ' The extension follows the combo text. The same text picks the encoder in WndProc, so
            ' both Select blocks must list the same entries; other text keeps PNG in both.
            Case "PNG"
                path = path & ".png"
                getSavePath = path

            Case "BMP"
                path = path & ".bmp"
                getSavePath = path
            Case "JPEG"
                path = path & ".jpg"
                getSavePath = path
            Case Else
                getSavePath = path & ".png"
        End Select
    End Function

    ''' <summary>
    ''' Reverses the hide done by the close, OK and Cancel paths, which leave the form invisible and
    ''' minimized.
    ''' </summary>
    Private Sub OpenSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSetting.Click
        'コンテキストメニューから設定画面が呼び出された時に設定画面を表示する
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal

        '表示する
    End Sub

    ''' <summary>
    ''' Only the primary monitor is copied. Its top-left is the origin of screen coordinates, so
    ''' source (0,0) with its Bounds size covers exactly that monitor and leaves other monitors out.
    ''' The caller owns the returned bitmap, and WndProc disposes it after the save step.
    ''' </summary>
    Public Shared Function CaptureScreen() As Bitmap
        ' Bitmap生成  ' （メインモニタのW、Hを基準）----------------------------------------
        Dim cpBmp As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)      ' Bitmap生成()

        '生成したBitmapからGraphicsオブジェクトを生成 ' 描画クラスを作るための準備  ' （イメージとの関連付けがなされる）-----------------------------
        Dim cpGr As Graphics = Graphics.FromImage(cpBmp)        ' Graphicsオブジェクト生成（cpBmp）

        ' Graphics.CopyFromScreen（自身のハンドルから座標２つを指定＋サイズを指定） ' （ハンドルからGraphicsオブジェクト生成してからの描画だと潰れた）=-------------
        cpGr.CopyFromScreen(0, 0, 0, 0, cpBmp.Size)

        cpGr.Dispose()             ' 使われているリソースを全て解放
        CaptureScreen = cpBmp
    End Function

    ''' <summary>
    ''' Copies the screen pixels inside the foreground window's outer rectangle, so whatever is
    ''' drawn over that area on screen is captured too. Like CaptureScreen, the caller must dispose
    ''' the result.
    ''' </summary>
    Public Shared Function CaptureActiveWindow() As Bitmap

        Dim foregroundwindowhandle As IntPtr = GetForegroundWindow()              ' Set reference to "Receive Window"
        Dim windowRect As New RECT                                                     ' ' Define rectangle to receive screen coordinates----------------------------------------
        Call GetWindowRect(foregroundwindowhandle, windowRect)

        ' Example: left 100, right 900, top 50, bottom 650 gives an 800 by 600 bitmap. If
        ' GetWindowRect fails, the RECT stays zero, and the Bitmap constructor rejects a zero size
        ' with an ArgumentException.
        Dim cpBmp As New Bitmap(windowRect.right - windowRect.left, windowRect.bottom - windowRect.top)  ' Bitmap生成()

        '生成したBitmapからGraphicsオブジェクトを生成 ' 描画クラスを作るための準備  ' （イメージとの関連付けがなされる）-----------------------------
        Dim cpGr As Graphics = Graphics.FromImage(cpBmp)        ' Graphicsオブジェクト生成（cpBmp）
        ' The source is the window's screen top-left and the destination is the bitmap origin, so
        ' the copy fills the bitmap exactly.
        cpGr.CopyFromScreen(windowRect.left, windowRect.top, 0, 0, cpBmp.Size)

        cpGr.Dispose()             ' 使われているリソースを全て解放
        CaptureActiveWindow = cpBmp
    End Function


    ''' <summary>
    ''' Cancel leaves the text box as it is. OK writes the choice, which enables AcceptBtn through
    ''' TextChanged.
    ''' </summary>
    Private Sub OpenFolderBrwDiagBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFolderBrwDiagBtn.Click
        'フォルダを引数として指定できるダイアログを開く
        Dim ret As DialogResult = FolderBrowserDialog1.ShowDialog()
        If ret = System.Windows.Forms.DialogResult.OK Then
            DefaultFolderPath.Text = FolderBrowserDialog1.SelectedPath

        End If

    End Sub

    ''' <summary>
    ''' The checks run in a fixed order, and the first failure shows its message and leaves
    ''' everything unsaved. The folder path and both patterns must be non-empty, both patterns must
    ''' pass TextValidate, the base folder must exist, and the four hotkeys must all differ.
    ''' AcceptBtn_Click runs the same checks but keeps the form open.
    ''' </summary>
    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Dim hotkeyDuplicationFlg As Integer = 0  'ホットキーのそう1を検知する
        '入力チェック
        '1-必須項目が入っているか(フォルダパス）
        If Not DefaultFolderPath.Text = "" Then
            '1: フォルダ名
            If Not DefaultFolderName.Text = "" Then
                'ファイル名
                If Not DefaultFileAddString.Text = "" Then
                    'フォルダ名マークの見字
                    If TextValidate(DefaultFolderName.Text) Then
                        'ファイル名マーク見字
                        If TextValidate(DefaultFileAddString.Text) Then
                            'フォルダが存在する
                            If System.IO.Directory.Exists(DefaultFolderPath.Text) Then
                                'ホットキー　重複チェック、１と２が重複している？
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot2ApKey.ToString + CustomHot2SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot3ApKey.ToString + CustomHot3SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot2ApKey.ToString + CustomHot2SubKey.ToString = CustomHot3ApKey.ToString + CustomHot3SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot2ApKey.ToString + CustomHot2SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot3ApKey.ToString + CustomHot3SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If

                                ' Settings are saved before registering, so the stored pairs and
                                ' the registered ones are the same values.
                                If hotkeyDuplicationFlg = 0 Then
                                    '設定を保存する
                                    SaveRegistry()
                                    'ホットキー変更中フラグが許可している場合再登録する（キーの重複による前回登録とのダブリを避けるため1度クリア）
                                    If hotkeyChgFlg = 1 Then
                                        ' Registration happens only in change mode, where
                                        ' HotkeyChgBtn or a first start left all four
                                        ' unregistered. Outside change mode the groups are
                                        ' disabled, the pairs cannot change, and the earlier
                                        ' registrations stay active.
                                        RegisterHotKey(Me.Handle, hotkeyID1, CustomHot1ApKey Or MOD_NOREPEAT, CType(CustomHot1SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID2, CustomHot2ApKey Or MOD_NOREPEAT, CType(CustomHot2SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID3, CustomHot3ApKey Or MOD_NOREPEAT, CType(CustomHot3SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID4, CustomHot4ApKey Or MOD_NOREPEAT, CType(CustomHot4SubKey, Keys)) 'カスタムキー登録
                                        'ホットキーグループを無効にする
                                        GroupBox1.Enabled = False
                                        GroupBox2.Enabled = False
                                        GroupBox3.Enabled = False
                                        GroupBox4.Enabled = False
                                        hotkeyChgFlg = 0
                                    End If
                                    ' The button stays disabled until a later edit raises one of
                                    ' the change handlers.
                                    AcceptBtn.Enabled = False
                                    'フォームを非表示にする
                                    Me.Visible = False
                                    Me.WindowState = FormWindowState.Minimized
                                    Exit Sub
                                Else
                                    'ホットキーの重複がある場合
                                    MsgBox(My.Resources.MsgBoxRes.MsgBoxHotkeyDuplied & vbCrLf & My.Resources.MsgBoxRes.MsgBoxHotkeyResetting, MsgBoxStyle.Critical)
                                    Exit Sub
                                End If
                            Else
                                MsgBox(My.Resources.MsgBoxRes.MsgBoxNotExistDefaultFolder, MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        Else
                            MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFilename, MsgBoxStyle.Critical)
                            Exit Sub
                        End If

                    Else
                        MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFoldername, MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                Else
                    MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFilename, MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Else
                MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFoldername, MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFolderPath, MsgBoxStyle.Critical, "FreeScreanshotWin")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' LoadRegistry first puts every control and CustomHot field back to the stored values,
    ''' discarding unaccepted edits, so the registration below uses the stored pairs. With no stored
    ''' key, its Catch sets change mode again, and this branch then registers whatever the CustomHot
    ''' fields hold, which are the initial defaults unless a KeyUp changed them.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        '設定画面の時に閉じられたら、レジストリのを、再チェックする
        LoadRegistry()

        'ホットキー変更中フラグが許可している場合初期設定を読み込んで再開する
        If hotkeyChgFlg = 1 Then
            'ホットキーグループを無効にする
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
            ' ホットキー登録
            RegisterHotKey(Me.Handle, hotkeyID1, CustomHot1ApKey Or MOD_NOREPEAT, CType(CustomHot1SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID2, CustomHot2ApKey Or MOD_NOREPEAT, CType(CustomHot2SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID3, CustomHot3ApKey Or MOD_NOREPEAT, CType(CustomHot3SubKey, Keys)) 'カスタムキー登録
            RegisterHotKey(Me.Handle, hotkeyID4, CustomHot4ApKey Or MOD_NOREPEAT, CType(CustomHot4SubKey, Keys)) 'カスタムキー登録
            hotkeyChgFlg = 0
        End If

        '設定画面のフォームを不可視化する
        Me.Visible = False
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Same validation and saving as OkBtn_Click, except that the form stays visible after a
    ''' successful save.
    ''' </summary>
    Private Sub AcceptBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptBtn.Click
        Dim hotkeyDuplicationFlg As Integer = 0  'ホットキーのそう1を検知する
        '入力チェック
        '1-必須項目が入っているか(フォルダパス）
        If Not DefaultFolderPath.Text = "" Then
            '1: フォルダ名
            If Not DefaultFolderName.Text = "" Then
                'ファイル名
                If Not DefaultFileAddString.Text = "" Then
                    'フォルダ名マークの見字
                    If TextValidate(DefaultFolderName.Text) Then
                        'ファイル名マーク見字
                        If TextValidate(DefaultFileAddString.Text) Then
                            'フォルダが存在する
                            If System.IO.Directory.Exists(DefaultFolderPath.Text) Then
                                'ホットキー　重複チェック、１と２が重複している？
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot2ApKey.ToString + CustomHot2SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot3ApKey.ToString + CustomHot3SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot1ApKey.ToString + CustomHot1SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot2ApKey.ToString + CustomHot2SubKey.ToString = CustomHot3ApKey.ToString + CustomHot3SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot2ApKey.ToString + CustomHot2SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If
                                If CustomHot3ApKey.ToString + CustomHot3SubKey.ToString = CustomHot4ApKey.ToString + CustomHot4SubKey.ToString Then
                                    hotkeyDuplicationFlg = 1
                                End If

                                If hotkeyDuplicationFlg = 0 Then
                                    '設定を保存する
                                    SaveRegistry()
                                    'ホットキー変更中フラグが許可している場合再登録する（キーの重複による前回登録とのダブリを避けるため1度クリア）
                                    If hotkeyChgFlg = 1 Then
                                        RegisterHotKey(Me.Handle, hotkeyID1, CustomHot1ApKey Or MOD_NOREPEAT, CType(CustomHot1SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID2, CustomHot2ApKey Or MOD_NOREPEAT, CType(CustomHot2SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID3, CustomHot3ApKey Or MOD_NOREPEAT, CType(CustomHot3SubKey, Keys)) 'カスタムキー登録
                                        RegisterHotKey(Me.Handle, hotkeyID4, CustomHot4ApKey Or MOD_NOREPEAT, CType(CustomHot4SubKey, Keys)) 'カスタムキー登録
                                        'ホットキーグループを無効にする
                                        GroupBox1.Enabled = False
                                        GroupBox2.Enabled = False
                                        GroupBox3.Enabled = False
                                        GroupBox4.Enabled = False
                                        hotkeyChgFlg = 0
                                    End If
                                    AcceptBtn.Enabled = False
                                    Exit Sub
                                Else
                                    'ホットキーの重複がある場合
                                    MsgBox(My.Resources.MsgBoxRes.MsgBoxHotkeyDuplied & vbCrLf & My.Resources.MsgBoxRes.MsgBoxHotkeyResetting, MsgBoxStyle.Critical)
                                    Exit Sub
                                End If
                            Else
                                MsgBox(My.Resources.MsgBoxRes.MsgBoxNotExistDefaultFolder, MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        Else
                            MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFilename, MsgBoxStyle.Critical)
                            Exit Sub
                        End If

                    Else
                        MsgBox(My.Resources.MsgBoxRes.MsgBoxNotInMarkFoldername, MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                Else
                    MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFilename, MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Else
                MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFoldername, MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.MsgBoxRes.MsgBoxNotFolderPath, MsgBoxStyle.Critical, "FreeScreanshotWin")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when the key exists. When OpenSubKey returns Nothing, the first GetValue throws a
    ''' NullReferenceException, and the Catch turns that into first-start defaults, change mode and
    ''' a return of 1. Other exceptions are not caught here. A key that exists but lacks a value
    ''' yields the fallback given to GetValue, "0" for the text settings.
    ''' </summary>
    Public Function LoadRegistry() As Integer
        'レジストリの読み込み（戻り値　成功：0　失敗(初期値）1)
        LoadRegistry = 1
        Try
            ' レジストリキーを読み込みモードで開く
            Dim rkLoad As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\FreeScreenshot", False)

            'デフォルトフォルダパス
            DefaultFolderPath.Text = rkLoad.GetValue("DefaultFolderPath", "0")
            ' The folder dialog opens at the stored folder.
            FolderBrowserDialog1.SelectedPath = DefaultFolderPath.Text
            'デフォルトフォルダ名
            DefaultFolderName.Text = rkLoad.GetValue("DefaultFolderName", "0")
            'デフォルトファイル名
            DefaultFileAddString.Text = rkLoad.GetValue("DefaultFileAddString", "0")
            '前回終了時シーケンス
            SaveSeq.Text = rkLoad.GetValue("LastSeq", "0")
            'デフォルトの保存画像タイプ
            DefaultImageType.Text = rkLoad.GetValue("DefaultImageType", "0")
            'デフォルトの上書きモード
            Dim OverwriteFlagValue As String = rkLoad.GetValue("OverwriteFlag", "1")
            ' Stored strings are compared with numeric cases, so "0" and "1" match. Any other
            ' value leaves the checkbox as it was. OverwriteFlag alone falls back to "1", so
            ' confirmation is on when the value is missing.
            Select Case OverwriteFlagValue
                Case 0
                    OverwriteFlag.CheckState = CheckState.Unchecked
                Case 1
                    OverwriteFlag.CheckState = CheckState.Checked
            End Select
            'デフォルトのバルーン通知
            Dim DefaultNotifFlagFlag As String = rkLoad.GetValue("DefaultNotifFlag", "0")
            Select Case DefaultNotifFlagFlag
                Case 0
                    DefaultNotifFlag.CheckState = CheckState.Unchecked
                Case 1
                    DefaultNotifFlag.CheckState = CheckState.Checked
            End Select

            'デフォルトの通知音
            Dim DefaultNotifSoundFlag As String = rkLoad.GetValue("DefaultNotifSound", "0")
            Select Case DefaultNotifSoundFlag
                Case 0
                    DefaultNotifSound.CheckState = CheckState.Unchecked
                Case 1
                    DefaultNotifSound.CheckState = CheckState.Checked
            End Select

            'デフォルトのフォルダ名付加設定
            Dim DefaultAddFolderNameFlag As String = rkLoad.GetValue("DefaultAddFolderName", "0")
            Select Case DefaultAddFolderNameFlag
                Case 0
                    DefaultAddFolderName.CheckState = CheckState.Unchecked
                Case 1
                    DefaultAddFolderName.CheckState = CheckState.Checked
            End Select

            'デフォルトのファイル連番リセット設定
            Dim DefaultSeqResetFlag As String = rkLoad.GetValue("SeqResetDefaultCheck", "0")
            Select Case DefaultSeqResetFlag
                Case 0
                    SeqResetDefaultCheck.CheckState = CheckState.Unchecked
                Case 1
                    SeqResetDefaultCheck.CheckState = CheckState.Checked
            End Select

            'デフォルトのクリップボードコピー設定
            Dim CBCopyCheckFlag As String = rkLoad.GetValue("CBCopyCheck", "0")
            Select Case CBCopyCheckFlag
                Case 0
                    CBCopyCheck.CheckState = CheckState.Unchecked
                Case 1
                    CBCopyCheck.CheckState = CheckState.Checked
            End Select

            'デフォルトのカーソルの表示設定
            Dim CBIncCursorFlag As String = rkLoad.GetValue("CBIncCursor", "0")
            Select Case CBIncCursorFlag
                Case 0
                    CBIncCursor.CheckState = CheckState.Unchecked
                Case 1
                    CBIncCursor.CheckState = CheckState.Checked
            End Select

            'デフォルトのSEQ連番設定
            Dim AutoNumberFlag As String = rkLoad.GetValue("AutoNumber", "0")
            Select Case AutoNumberFlag
                Case 0
                    AutoNumber.CheckState = CheckState.Unchecked
                Case 1
                    AutoNumber.CheckState = CheckState.Checked
                    ' While auto-numbering is on, the counter box is disabled, so SaveSeq changes
                    ' only through captures and folder resets.
                    SaveSeq.Enabled = False
            End Select

            'ファンクションキー―１
            Dim CustomHot1 As String = rkLoad.GetValue("CustomHot1", 0)
            ' The radio buttons are set before the text box on purpose. Unchecking HK1Radio1 runs
            ' its CheckedChanged handler, which clears CustomHotKey1, so the stored string has to
            ' be written afterwards or it is wiped.
            Select Case CustomHot1
                Case 0
                    HK1Radio1.Checked = True
                    HK1Radio2.Checked = False
                    CustomHot1Str = Nothing
                    CustomHotKey1.Text = Nothing
                    ' The fallbacks 0 and Keys.Snapshot equal the hotkey-1 default pair, so a
                    ' missing value still gives plain PrtSc.
                    CustomHot1ApKey = rkLoad.GetValue("CustomHot1ApKey", 0)
                    CustomHot1SubKey = rkLoad.GetValue("CustomHot1SubKey", Keys.Snapshot)
                Case 1
                    HK1Radio1.Checked = False
                    HK1Radio2.Checked = True
                    CustomHotKey1.Enabled = True
                    CustomHot1Str = rkLoad.GetValue("CustomHot1Str", "")
                    CustomHotKey1.Text = CustomHot1Str
                    CustomHot1ApKey = rkLoad.GetValue("CustomHot1ApKey", 0)
                    CustomHot1SubKey = rkLoad.GetValue("CustomHot1SubKey", Keys.Snapshot)
            End Select

            'ファンクションキー―2
            Dim CustomHot2 As String = rkLoad.GetValue("CustomHot2", 0)
            Select Case CustomHot2
                Case 0
                    HK2Radio1.Checked = True
                    HK2Radio2.Checked = False
                    CustomHot2Str = Nothing
                    CustomHotKey2.Text = Nothing
                    CustomHotKey2.Enabled = False
                    CustomHot2ApKey = rkLoad.GetValue("CustomHot2ApKey", 1)
                    CustomHot2SubKey = rkLoad.GetValue("CustomHot2SubKey", Keys.Snapshot)
                Case 1
                    HK2Radio1.Checked = False
                    HK2Radio2.Checked = True
                    CustomHotKey2.Enabled = True
                    CustomHot2Str = rkLoad.GetValue("CustomHot2Str", "")
                    CustomHotKey2.Text = CustomHot2Str
                    CustomHot2ApKey = rkLoad.GetValue("CustomHot2ApKey", 1)
                    CustomHot2SubKey = rkLoad.GetValue("CustomHot2SubKey", Keys.Snapshot)
            End Select

            'ファンクションキー―３
            Dim CustomHot3 As String = rkLoad.GetValue("CustomHot3", 0)
            Select Case CustomHot3
                Case 0
                    HK3Radio1.Checked = True
                    HK3Radio2.Checked = False
                    CustomHot3Str = Nothing
                    CustomHotKey3.Text = Nothing
                    CustomHot3ApKey = rkLoad.GetValue("CustomHot3ApKey", 2)
                    CustomHot3SubKey = rkLoad.GetValue("CustomHot3SubKey", Keys.Snapshot)
                Case 1
                    HK3Radio1.Checked = False
                    HK3Radio2.Checked = True
                    CustomHotKey3.Enabled = True
                    CustomHot3Str = rkLoad.GetValue("CustomHot3Str", "")
                    CustomHotKey3.Text = CustomHot3Str
                    CustomHot3ApKey = rkLoad.GetValue("CustomHot3ApKey", 2)
                    CustomHot3SubKey = rkLoad.GetValue("CustomHot3SubKey", Keys.Snapshot)
            End Select

            'ファンクションキー―4
            Dim CustomHot4 As String = rkLoad.GetValue("CustomHot4", 0)
            Select Case CustomHot4
                Case 0
                    HK4Radio1.Checked = True
                    HK4Radio2.Checked = False
                    CustomHot4Str = Nothing
                    CustomHotKey4.Text = Nothing
                    CustomHot4ApKey = rkLoad.GetValue("CustomHot4ApKey", 4)
                    CustomHot4SubKey = rkLoad.GetValue("CustomHot4SubKey", Keys.Snapshot)
                Case 1
                    HK4Radio1.Checked = False
                    HK4Radio2.Checked = True
                    CustomHotKey4.Enabled = True
                    CustomHot4Str = rkLoad.GetValue("CustomHot4Str", "")
                    CustomHotKey4.Text = CustomHot4Str
                    CustomHot4ApKey = rkLoad.GetValue("CustomHot4ApKey", 4)
                    CustomHot4SubKey = rkLoad.GetValue("CustomHot4SubKey", Keys.Snapshot)
            End Select

            ' レジストリキーを閉じる()
            rkLoad.Close()

            ' The Text and CheckState assignments above raise the change handlers, which enable
            ' AcceptBtn, so it is disabled only after all of them have run.
            AcceptBtn.Enabled = False

        Catch ex As NullReferenceException
            '失敗した場合初期値を入れる
            DefaultImageType.Text = "PNG"
            ' First-start defaults: PNG, counter 1, the user's Pictures folder, one folder per day
            ' from "%Y%M%D" and four-digit file numbers from "####".
            SaveSeq.Text = 1
            DefaultFolderPath.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            DefaultFolderName.Text = "%Y%M%D"
            DefaultFileAddString.Text = "####"
            'ホットキーの設定を可能にする
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            'ホットキー変更中にする
            hotkeyChgFlg = 1
            ' The window is shown normally so the defaults can be confirmed. No hotkey works until
            ' OK, Accept, Cancel or the close box registers them.
            Me.WindowState = FormWindowState.Normal
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key or creates it, so the first call here is what first creates the
    ''' stored settings. Checkbox options are written as the strings "0" and "1", while hotkey flags
    ''' and pairs are written as numbers. An Indeterminate checkbox matches no case and keeps its
    ''' earlier value.
    ''' </summary>
    Public Function SaveRegistry() As Integer
        'レジストリの保存
        ' レジストリキーを開く
        Dim rkSave As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\FreeScreenshot")
        'デフォルトフォルダパス
        rkSave.SetValue("DefaultFolderPath", DefaultFolderPath.Text)
        'デフォルトフォルダ名
        rkSave.SetValue("DefaultFolderName", DefaultFolderName.Text)
        'デフォルトファイル名
        rkSave.SetValue("DefaultFileAddString", DefaultFileAddString.Text)
        '前回終了時シーケンス
        rkSave.SetValue("LastSeq", SaveSeq.Text)
        'デフォルトの保存画像タイプ
        rkSave.SetValue("DefaultImageType", DefaultImageType.Text)
        'デフォルトの上書きモード
        Select Case OverwriteFlag.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("OverwriteFlag", "0")
            Case CheckState.Checked
                rkSave.SetValue("OverwriteFlag", "1")
        End Select
        'デフォルトのバルーン通知
        Select Case DefaultNotifFlag.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("DefaultNotifFlag", "0")
            Case CheckState.Checked
                rkSave.SetValue("DefaultNotifFlag", "1")
        End Select
        'デフォルトの通知音を鳴らす
        Select Case DefaultNotifSound.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("DefaultNotifSound", "0")
            Case CheckState.Checked
                rkSave.SetValue("DefaultNotifSound", "1")
        End Select

        'デフォルトのフォルダ名付加設定
        Select Case DefaultAddFolderName.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("DefaultAddFolderName", "0")
            Case CheckState.Checked
                rkSave.SetValue("DefaultAddFolderName", "1")
        End Select

        'デフォルトのシーケンスレセット設定
        Select Case SeqResetDefaultCheck.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("SeqResetDefaultCheck", "0")
            Case CheckState.Checked
                rkSave.SetValue("SeqResetDefaultCheck", "1")
        End Select

        'デフォルトのクリップボードコピー
        Select Case CBCopyCheck.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("CBCopyCheck", "0")
            Case CheckState.Checked
                rkSave.SetValue("CBCopyCheck", "1")
        End Select

        'デフォルトのカーソルの表示
        Select Case CBIncCursor.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("CBIncCursor", "0")
            Case CheckState.Checked
                rkSave.SetValue("CBIncCursor", "1")
        End Select


        'デフォルトの自動番号
        Select Case AutoNumber.CheckState
            Case CheckState.Unchecked
                rkSave.SetValue("AutoNumber", "0")
            Case CheckState.Checked
                rkSave.SetValue("AutoNumber", "1")
        End Select

        'ホットキー１カスタムの設定
        Select Case HK1Radio1.Checked
            ' When HK1Radio1 is unchecked, the custom combination is stored from the text box and
            ' the in-memory pair. Example: Alt+F9 stores CustomHot1 1, "Alt + F9", 1 and 120.
            Case False
                rkSave.SetValue("CustomHot1", 1)
                rkSave.SetValue("CustomHot1Str", CustomHotKey1.Text)
                rkSave.SetValue("CustomHot1ApKey", CustomHot1ApKey)
                rkSave.SetValue("CustomHot1SubKey", CustomHot1SubKey)
            ' True is the default-key branch. It writes the fixed
            ' default pair whatever CustomHot1ApKey and CustomHot1SubKey hold in memory, and
            ' leaves any earlier CustomHot1Str value in place.
            Case True
                rkSave.SetValue("CustomHot1", 0)
                rkSave.SetValue("CustomHot1ApKey", 0)
                rkSave.SetValue("CustomHot1SubKey", 44) 'PrtSc
        End Select

        'ホットキー2カスタムの設定
        Select Case HK2Radio1.Checked
            Case False
                rkSave.SetValue("CustomHot2", 1)
                rkSave.SetValue("CustomHot2Str", CustomHotKey2.Text)
                rkSave.SetValue("CustomHot2ApKey", CustomHot2ApKey)
                rkSave.SetValue("CustomHot2SubKey", CustomHot2SubKey)
            Case True
                ' The default pairs written here must match the field initialisers and the
                ' LostFocus handlers: Alt+PrtSc for hotkey 2, Control+PrtSc for 3 and Shift+PrtSc
                ' for 4.
                rkSave.SetValue("CustomHot2", 0)
                rkSave.SetValue("CustomHot2ApKey", 1) 'Alt
                rkSave.SetValue("CustomHot2SubKey", 44) 'PrtSc

        End Select

        'ホットキー3カスタムの設定
        Select Case HK3Radio1.Checked
            Case False
                rkSave.SetValue("CustomHot3", 1)
                rkSave.SetValue("CustomHot3Str", CustomHotKey3.Text)
                rkSave.SetValue("CustomHot3ApKey", CustomHot3ApKey)
                rkSave.SetValue("CustomHot3SubKey", CustomHot3SubKey)
            Case True
                rkSave.SetValue("CustomHot3", 0)
                rkSave.SetValue("CustomHot3ApKey", 2)
                rkSave.SetValue("CustomHot3SubKey", 44) 'PrtSc

        End Select

        'ホットキー4カスタムの設定
        Select Case HK4Radio1.Checked
            Case False
                rkSave.SetValue("CustomHot4", 1)
                rkSave.SetValue("CustomHot4Str", CustomHotKey4.Text)
                rkSave.SetValue("CustomHot4ApKey", CustomHot4ApKey)
                rkSave.SetValue("CustomHot4SubKey", CustomHot4SubKey)
            Case True
                rkSave.SetValue("CustomHot4", 0)
                rkSave.SetValue("CustomHot4ApKey", 4)
                rkSave.SetValue("CustomHot4SubKey", 44) 'PrtSc

        End Select


        ' レジストリキーを閉じる
        rkSave.Close()
        Return 0
    End Function

    ''' <summary>
    ''' Writes only LastSeq and is called after each capture. Before the first save there is no key,
    ''' and none is made: a key holding only LastSeq would read back as stored settings of "0".
    ''' </summary>
    Public Function SaveSeqReg() As Integer
        ' レジストリキーを開く
        Dim rkSave As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\FreeScreenshot", True)
        If rkSave Is Nothing Then Return 0
        '前回終了時シーケンス
        rkSave.SetValue("LastSeq", SaveSeq.Text)
        ' レジストリキーを閉じる
        rkSave.Close()
        Return 0
    End Function

    ''' <summary>
    ''' Expands the date and time tokens first, then the counter. The tokens are case-sensitive, so
    ''' %M is the month and %m the minute. Unlike ReplaceFolderName, %H is not expanded here and
    ''' stays as typed. Example: "%h%m-####" at 09:05 with SaveSeq 12 gives "0905-0012".
    ''' </summary>
    Public Function ReplaceFileName(ByVal prm As String) As String
        Dim nowDate As DateTime = DateTime.Now
        Dim filename As String = prm


        filename = filename.Replace("%Y", nowDate.ToString("yyyy"))
        filename = filename.Replace("%M", nowDate.ToString("MM"))
        filename = filename.Replace("%D", nowDate.ToString("dd"))
        filename = filename.Replace("%h", nowDate.ToString("HH"))
        filename = filename.Replace("%m", nowDate.ToString("mm"))
        filename = filename.Replace("%s", nowDate.ToString("ss"))
        ' Exactly four hashes are replaced by the counter padded to four digits: SaveSeq 7 gives
        ' "0007", and 10000 gives "10000". An empty SaveSeq counts as 0, as in the increments in
        ' WndProc.
        filename = filename.Replace("####", String.Format("{0:D4}", CInt(Val(SaveSeq.Text))))
        ' When checked, the expanded folder pattern and a hyphen lead the name. Folder "%Y%M%D"
        ' with file "####" gives eight date digits, "-", then the counter.
        If DefaultAddFolderName.CheckState = CheckState.Checked Then

            filename = ReplaceFolderName(DefaultFolderName.Text) & "-" & filename
        End If
        ReplaceFileName = filename
    End Function

    ''' <summary>
    ''' Replacements run left to right. The expanded values are plain digits, so none of them can
    ''' form a later token. %H, handled last, inserts this machine's host name from Dns.GetHostName.
    ''' </summary>
    Public Function ReplaceFolderName(ByVal prm As String) As String
        Dim nowDate As DateTime = DateTime.Now
        ReplaceFolderName = prm.Replace("%Y", nowDate.ToString("yyyy")).Replace("%M", nowDate.ToString("MM")) _
                            .Replace("%D", nowDate.ToString("dd")).Replace("%h", nowDate.ToString("HH")).Replace("%m", nowDate.ToString("mm")) _
                            .Replace("%s", nowDate.ToString("ss")).Replace("%H", System.Net.Dns.GetHostName)
    End Function


    Private Shared _SettingsInstance As Settings
    ''' <summary>
    ''' Set once at the end of Settings_Load. It is Shared so other forms can reach the running
    ''' settings form without holding a reference to it.
    ''' </summary>
    Public Shared Property SettingsInstance() As Settings        'シングルトンパターンでインスタンスを保持する
        Get
            Return _SettingsInstance
        End Get
        Set(ByVal Value As Settings)
            _SettingsInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Same restore as OpenSetting_Click, reached by double-clicking the tray icon.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' An empty box on leaving falls back to the default. Radio 1 is selected and the pair is reset
    ''' to PrtSc with no modifier, the same values SaveRegistry writes for the default branch.
    ''' </summary>
    Private Sub CustomHotKey1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomHotKey1.LostFocus
        If CustomHotKey1.Text = Nothing Then
            HK1Radio2.Checked = False
            HK1Radio1.Checked = True
            CustomHot1ApKey = 0
            CustomHot1SubKey = 44 'デフォルト設定
            CustomHotKey1.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Same fallback for hotkey 2, whose default pair is Alt (1) with PrtSc.
    ''' </summary>
    Private Sub CustomHotKey2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomHotKey2.LostFocus
        If CustomHotKey2.Text = Nothing Then
            HK2Radio2.Checked = False
            HK2Radio1.Checked = True
            CustomHot2ApKey = 1
            CustomHot2SubKey = 44 'デフォルト設定
            CustomHotKey2.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Same fallback for hotkey 3, whose default pair is Control (2) with PrtSc.
    ''' </summary>
    Private Sub CustomHotKey3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomHotKey3.LostFocus
        If CustomHotKey3.Text = Nothing Then
            HK3Radio2.Checked = False
            HK3Radio1.Checked = True
            CustomHot3ApKey = 2
            CustomHot3SubKey = 44 'デフォルト設定
            CustomHotKey3.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same fallback for hotkey 4, whose default pair is Shift (4) with PrtSc.
    ''' </summary>
    Private Sub CustomHotKey4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomHotKey4.LostFocus
        If CustomHotKey4.Text = Nothing Then
            HK4Radio2.Checked = False
            HK4Radio1.Checked = True
            CustomHot4ApKey = 4
            CustomHot4SubKey = 44 'デフォルト設定
            CustomHotKey4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Key-ups whose KeyData is one of the listed modifier values are ignored, so releasing a
    ''' modifier alone keeps the recorded key. e.Modifiers must be exactly Alt, Control, Shift or
    ''' none, and two modifiers together match no case and change nothing. The ApKey values equal
    ''' MOD_ALT, MOD_CONTROL and MOD_SHIFT, so they go to RegisterHotKey unchanged. Example:
    ''' releasing F9 with Alt held records "Alt + F9", ApKey 1 and SubKey 120.
    ''' </summary>
    Private Sub CustomHotKey1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CustomHotKey1.KeyUp

        Dim HotKeyStr As String = ""
        If Not (e.KeyData = Keys.Control _
            Or e.KeyData = Keys.Alt _
            Or e.KeyData = Keys.Shift _
            Or e.KeyData = Keys.ShiftKey _
            Or e.KeyData = Keys.LWin _
            Or e.KeyData = Keys.RWin _
            Or e.KeyData = Keys.Menu _
            Or e.KeyData = Keys.ControlKey _
            ) Then


            Select Case e.Modifiers
                Case Keys.Alt
                    'Altのとき
                    HotKeyStr = "Alt + " + e.KeyCode.ToString()
                    CustomHotKey1.Text = HotKeyStr
                    CustomHot1Str = HotKeyStr
                    CustomHot1ApKey = 1
                    CustomHot1SubKey = e.KeyCode
                Case Keys.Control
                    'CTRLのとき
                    HotKeyStr = "Control + " + e.KeyCode.ToString()
                    CustomHotKey1.Text = HotKeyStr
                    CustomHot1Str = HotKeyStr
                    CustomHot1ApKey = 2
                    CustomHot1SubKey = e.KeyCode
                Case Keys.Shift
                    'SHIFTのとき
                    HotKeyStr = "Shift + " + e.KeyCode.ToString()
                    CustomHotKey1.Text = HotKeyStr
                    CustomHot1Str = HotKeyStr
                    CustomHot1ApKey = 4
                    CustomHot1SubKey = e.KeyCode
                Case 0
                    HotKeyStr = e.KeyCode.ToString()
                    CustomHotKey1.Text = HotKeyStr
                    CustomHot1Str = HotKeyStr
                    CustomHot1ApKey = 0
                    CustomHot1SubKey = e.KeyCode
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Same recording rules as CustomHotKey1_KeyUp, for hotkey 2.
    ''' </summary>
    Private Sub CustomHotKey2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CustomHotKey2.KeyUp

        Dim HotKeyStr As String = ""
        If Not (e.KeyData = Keys.Control _
            Or e.KeyData = Keys.Alt _
            Or e.KeyData = Keys.Shift _
            Or e.KeyData = Keys.ShiftKey _
            Or e.KeyData = Keys.LWin _
            Or e.KeyData = Keys.RWin _
            Or e.KeyData = Keys.Menu _
            Or e.KeyData = Keys.ControlKey _
            ) Then

            Select Case e.Modifiers
                Case Keys.Alt
                    'Altのとき
                    HotKeyStr = "Alt + " + e.KeyCode.ToString()
                    CustomHotKey2.Text = HotKeyStr
                    CustomHot2Str = HotKeyStr
                    CustomHot2ApKey = 1
                    CustomHot2SubKey = e.KeyCode
                Case Keys.Control
                    'CTRLのとき
                    HotKeyStr = "Control + " + e.KeyCode.ToString()
                    CustomHotKey2.Text = HotKeyStr
                    CustomHot2Str = HotKeyStr
                    CustomHot2ApKey = 2
                    CustomHot2SubKey = e.KeyCode
                Case Keys.Shift
                    'SHIFTのとき
                    HotKeyStr = "Shift + " + e.KeyCode.ToString()
                    CustomHotKey2.Text = HotKeyStr
                    CustomHot2Str = HotKeyStr
                    CustomHot2ApKey = 4
                    CustomHot2SubKey = e.KeyCode
                Case 0
                    HotKeyStr = e.KeyCode.ToString()
                    CustomHotKey2.Text = HotKeyStr
                    CustomHot2Str = HotKeyStr
                    CustomHot2ApKey = 0
                    CustomHot2SubKey = e.KeyCode
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Same recording rules as CustomHotKey1_KeyUp, for hotkey 3.
    ''' </summary>
    Private Sub CustomHotKey3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CustomHotKey3.KeyUp

        Dim HotKeyStr As String = ""
        If Not (e.KeyData = Keys.Control _
            Or e.KeyData = Keys.Alt _
            Or e.KeyData = Keys.Shift _
            Or e.KeyData = Keys.ShiftKey _
            Or e.KeyData = Keys.LWin _
            Or e.KeyData = Keys.RWin _
            Or e.KeyData = Keys.Menu _
            Or e.KeyData = Keys.ControlKey _
            ) Then

            Select Case e.Modifiers
                Case Keys.Alt
                    'Altのとき
                    HotKeyStr = "Alt + " + e.KeyCode.ToString()
                    CustomHotKey3.Text = HotKeyStr
                    CustomHot3Str = HotKeyStr
                    CustomHot3ApKey = 1
                    CustomHot3SubKey = e.KeyCode
                Case Keys.Control
                    'CTRLのとき
                    HotKeyStr = "Control + " + e.KeyCode.ToString()
                    CustomHotKey3.Text = HotKeyStr
                    CustomHot3Str = HotKeyStr
                    CustomHot3ApKey = 2
                    CustomHot3SubKey = e.KeyCode
                Case Keys.Shift
                    'SHIFTのとき
                    HotKeyStr = "Shift + " + e.KeyCode.ToString()
                    CustomHotKey3.Text = HotKeyStr
                    CustomHot3Str = HotKeyStr
                    CustomHot3ApKey = 4
                    CustomHot3SubKey = e.KeyCode
                Case 0
                    HotKeyStr = e.KeyCode.ToString()
                    CustomHotKey3.Text = HotKeyStr
                    CustomHot3Str = HotKeyStr
                    CustomHot3ApKey = 0
                    CustomHot3SubKey = e.KeyCode
            End Select

        End If


    End Sub

    ''' <summary>
    ''' Same recording rules as CustomHotKey1_KeyUp, for hotkey 4.
    ''' </summary>
    Private Sub CustomHotKey4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CustomHotKey4.KeyUp

        Dim HotKeyStr As String = ""
        If Not (e.KeyData = Keys.Control _
            Or e.KeyData = Keys.Alt _
            Or e.KeyData = Keys.Shift _
            Or e.KeyData = Keys.ShiftKey _
            Or e.KeyData = Keys.LWin _
            Or e.KeyData = Keys.RWin _
            Or e.KeyData = Keys.Menu _
            Or e.KeyData = Keys.ControlKey _
            ) Then

            Select Case e.Modifiers
                Case Keys.Alt
                    'Altのとき
                    HotKeyStr = "Alt + " + e.KeyCode.ToString()
                    CustomHotKey4.Text = HotKeyStr
                    CustomHot4Str = HotKeyStr
                    CustomHot4ApKey = 1
                    CustomHot4SubKey = e.KeyCode
                Case Keys.Control
                    'CTRLのとき
                    HotKeyStr = "Control + " + e.KeyCode.ToString()
                    CustomHotKey4.Text = HotKeyStr
                    CustomHot4Str = HotKeyStr
                    CustomHot4ApKey = 2
                    CustomHot4SubKey = e.KeyCode
                Case Keys.Shift
                    'SHIFTのとき
                    HotKeyStr = "Shift + " + e.KeyCode.ToString()
                    CustomHotKey4.Text = HotKeyStr
                    CustomHot4Str = HotKeyStr
                    CustomHot4ApKey = 4
                    CustomHot4SubKey = e.KeyCode
                Case 0
                    HotKeyStr = e.KeyCode.ToString()
                    CustomHotKey4.Text = HotKeyStr
                    CustomHot4Str = HotKeyStr
                    CustomHot4ApKey = 0
                    CustomHot4SubKey = e.KeyCode
            End Select

        End If


    End Sub


    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so this also runs when HK1Radio2 is cleared.
    ''' </summary>
    Private Sub HK1Radio2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK1Radio2.CheckedChanged
        'ホットキーの設定を可能にする
        CustomHotKey1.Enabled = True
        ' Focus moves into the box so the next combination is typed there. If the box is left
        ' empty, the LostFocus handler restores the default.
        CustomHotKey1.Focus()
    End Sub

    Private Sub HK2Radio2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK2Radio2.CheckedChanged
        'ホットキーの設定を可能にする
        CustomHotKey2.Enabled = True
        CustomHotKey2.Focus()
    End Sub
    Private Sub HK3Radio2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK3Radio2.CheckedChanged
        'ホットキーの設定を可能にする
        CustomHotKey3.Enabled = True
        CustomHotKey3.Focus()
    End Sub

    Private Sub HK4Radio2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK4Radio2.CheckedChanged
        'ホットキーの設定を可能にする
        CustomHotKey4.Enabled = True
        CustomHotKey4.Focus()
    End Sub
    ''' <summary>
    ''' Runs on both check and uncheck, emptying and disabling the box each time. The CustomHot1
    ''' pair is not touched here, but while this radio is checked SaveRegistry writes the fixed
    ''' default pair instead of the fields.
    ''' </summary>
    Private Sub HK1Radio1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK1Radio1.CheckedChanged
        CustomHotKey1.Text = Nothing
        CustomHotKey1.Enabled = False
    End Sub

    Private Sub HK2Radio1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK2Radio1.CheckedChanged
        CustomHotKey2.Text = Nothing
        CustomHotKey2.Enabled = False
    End Sub

    Private Sub HK3Radio1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK3Radio1.CheckedChanged
        CustomHotKey3.Text = Nothing
        CustomHotKey3.Enabled = False
    End Sub


    Private Sub HK4Radio1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HK4Radio1.CheckedChanged
        CustomHotKey4.Text = Nothing
        CustomHotKey4.Enabled = False
    End Sub
    ''' <summary>
    ''' Entering change mode unregisters all four hotkeys first. Pressing a combination inside a
    ''' CustomHotKey box then reaches the box as a normal key event instead of firing a capture. The
    ''' hotkeys stay unregistered until OK, Accept, Cancel or the close box registers them again.
    ''' </summary>
    Private Sub HotkeyChgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HotkeyChgBtn.Click
        '変更前にホットキー取り消し
        UnregisterHotKey(Me.Handle, hotkeyID1)
        UnregisterHotKey(Me.Handle, hotkeyID2)
        UnregisterHotKey(Me.Handle, hotkeyID3)
        UnregisterHotKey(Me.Handle, hotkeyID4)

        'ホットキーの設定を可能にする
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        'ホットキー変更中にする
        hotkeyChgFlg = 1
        ' AcceptBtn is enabled so that change mode can be ended without hiding the window.
        AcceptBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' Every edit to a stored setting enables AcceptBtn. LoadRegistry's own assignments do too,
    ''' which is why it disables the button at its end.
    ''' </summary>
    Private Sub DefaultFolderPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultFolderPath.TextChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub DefaultFolderName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultFolderName.TextChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub
    Private Sub DefaultFileAddString_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultFileAddString.TextChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub
    ''' <summary>
    ''' WndProc also changes this text after each capture, so a capture enables AcceptBtn as well.
    ''' </summary>
    Private Sub SaveSeq_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSeq.TextChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub DefaultImageType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultImageType.SelectedIndexChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub OverwriteFlag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OverwriteFlag.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub DefaultNotifFlag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultNotifFlag.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub DefaultNotifSound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultNotifSound.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    Private Sub DefaultAddFolderName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultAddFolderName.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub
    Private Sub SeqResetDefaultCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeqResetDefaultCheck.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' Only digits and Backspace reach the box. Pasted text bypasses KeyPress, and Val then reads
    ''' its leading digits, or 0 if there are none.
    ''' </summary>
    Private Sub SaveSeq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SaveSeq.KeyPress
        If ((e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CBCopyCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBCopyCheck.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' Unchecking returns the counter box to manual editing. Checking locks it so only captures and
    ''' new folders change the number.
    ''' </summary>
    Private Sub AutoNumber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoNumber.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
        Select Case AutoNumber.CheckState
            Case CheckState.Unchecked
                SaveSeq.Enabled = True
            Case CheckState.Checked
                SaveSeq.Enabled = False
        End Select

    End Sub

    Private Sub CBIncCursor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBIncCursor.CheckedChanged
        'アクセプトボタンの活性化する
        AcceptBtn.Enabled = True
    End Sub


End Class
