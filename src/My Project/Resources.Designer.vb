Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The strongly typed resources of My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Setup.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Complete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Complete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DE6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DE6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DE_Normal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DE_Normal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DE_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DE_Selected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Final() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Final", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property POS_Normal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("POS_Normal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property POS_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("POS_Selected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print_Normal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print_Normal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RPOS6_5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RPOS6_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RPOS7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RPOS7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SQL_Normal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SQL_Normal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SQL_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SQL_Selected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1_Welcome() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1_Welcome", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1_reins() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1_reins", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_Business() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2_Business", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_reins() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2_reins", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3_Install() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_3_Install", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4_Company() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_4_Company", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _5_DB_Creation() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_5_DB_Creation", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _6_Complete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_6_Complete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property images() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("images", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property success() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("success", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_error", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
