Namespace My.Resources

    ''' <summary>
    ''' The messages that the settings window, the captures and the editing dialogs show.
    ''' </summary>
    Friend Module MsgBoxRes

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FreeScreenshotWin.MsgBoxRes", GetType(MsgBoxRes).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotFolderPath() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotFolderPath")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotFoldername() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotFoldername")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotFilename() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotFilename")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotInMarkFoldername() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotInMarkFoldername")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotInMarkFilename() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotInMarkFilename")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxNotExistDefaultFolder() As String
            Get
                Return ResourceManager.GetString("MsgBoxNotExistDefaultFolder")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxHotkeyDuplied() As String
            Get
                Return ResourceManager.GetString("MsgBoxHotkeyDuplied")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxHotkeyResetting() As String
            Get
                Return ResourceManager.GetString("MsgBoxHotkeyResetting")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxOverwrite1() As String
            Get
                Return ResourceManager.GetString("MsgBoxOverwrite1")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxOverwrite2() As String
            Get
                Return ResourceManager.GetString("MsgBoxOverwrite2")
            End Get
        End Property

        Friend ReadOnly Property MsgBoxSaveresult() As String
            Get
                Return ResourceManager.GetString("MsgBoxSaveresult")
            End Get
        End Property
    End Module
End Namespace
