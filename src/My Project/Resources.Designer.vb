Namespace My.Resources

    '''<summary>
    '''  A strongly typed resource class for looking up the program's resources.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("HGravaTela.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  The ffmpeg program that Form1_Load writes to Captured\ffmpeg.exe.
        '''</summary>
        Friend ReadOnly Property ffmpeg() As Byte()
            Get
                Return CType(ResourceManager.GetObject("ffmpeg"), Byte())
            End Get
        End Property

        '''<summary>
        '''  The mouse pointer that BW1 draws into every frame.
        '''</summary>
        Friend ReadOnly Property mouse() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mouse"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
