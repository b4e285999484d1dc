Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Priletor.Resources", GetType(Resources).Assembly)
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

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, resourceCulture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property Black_Zoom_in_t() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Black_Zoom_in_t")
            End Get
        End Property

        Friend ReadOnly Property Black_Zoom_out_t() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Black_Zoom_out_t")
            End Get
        End Property

        Friend ReadOnly Property DoubleLeftArrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("DoubleLeftArrowt")
            End Get
        End Property

        Friend ReadOnly Property DoubleRightArrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("DoubleRightArrowt")
            End Get
        End Property

        Friend ReadOnly Property Downarrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Downarrowt")
            End Get
        End Property

        Friend ReadOnly Property Leftarrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Leftarrowt")
            End Get
        End Property

        Friend ReadOnly Property Rightarrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Rightarrowt")
            End Get
        End Property

        Friend ReadOnly Property uparrowt() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("uparrowt")
            End Get
        End Property
    End Module
End Namespace
