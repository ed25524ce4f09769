Namespace My.Resources
    ''' <summary>
    ''' The project's images, read from My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("SelmeTo.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ToggleChecks() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ToggleChecks"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Message() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Message"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DeleteMessage() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DeleteMessage"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewTicket() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewTicket"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UpdateStatus() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UpdateStatus"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property email_send_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("email_send_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cancel_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cancel_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Importance_Low_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Importance_Low_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Importance_Normal_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Importance_Normal_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Importance_High_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Importance_High_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Importance_Emergency_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Importance_Emergency_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Powershot_A85_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Powershot_A85_16x16"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
