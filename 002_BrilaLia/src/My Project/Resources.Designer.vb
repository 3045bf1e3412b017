Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The program's images (blank placeholders) and sounds (silent), from My Project/Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("BrilaLia.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property arrow_rotate_clockwise() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_rotate_clockwise"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_switch() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_switch"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_undo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_undo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property box() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("box"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property building_add() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("building_add"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancel_16px() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cancel_16px"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property disk() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("disk"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property email() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("email"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_colombia_48() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_colombia_48"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property if_Find_132785() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("if_Find_132785"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lock_open() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lock_open"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LOGO3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LOGO3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lorry() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lorry"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property package() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("package"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_add() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("page_add"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property plus_16px() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("plus_16px"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property report() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("report"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property user_suit() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("user_suit"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IndustrialAlarm() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("IndustrialAlarm")
            End Get
        End Property

        Friend ReadOnly Property SmokeAlarm() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("SmokeAlarm")
            End Get
        End Property

    End Module
End Namespace
