' Defines an empty north-symbol entity and a section-line entity. The section line is a line
' entity that keeps an sSectionCut2D symbol in step with its own line, caption and draw
' properties, and hands its drawing to that symbol. The sizing direction decides whether there is
' one midpoint handle (AlongX, AlongY) or two endpoint handles, and Draw2D, OnMouseMove and
' SelectAtPoint each branch on it and index the handles to match. XML reading and writing cover
' the caption, both endpoints, level, z-order and draw properties. Under Option Compare Text, the
' string Select Case on XML tags ignores case.
Option Compare Text

Imports ZENLELIX.NAUtil.Common

Namespace Gr2D

 Public Class cGRSymNorth
    Inherits cGraphicEntity

 End Class

'The section line in the ViGraphic clas uses this object to render itself
'This is not the place to store its data
 Public Class cGRSymSectionLine
  Inherits cGrEntLine

  ''' <summary>
  ''' Draw2D overwrites this symbol's caption, line and draw properties from the entity before each
  ''' draw, so values for those set directly on the symbol do not survive a redraw.
  ''' </summary>
  Private mySymb As sSectionCut2D  'the default symbolic object
  Private mySizing As SizingDirectionTypes

  ''' <summary>
  ''' Clone uses this constructor and then fills the new instance through xApp.CloneObject.
  ''' </summary>
  Public Sub New()
    Me.Initialize()
  End Sub

  ''' <summary>
  ''' The symbol starts with black Arial 10 text and with the draw properties the base line holds at
  ''' this point.
  ''' </summary>
  Public Sub New(ByVal inText As String, ByVal inMembTag As String, inPt1 As sPoint2D, inPt2 As sPoint2D)
    MyBase.New(inPt1, inPt2)
    mySymb = New sSectionCut2D
    mySymb.CLine = New cLine2D(inPt1, inPt2)
    mySymb.MembTag = inMembTag
    mySymb.Caption = inText
    mySymb.TextProperties = New sTextProperties(System.Drawing.Color.Black, "Arial", 10)
    mySymb.DrawProperties = Me.DrawProperties
    Me.Caption = inText
    Me.Initialize()
  End Sub

  ''' <summary>
  ''' The base line is built from the symbol's CLine, and the entity keeps the symbol instance it
  ''' was given.
  ''' </summary>
  Public Sub New(ByVal inSymb As sSectionCut2D)
    MyBase.New(inSymb.CLine)
    mySymb = inSymb
    Me.Caption = inSymb.Caption
    Me.Initialize()
  End Sub

  Public Property SizingDirection As SizingDirectionTypes
    Get
      Return mySizing
    End Get
    Set(value As SizingDirectionTypes)
      mySizing = value
      ' Rebuilding the list gives one rectangle handle for AlongX/AlongY and two circle handles
      ' otherwise. The positions start at 0,0 and are only moved to the line when Draw2D runs
      ' while the entity is selected.
      Select Case mySizing
        Case SizingDirectionTypes.AlongX, SizingDirectionTypes.AlongY
          Me.SizingHandles.Clear()
          'midpoint only
          Me.SizingHandles.AddNew(0, 0, 0.1, BasicShapeTypes.Rectangle, mySizing)

        Case Else
          Me.SizingHandles.Clear()
          'endpoints
          Me.SizingHandles.AddNew(0, 0, 0.1, BasicShapeTypes.Circle, mySizing)
          Me.SizingHandles.AddNew(0, 0, 0.1, BasicShapeTypes.Circle, mySizing)
      End Select

    End Set
  End Property

  ''' <summary>
  ''' Sets the class identity, XML tag and a unique ID from xApp. It sets the sizing field directly,
  ''' so the handle list is only rebuilt when the SizingDirection property is assigned.
  ''' </summary>
  Private Sub Initialize()
    ClassCode = "SectionLine"
    ClassName = "GrEntSymbXSLine"
    Me.IDName = xApp.GenerateUniqueObjectID(Me)
    XMLTag = "SymbXSLine"
    mySizing = SizingDirectionTypes.All
  End Sub

  Public Property Symbol2D As sSectionCut2D
    Get
      Return mySymb
    End Get
    Set(value As sSectionCut2D)
      mySymb = value
    End Set
  End Property

  ''' <summary>
  ''' Text properties live on the symbol, and every assignment also clears its DispTag.
  ''' </summary>
  Public Overrides Property TextProperties As sTextProperties
    Get
      Return mySymb.TextProps
    End Get
    Set(value As sTextProperties)
      mySymb.TextProps = value
      mySymb.DispTag = ""
    End Set
  End Property

  Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
    Dim rGr As cBaseObject = New cGRSymSectionLine
    xApp.CloneObject(Me, rGr)
    Return rGr
  End Function

  ''' <summary>
  ''' Draws the symbol after syncing it, then places and draws the sizing handles only while
  ''' selected.
  ''' </summary>
  Public Overrides Sub Draw2D(ByVal inPaper As System.Drawing.Graphics, ByVal inViewer As cGraphicViewerGDI)


    mySymb.Caption = Me.Caption
    mySymb.CLine = Me.myLin
    mySymb.DrawProps = Me.DrawProperties
    mySymb.Alive = True
    mySymb.Draw2D(inPaper, inViewer)

    If Me.Selected Then
      Dim szTextProps As New sTextProperties(Drawing.Color.Blue, "Arial", 0.0)
      Dim sizeDrawProps As New sDrawProperties(Color.Black, 1, Color.WhiteSmoke, False, True)

      ' Each length label is the handle coordinate times myScaleFact, formatted as a length; e.g.
      ' X 2.5 with myScaleFact 1000 formats 2500.
      Select Case mySizing
        Case Common.SizingDirectionTypes.AlongX
          ' AlongX puts the single handle at the line midpoint and labels only its X, drawn one
          ' handle size away in Y.
          SizingHandles.Item(0).SetPosition(myLin.GetMidPoint.X, myLin.GetMidPoint.Y)

          'just draw the handle positions
          szTextProps.VAlign = VerAlignTypes.Top
          Dim pt As sPoint2D
          Dim sz As String
          Dim i As Integer
          For i = 0 To SizingHandles.Count - 1
            pt = SizingHandles.Item(i).GetPoint
            pt.Y += xApp.SizingHandleSize
            sz = "X=" & xApp.FormatValue(pt.X * myScaleFact, eDataTypes.Length)
            inViewer.DrawTextAtPoint(inPaper, sz, szTextProps, pt, True, sizeDrawProps)
          Next

        ' Both endpoints get a label, built before the Y offset, so the text shows the true
        ' endpoint coordinates.
        Case Common.SizingDirectionTypes.AlongXY
          With myLin
            SizingHandles.Item(0).SetPosition(.Pt1.X, .Pt1.Y)
            SizingHandles.Item(1).SetPosition(.Pt2.X, .Pt2.Y)
          End With

          'just draw the handle positions
          szTextProps.VAlign = VerAlignTypes.Top
          Dim pt As sPoint2D
          Dim sz As String
          Dim i As Integer
          For i = 0 To SizingHandles.Count - 1
            pt = SizingHandles.Item(i).GetPoint
            sz = "X=" & xApp.FormatValue(pt.X * myScaleFact, eDataTypes.Length)
            sz = sz & ", Y=" & xApp.FormatValue(pt.Y * myScaleFact, eDataTypes.Length)
            pt.Y += xApp.SizingHandleSize
            inViewer.DrawTextAtPoint(inPaper, sz, szTextProps, pt, True, sizeDrawProps)
          Next

        ' AlongY positions the midpoint handle but draws no label.
        Case Common.SizingDirectionTypes.AlongY
          SizingHandles.Item(0).SetPosition(myLin.GetMidPoint.X, myLin.GetMidPoint.Y)

        Case Else
          With myLin
            SizingHandles.Item(0).SetPosition(.Pt1.X, .Pt1.Y)
            SizingHandles.Item(1).SetPosition(.Pt2.X, .Pt2.Y)
          End With

      End Select

      SizingHandles.SetVisible(True)
      SizingHandles.Draw2D(inPaper, inViewer)
    Else
      ' When not selected the handles are hidden, so they cannot be hit through SizingHandles.
      SizingHandles.SetVisible(False)
    End If

  End Sub

  ''' <summary>
  ''' LevelID and ZOrder are written only when they differ from empty and zero, and the reader
  ''' leaves them unchanged when absent.
  ''' </summary>
  Public Overrides Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer)
    With inFile
      .WriteNodeStart(XMLTag, inTabs)
      .WriteValueLine(NameOf(Caption), Me.Caption, inTabs + 1)
      .WriteAttributeLine("Pt1", inTabs + 1, {"X", myLin.Pt1.X.ToString, "Y", myLin.Pt1.Y.ToString})
      .WriteAttributeLine("Pt2", inTabs + 1, {"X", myLin.Pt2.X.ToString, "Y", myLin.Pt2.Y.ToString})
      If LevelID <> "" Then .WriteValueLine(NameOf(Me.LevelID), Me.LevelID, inTabs + 1)
      If Me.ZOrder <> 0 Then .WriteValueLine(NameOf(Me.ZOrder), Me.ZOrder, inTabs + 1)
      Me.DrawProperties.WriteToXML(inFile, inTabs + 1)
      .WriteNodeEnd(XMLTag, inTabs)
    End With
  End Sub

  ''' <summary>
  ''' Points collect into a local line, and myLin is replaced only when the end tag is reached. If
  ''' the file ends first, the entity keeps its old line, and a missing Pt1 or Pt2 stays at
  ''' cLine2D's default.
  ''' </summary>
  Public Overrides Sub ReadFromXML(ByRef inFile As Common.cXMLFile, ByVal inEndTag As String)
    Dim line = New cLine2D

    While Not inFile.EOF
      inFile.ReadNextLine()
      Select Case inFile.TagText
        Case NameOf(Caption)
          Me.Caption = inFile.ValString
        Case "Pt1"
          line.Pt1 = New sPoint2D(inFile.AttributesDouble(","))
        Case "Pt2"
          line.Pt2 = New sPoint2D(inFile.AttributesDouble(","))
        Case NameOf(Me.LevelID)
          Me.LevelID = inFile.ValString
        Case NameOf(Me.ZOrder)
          Me.ZOrder = inFile.ValInteger
        Case "DrawProperties"
          Me.DrawProperties = New sDrawProperties(inFile.AttributesString(","))
        Case inEndTag, "/" & XMLTag
          myLin = line
          Return
      End Select
    End While
  End Sub

  Public Overrides Sub OnMouseMove(ByRef inArgs As sMouseMovement, inDrawMode As GrViewerModes)

    ' With AlongX and the midpoint handle selected, both endpoints take the cursor X, so the line
    ' becomes parallel to Y at that X; e.g. (0,0)-(0,10) dragged to X=3 gives (3,0)-(3,10). AlongY
    ' and every other direction use the base behaviour.
    Select Case mySizing
      Case SizingDirectionTypes.AlongX
        Dim lin As cLine2D = myLin
        If Me.SizingHandles(0).Selected Then
          SizingHandles(0).SetPosition(inArgs.X, myLin.GetMidPoint.Y)
          lin.Pt1.X = inArgs.X
          lin.Pt2.X = inArgs.X
          myLin = lin
        End If

      Case Else
        MyBase.OnMouseMove(inArgs, inDrawMode)
    End Select

  End Sub

  Public Overrides Function SelectAtPoint(inX As Double, inY As Double) As Boolean
    ' AlongX first tests the midpoint handle if visible, then the line itself. Otherwise the base
    ' test decides, and on a miss the function returns its default False.
    Select Case mySizing
      Case SizingDirectionTypes.AlongX
        'Midpoint
        If SizingHandles(0).Visible Then SizingHandles.SelectAtPoint(inX, inY)
        If SizingHandles(0).Selected Then
          Me.Selected = True
          Return True
        Else

          If myLin.SelectAtPoint(inX, inY) Then
            Me.Selected = True
            Return True
          Else
            Return False
          End If

        End If


      Case Else
        If MyBase.SelectAtPoint(inX, inY) Then
          Me.Selected = True
          Return True
        End If

    End Select

  End Function

 End Class

End Namespace
