'------------------------------------------------------------------------------
' Generated from Resources.resx: the pictures of the game window's buttons.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SensoX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Clock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clock", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property einsteinsmil_green() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("einsteinsmil_green", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property einsteinsmil1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("einsteinsmil1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property customer_service() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("customer_service", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property redo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("redo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _active__undo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_active__undo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
