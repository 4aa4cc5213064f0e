Namespace My.Resources

    ''' <summary>
    ''' The project's images: the folder button's image and the tray icons at rest and while a
    ''' capture runs.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FreeScreenshotWin.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ic_folder_open_black_18dp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ic_folder_open_black_18dp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FreePrtSc() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("FreePrtSc"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property FreePrtScShot() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("FreePrtScShot"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
