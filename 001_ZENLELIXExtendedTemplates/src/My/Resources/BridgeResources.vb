Namespace My.Resources
    ''' <summary>
    ''' The pictures of the bridge template forms (001) that the resource module of 007 does not
    ''' name; read from the same resources (blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module BridgeResources
        ''' <summary>
        ''' HideModuleName lets callers reach these as My.Resources.Name without the module name.
        ''' Each property is read-only and does a new lookup on every read, because the module
        ''' stores nothing.
        ''' </summary>
        Friend ReadOnly Property Cable_Stayed_Two_Tower_Fan() As System.Drawing.Bitmap
            Get
                ' The key string must match the resource name exactly. If no resource has that
                ' name, GetObject returns Nothing, and CType then gives Nothing instead of
                ' throwing. A resource of another type makes CType throw InvalidCastException.
                ' When Resources.Culture is Nothing, the lookup uses the current UI culture.
                Return CType(Resources.ResourceManager.GetObject("Cable_Stayed_Two_Tower_Fan", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cable_Stayed_Two_Tower_Harp() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cable_Stayed_Two_Tower_Harp", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cable_Stayed_Two_Tower_Parallel() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cable_Stayed_Two_Tower_Parallel", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        ''' <summary>
        ''' Left and Right are separate keys, each read on its own. A resource can be present for
        ''' one side and missing for the other.
        ''' </summary>
        Friend ReadOnly Property Cables_Fan_Left() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Fan_Left", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cables_Fan_Right() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Fan_Right", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cables_Harp_Left() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Harp_Left", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cables_Harp_Right() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Harp_Right", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cables_Parallel_Left() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Parallel_Left", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Cables_Parallel_Right() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Cables_Parallel_Right", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Deck_Girder() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Deck_Girder", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Deck_Single_Box() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Deck_Single_Box", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Footing_Pile_Group() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Footing_Pile_Group", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Footing_Single() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Footing_Single", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Joint_Fixed() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Joint_Fixed", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Joint_Free() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Joint_Free", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Joint_Hinge() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Joint_Hinge", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Joint_Roller() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Joint_Roller", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        ''' <summary>
        ''' Joints is a key of its own, apart from the four Joint_ properties, and is read the same
        ''' way.
        ''' </summary>
        Friend ReadOnly Property Joints() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Joints", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pier_Hollow_Circle() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pier_Hollow_Circle", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pier_Hollow_Rectangle() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pier_Hollow_Rectangle", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pier_Solid_Circle() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pier_Solid_Circle", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pier_Solid_Rectangle() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pier_Solid_Rectangle", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        ''' <summary>
        ''' Key strings are checked only at run time. If a resource is renamed but the string here
        ''' is not, the property returns Nothing instead of causing a compile error.
        ''' </summary>
        Friend ReadOnly Property Pylon_A() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pylon_A", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pylon_Diamond() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pylon_Diamond", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pylon_H() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pylon_H", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pylon_Single() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Pylon_Single", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
