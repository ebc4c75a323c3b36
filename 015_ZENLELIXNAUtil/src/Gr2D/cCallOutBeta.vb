' Two callout entity classes wrap a cCallOut2D and give it sizing handles: with mark moves allowed
' there is one handle per callout point, in point order, and with text moves allowed one more
' handle sits last for the text reference point. InitializeSizingHandles builds that list.
' LocateHandles only repositions the existing handles, so the callout's point count must match the
' list it was built for. Draw2D draws the callout, then the text editor and the handles while
' selected. Only cGrEntCOExtentWithDots reacts to mouse moves: it drags a point, rewrites the text
' offset, or moves the whole callout.
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia

Namespace Gr2D

	''' <summary>BETA - DO NOT USE </summary>
	<System.ComponentModel.TypeConverter(GetType(cGrEntCOExtents.PropertyNameSorter))>
	Public Class cGrEntCOExtents
		Inherits cGrEntCOTextPointer

		''' <summary>
		''' Decides whether the text reference point gets a handle; it defaults to True, so the
		''' one-argument constructor includes the text handle.
		''' </summary>
		Private myAllowTextMove As Boolean = True

#Region "    Private constants"

		Const CategoryParameters As String = "Parameters\4"

#End Region

#Region "    Constructors and init"


		''' <summary>
		''' Uses the edit flags as the fields already hold them and places handles only through
		''' InitializeSizingHandles, which adds each handle at its current point.
		''' </summary>
		Sub New(ByVal inCO As cCallOut2D)

			Initialize()
			myCO = inCO
			InitializeSizingHandles()

		End Sub

		''' <summary>
		''' The flags are set before InitializeSizingHandles because they decide how many handles
		''' are created and in what order.
		''' </summary>
		Sub New(ByVal inCO As cCallOut2D, ByVal inEditText As Boolean, ByVal inMoveText As Boolean, ByVal inEditMark As Boolean)

			Initialize()
			myCO = inCO
			myAllowTextEdit = inEditText
			myAllowMarkMove = inEditMark
			myAllowTextMove = inMoveText
			InitializeSizingHandles()

			LocateHandles()

		End Sub

		''' <summary>
		''' Sets the class code, class name and XML tag; cGrEntCOExtentWithDots assigns the same
		''' three strings.
		''' </summary>
		Private Sub Initialize()
			ClassCode = "Callout"
			ClassName = "GrEntExtentWithDots"
			XMLTag = "GrEntExtentWithDots"
		End Sub

#End Region

#Region "    Public functions"

		''' <summary>
		''' Rebuilds the handle list from scratch. Callout points are indexed from 1 but handles
		''' from 0, so point i gets handle i-1. The text handle comes after all point handles, or is
		''' handle 0 when mark moves are off.
		''' </summary>
		Protected Overrides Sub InitializeSizingHandles()

			SizingHandles.Clear()

			Dim mySize As Double = xApp.SizingHandleSize

			If myAllowMarkMove Then
				Dim mCount As Integer
				Dim FP As sPoint2D

				For mCount = 1 To myCO.Points.Count()
					FP = myCO.Points(mCount)
					SizingHandles.AddNew(FP.X, FP.Y, mySize, BasicShapeTypes.Circle)
				Next mCount
			End If

			If myAllowTextMove Then
				SizingHandles.AddNew(myCO.TextPt.RefPoint.X, myCO.TextPt.RefPoint.Y, mySize, BasicShapeTypes.Circle)
			End If

		End Sub

		''' <summary>
		''' Indexes the handles built by InitializeSizingHandles without adding any. mySPN counts
		''' the point handles placed, so it ends up as the index of the text handle: with 3 points
		''' and both flags set, handles 0 to 2 follow the points and handle 3 follows the text.
		''' </summary>
		Protected Overrides Function LocateHandles() As FunctionResponse
			Dim myCount As Integer
			Dim FP As sPoint2D
			Dim mySPN As Integer

			Dim myPointCount As Integer = myCO.Points.Count()
			mySPN = 0

			If myAllowMarkMove Then
				For myCount = 1 To myPointCount
					FP = myCO.Points(myCount)
					SizingHandles(myCount - 1).SetPosition(FP.X, FP.Y)
					mySPN += 1
				Next myCount
			End If

			If myAllowTextMove Then
				SizingHandles(mySPN).SetPosition(myCO.TextPt.RefPoint.X, myCO.TextPt.RefPoint.Y)
			End If

		End Function

		''' <summary>
		''' Re-runs LocateHandles on every selected draw so the handles follow callout changes made
		''' elsewhere. The text editor is shown when text is either editable or movable, but it
		''' accepts edits only when editing is allowed.
		''' </summary>
		Public Overrides Sub Draw2D(ByVal inPaper As System.Drawing.Graphics, ByVal inViewer As cGraphicViewerGDI)

			myCO.Draw2D(inPaper, inViewer)

			If Selected Then
				If myAllowTextEdit Or myAllowTextMove Then
					myText.Selected = True
					myText.Editable = myAllowTextEdit
					myText.TextBox = myCO.TextPt
					myText.Draw2D(inPaper, inViewer)
				End If

				LocateHandles()
				SizingHandles.SetVisible(True)
				SizingHandles.Draw2D(inPaper, inViewer)
			Else
				SizingHandles.SetVisible(False)
			End If

		End Sub

