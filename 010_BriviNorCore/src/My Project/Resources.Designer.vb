Option Strict On
Option Explicit On

Namespace My.Resources

    ' Strongly typed access to My Project\Resources.resx (blank placeholder art).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BriviNor.Core.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _0_Isolated_Footing_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_0_Isolated_Footing_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _0_Isolated_Footing_XL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_0_Isolated_Footing_XL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _0_Isolated_Footing___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_0_Isolated_Footing___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1_Combined_Footing_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1_Combined_Footing_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1_Combined_Footing_XL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1_Combined_Footing_XL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1_Combined_Footing___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1_Combined_Footing___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_Pile_Group_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2_Pile_Group_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_Pile_Group_XL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2_Pile_Group_XL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_Pile_Group___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2_Pile_Group___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2b_Batter_Pile___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2b_Batter_Pile___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2b_Pile_Batter_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2b_Pile_Batter_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3_Pile_Pier_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_3_Pile_Pier_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3_Pile_Pier_XL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_3_Pile_Pier_XL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3_Pile_Pier___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_3_Pile_Pier___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4_Shaft_L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_4_Shaft_L", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4_Shaft_XL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_4_Shaft_XL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4_Shaft___SM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_4_Shaft___SM", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msEditExtrude20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msEditExtrude20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msExpand() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msExpand", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msOptionsGraphicsColors20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msOptionsGraphicsColors20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPan20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPan20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msViewPan24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msViewPan24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msViewPreviousZoom20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msViewPreviousZoom20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msViewRubberBandZoom20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msViewRubberBandZoom20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msViewRubberBandZoom24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msViewRubberBandZoom24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsRestoreFullView20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsRestoreFullView20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsRotate3DView20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsRotate3DView20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsZoomInOneStep20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsZoomInOneStep20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsZoomOutOneStep20() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsZoomOutOneStep20", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
