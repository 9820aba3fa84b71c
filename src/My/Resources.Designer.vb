Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's images, read from My/Resources.resx. The art is missing: each image is a
    ''' blank placeholder (the four LEDs are plain coloured dots).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Mesh_Monitor_Utility.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property WST630Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WST630Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property W2CO10XPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("W2CO10XPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WHT630Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WHT630Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WTSLPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTSLPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WETA10XPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WETA10XPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SVPPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SVPPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LFSPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LFSPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WHM1Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WHM1Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WSM1Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WSM1Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WG1Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WG1Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IFGPhoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IFGPhoto", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Red_LED() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Red_LED", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Green_LED() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Green_LED", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clear_LED() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clear_LED", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Orange_LED() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Orange_LED", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property spinner() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("spinner", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReportFirstPage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ReportFirstPage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HomePage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HomePage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BrideNix2Logo2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BrideNix2Logo2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