#End Region

#Region "    Classes for types converters Property names"

		''' <summary>
		''' This is the type named in the TypeConverter attribute on the class, and it adds nothing
		''' to cPropertyNameSorterBase.
		''' </summary>
		Class PropertyNameSorter
			Inherits cPropertyNameSorterBase
		End Class

#End Region

#Region "    Class for Description Attribute"

		''' <summary>
		''' This class and the three attribute classes after it differ from their bases only in
		''' MyType, which ties them to cGrEntCOExtents.
		''' </summary>
		Public Class cDescriptionAttribute
			Inherits cDescriptionAttributeBase
			Public Sub New(ByVal Description As String)
				MyBase.New(Description)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtents)
				End Get
			End Property
		End Class

#End Region

#Region "    Class for Category Attribute"

		Public Class cCategoryAttribute
			Inherits cCategoryAttributeBase
			Public Sub New(ByVal CategoryData As String)
				MyBase.New(CategoryData)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtents)
				End Get
			End Property
		End Class

#End Region

#Region "    Class for DisplayName Attribute"

		Public Class cDisplayNameAttribute
			Inherits cDisplayNameAttributeBase
			Public Sub New(ByVal DisplayText As String)
				MyBase.New(DisplayText)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtents)
				End Get
			End Property
		End Class

		Public Class cUserTableAttribute
			Inherits cUserTableAttributeBase
			Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
				MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
			End Sub

			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtents)
				End Get
			End Property
		End Class

