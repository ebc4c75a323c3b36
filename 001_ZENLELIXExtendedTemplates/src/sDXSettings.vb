Option Strict On
Option Explicit On

Imports SharpDX

''' <summary>
''' Public structure of data type which stores the previous DirectX view settings.
''' </summary>
''' <remarks></remarks>
Public Structure sDXSettings
    ''' <summary>
    ''' Vector3 that store the coordinates of current eye point
    ''' </summary>
    ''' <remarks></remarks>
    Public m_DXPreviousEye As Vector3
    ''' <summary>
    ''' Vector3 that store the coordinates of current focus point
    ''' </summary>
    Public m_DXPreviousFocus As Vector3
    ''' <summary>
    ''' Stores the current Pan
    ''' </summary>
    ''' <remarks></remarks>
    Public m_DXPreviousCurrentDX As Single
    ''' <summary>
    ''' Stores the current Pan
    ''' </summary>
    ''' <remarks></remarks>
    Public m_DXPreviousCurrentDY As Single
    ''' <summary>
    ''' Store the Height of the GML Display
    ''' </summary>
    Public m_DXPreviousHeight As Single
    ''' <summary>
    ''' Store the Width of the GML Display
    ''' </summary>
    Public m_DXPreviousWidth As Single
    ''' <summary>
    ''' Stores the zoom factor (screen width / shortest distance from the view to the view basis)
    ''' </summary>
    Public m_DXPreviousZoomFactor As Single
End Structure
