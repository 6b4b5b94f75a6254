Namespace My.Resources
    ''' <summary>The plug-in's images (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ISHPlugIn.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PlugInIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PlugInIcon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_del() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_del"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