#End Region

	End Class

	''' <summary>
	''' Callout entity whose handles move the callout points and the text. While text moves are
	''' allowed, dragging the text handle stores the text position relative to the first callout segment.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(cGrEntCOExtentWithDots.PropertyNameSorter))>
	Public Class cGrEntCOExtentWithDots
		Inherits cGrEntCOTextPointer

		''' <summary>
		''' When True, the last handle drives the text position, and OnMouseMove relies on that
		''' position in the list.
		''' </summary>
		Private myAllowTextMove As Boolean = True

#Region "    Private constants"

		Const CategoryParameters As String = "Parameters\4"

#End Region

#Region "    Constructors and init"


		Sub New(ByVal inCO As cCallOut2D)

			Initialize()
			myCO = inCO
			InitializeSizingHandles()

		End Sub

		Sub New(ByVal inCO As cCallOut2D, ByVal inEditText As Boolean, ByVal inMoveText As Boolean, ByVal inEditMark As Boolean)

			Initialize()
			myCO = inCO
			myAllowTextEdit = inEditText
			myAllowMarkMove = inEditMark
			myAllowTextMove = inMoveText
			InitializeSizingHandles()

			LocateHandles()

		End Sub

		Private Sub Initialize()
			ClassCode = "Callout"
			ClassName = "GrEntExtentWithDots"
			XMLTag = "GrEntExtentWithDots"
		End Sub

#End Region

#Region "    Public functions"

		''' <summary>
		''' Builds the same handle layout as cGrEntCOExtents. OnMouseMove treats the final handle as
		''' the text handle whenever text moves are allowed.
		''' </summary>
		Protected Overrides Sub InitializeSizingHandles()

			SizingHandles.Clear()

			Dim mySize As Double = xApp.SizingHandleSize

			If myAllowMarkMove Then
				Dim mCount As Integer
				Dim FP As sPoint2D

				For mCount = 1 To myCO.Points.Count()
					FP = myCO.Points(mCount)
					SizingHandles.AddNew(FP.X, FP.Y, mySize, BasicShapeTypes.Circle)
				Next mCount
			End If

			If myAllowTextMove Then
				SizingHandles.AddNew(myCO.TextPt.RefPoint.X, myCO.TextPt.RefPoint.Y, mySize, BasicShapeTypes.Circle)
			End If

		End Sub

		''' <summary>
		''' Repositions handles in the order InitializeSizingHandles created them, so the point
		''' count must not have changed since then.
		''' </summary>
		Protected Overrides Function LocateHandles() As FunctionResponse
			Dim myCount As Integer
			Dim FP As sPoint2D
			Dim mySPN As Integer

			Dim myPointCount As Integer = myCO.Points.Count()
			mySPN = 0

			If myAllowMarkMove Then
				For myCount = 1 To myPointCount
					FP = myCO.Points(myCount)
					SizingHandles(myCount - 1).SetPosition(FP.X, FP.Y)
					mySPN += 1
				Next myCount
			End If

			If myAllowTextMove Then
				SizingHandles(mySPN).SetPosition(myCO.TextPt.RefPoint.X, myCO.TextPt.RefPoint.Y)
			End If

		End Function

		''' <summary>
		''' Handles a drag in one of three ways: a selected handle moves a callout point or the text
		''' anchor, and with no handle selected the whole callout moves.
		''' </summary>
		Public Overrides Sub OnMouseMove(ByRef inArgs As sMouseMovement, ByVal inDrawMode As GrViewerModes)

			Dim myHandle As Integer
			Dim myCount As Integer
			Dim myFound As Boolean = False
			' Snapping happens before any handle or point moves, so stored points stay on the snap
			' grid.
			Dim myX As Double = inArgs.SnapX(inArgs.X)
			Dim myY As Double = inArgs.SnapY(inArgs.Y)

			' Only the first selected handle is moved. myHandle is stored 1-based so it can index
			' Points directly and be compared with the handle count.
			For myCount = 0 To SizingHandles.Count() - 1
				If SizingHandles(myCount).Selected Then
					SizingHandles(myCount).SetPosition(myX, myY)
					myFound = True
					myHandle = myCount + 1
					Exit For
				End If
			Next

			If myFound Then
				' The text handle is the last one, so its 1-based number equals the count. With
				' only text moves allowed, the single handle gives myHandle = 1 = Count.
				If myAllowTextMove AndAlso myHandle = SizingHandles.Count() Then
					Dim myTP As sPoint2D = SizingHandles(myHandle - 1).GetPoint()

					' The text offset is measured against the first callout segment, so this
					' branch needs at least two points.
					Dim myLine As New cLine2D(myCO.Points(1), myCO.Points(2))

					Dim myAngleDeg As Double = myLine.AngleDeg
					Dim myLength As Double = myLine.Length()

					' The offset is found by translating to the segment start, rotating by the
					' segment angle and dividing by the segment length. Example: points (0,0) and
					' (10,0) give angle 0 and length 10, and dragging to (5,2) stores an offset of
					' (0.5, 0.2).
					myTP.Move(-myLine.Pt1.X, -myLine.Pt1.Y)
					myTP.Rotate(myAngleDeg)

					myCO.TextOffset.X = myTP.X / myLength
					myCO.TextOffset.Y = myTP.Y / myLength
				ElseIf myAllowMarkMove Then
					' With both flags set and a point handle dragged, myHandle is that point's
					' 1-based index. The point is moved to the snapped position and stored back
					' into Points.
					Dim myPt As sPoint2D = myCO.Points(myHandle)
					myPt.Move(myX - myPt.X, myY - myPt.Y)
					myCO.Points(myHandle) = myPt
				End If
			Else
				' Dragging a selected entity without grabbing a handle moves the whole callout by
				' the mouse delta. This only happens when marks may move, and the handles are
				' relocated at once afterward.
				If Selected AndAlso myAllowMarkMove Then
					myCO.Move(inArgs.DeltaX(), inArgs.DeltaY())
					Me.LocateHandles()
				End If
			End If

		End Sub

		''' <summary>
		''' Draws like cGrEntCOExtents.Draw2D, and LocateHandles again puts the handles back onto
		''' the callout after each move.
		''' </summary>
		Public Overrides Sub Draw2D(ByVal inPaper As System.Drawing.Graphics, ByVal inViewer As cGraphicViewerGDI)

			myCO.Draw2D(inPaper, inViewer)

			If Selected Then
				If myAllowTextEdit Or myAllowTextMove Then
					myText.Selected = True
					myText.Editable = myAllowTextEdit
					myText.TextBox = myCO.TextPt
					myText.Draw2D(inPaper, inViewer)
				End If

				LocateHandles()
				SizingHandles.SetVisible(True)
				SizingHandles.Draw2D(inPaper, inViewer)
			Else
				SizingHandles.SetVisible(False)
			End If

		End Sub

#End Region

#Region "    Classes for types converters Property names"

		''' <summary>
		''' This is the type named in the TypeConverter attribute on cGrEntCOExtentWithDots.
		''' </summary>
		Class PropertyNameSorter
			Inherits cPropertyNameSorterBase
		End Class

#End Region

#Region "    Class for Description Attribute"

		''' <summary>
		''' This class and the three attribute classes after it tie their base attributes to
		''' cGrEntCOExtentWithDots through MyType.
		''' </summary>
		Public Class cDescriptionAttribute
			Inherits cDescriptionAttributeBase
			Public Sub New(ByVal Description As String)
				MyBase.New(Description)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtentWithDots)
				End Get
			End Property
		End Class

#End Region

#Region "    Class for Category Attribute"

		Public Class cCategoryAttribute
			Inherits cCategoryAttributeBase
			Public Sub New(ByVal CategoryData As String)
				MyBase.New(CategoryData)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtentWithDots)
				End Get
			End Property
		End Class

#End Region

#Region "    Class for DisplayName Attribute"

		Public Class cDisplayNameAttribute
			Inherits cDisplayNameAttributeBase
			Public Sub New(ByVal DisplayText As String)
				MyBase.New(DisplayText)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtentWithDots)
				End Get
			End Property
		End Class

		Public Class cUserTableAttribute
			Inherits cUserTableAttributeBase
			Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
				MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
			End Sub

			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cGrEntCOExtentWithDots)
				End Get
			End Property
		End Class
#End Region

	End Class

End Namespace
