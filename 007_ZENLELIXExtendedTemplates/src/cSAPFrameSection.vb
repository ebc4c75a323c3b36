' Describes a named frame cross-section by its shape and its overall depth and width. It
' implements IComparer so that a frame can compare its start and end sections.
Imports System.Collections.Generic
<ComClass()>
Public Class cSAPFrameSection
    Implements IComparer
    Private mName As String
    Private mShape As SectionShapes
    Private mTotalD As Double
    Private mTotalB As Double
    Sub New()

    End Sub
    ''' <summary>
    ''' Always marks the section as rectangular. The parameterless constructor instead leaves Shape
    ''' at the enum's zero value and both dimensions at 0.
    ''' </summary>
    Sub New(inName As String, inTotalD As Double, inTotalB As Double)
        mName = inName
        mShape = SectionShapes.Rectanglular
        mTotalD = inTotalD
        mTotalB = inTotalB
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return -1
    End Function
    Public Property Name() As String
        Get
            Name = mName
        End Get
        Set(Value As String)
            mName = Value
        End Set
    End Property
    Public Property Shape() As SectionShapes
        Get
            Shape = mShape
        End Get
        Set(Value As SectionShapes)
            mShape = Value
        End Set
    End Property

    Public Property TotalD() As Double
        Get
            TotalD = mTotalD
        End Get
        Set(Value As Double)
            mTotalD = Value
        End Set
    End Property

    Public Property TotalB() As Double
        Get
            TotalB = mTotalB
        End Get
        Set(Value As Double)
            mTotalB = Value
        End Set
    End Property

End Class
