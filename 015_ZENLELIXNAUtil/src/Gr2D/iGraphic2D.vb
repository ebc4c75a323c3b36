' Defines the operations shared by 2D drawable entities and by collections of them.
' iGraphicEntity2D covers one entity: drawing onto a Graphics through a cGraphicViewerGDI, moving,
' scaling, rotating, flipping, clipping, aligning to a line, bounds, XML and graphic-file
' persistence, and hit tests. iGraphicEntities2D repeats most of these for a whole set, adds
' index-based Item, SetItem and Count plus per-item property setters, and gives its flips a group
' option. Because iGraphicEntity2D inherits IComparable, its implementers can be ordered by the
' standard sort methods.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D

    ''' <summary>
    ''' None = 0 is the default of an unassigned field; the edit operations follow as Move = 1
    ''' through ShapeBoolean = 9.
    ''' </summary>
    Public Enum BasicEntOperations
        None
        Move
        Replicate
        Devide
        LineSplit
        LineTrimExtend
        Offset
        Convert
        Combine
        ShapeBoolean
    End Enum

    Public Interface iGraphicEntity2D
        Inherits IComparable
        Property DisplayTag As String
        Property DrawProperties As sDrawProperties
        Property TextProperties As sTextProperties
        Property ArrowStart As sArrowHead
        Property ArrowEnd As sArrowHead
        Property IsAlive As Boolean

        Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)
        Sub Move(inDx As Double, inDy As Double)
        Sub Scale(inDx As Double, inDy As Double)
        Sub Rotate(inAngle As Double)
        ''' <summary>
        ''' Overloads are chosen by argument count: one Double calls the angle form, two call this
        ''' one.
        ''' </summary>
        Sub Rotate(inCX As Double, inCY As Double)
        Sub FlipAboutAxis(inAxis As FlipAxisTypes)
        Sub FlipAboutLine(inLine As cLine2D)
        Sub Clip(inBounds As sBounds2D, inRetain As ClipReturnTypes)
        Sub Clip(inRect As cRectangle2D, inRetain As ClipReturnTypes)
        Sub Clip(inPg As cPolygon2D, inRetain As ClipReturnTypes)
        Sub CopyCurrentToPrevious(inDx As Double, inDy As Double)
        Sub AlignFromOriginToLine(inRefLine As cLine2D)
        Sub AlignFromLineToOrigin(inRefLine As cLine2D)

        ''' <summary>
        ''' ByRef lets the implementation assign into the caller's bounds variable, while GetBounds
        ''' hands bounds back as its result instead.
        ''' </summary>
        Sub UpdateBounds(ByRef inBound As sBounds2D)

        Function GetBounds() As sBounds2D
        Sub ScaleToFitInRectangle(inRect As cRectangle2D, inKeepAspect As Boolean)
        Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer)
        Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String)
        Function WriteToGraphicFile(inGRF As cGraphicFileWriter) As FunctionResponse
        Function ReadFromGraphicFile(inGRF As cGraphicFileReader) As FunctionResponse
        Function SelectAtPoint(inX As Double, inY As Double) As Boolean
        Function SelectInRectangle(inRect As cRectangle2D) As Boolean
        Function EntityType() As String

    End Interface

    Public Interface iGraphicEntities2D
        Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)
        Sub Move(inDx As Double, inDy As Double)
        Sub Scale(inDx As Double, inDy As Double)
        Sub Rotate(inAngle As Double)
        Sub Rotate(inCX As Double, inCY As Double)
        ''' <summary>
        ''' Adds inFlipAsGroup, which the single-entity FlipAboutAxis and FlipAboutLine do not take.
        ''' </summary>
        Sub FlipAboutAxis(inAxis As FlipAxisTypes, inFlipAsGroup As Boolean)
        Sub FlipAboutLine(inLine As cLine2D, inFlipAsGroup As Boolean)
        Sub Clip(inBounds As sBounds2D, inRetain As ClipReturnTypes)
        Sub Clip(inRect As cRectangle2D, inRetain As ClipReturnTypes)
        Sub Clip(inPg As cPolygon2D, inRetain As ClipReturnTypes)
        Sub UpdateBounds(ByRef inBound As sBounds2D)
        Sub ScaleToFitInRectangle(inRect As cRectangle2D, inKeepAspect As Boolean)

        Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer)
        Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String)
        Function WriteToGraphicFile(inGRF As cGraphicFileWriter) As FunctionResponse
        Function ReadFromGraphicFile(inGRF As cGraphicFileReader) As FunctionResponse
        Sub SetItemDrawProperties(Index As Integer, inProps As sDrawProperties)
        Sub SetItemTextProperties(Index As Integer, inProps As sTextProperties)
        Sub SetItemArrowProperties(Index As Integer, inAr1 As sArrowHead, inAr2 As sArrowHead)
        Sub AssignDispTag(inTag As String)
        Sub CopyCurrentToPrevious(inDx As Double, inDy As Double)
        Sub SetItem(Index As Integer, inVal As iGraphicEntity2D)
        Sub Clear()
        Function Count() As Integer
        Function Item(Index As Integer) As iGraphicEntity2D
        Function RemoveDuplicates() As FunctionResponse

    End Interface

End Namespace
