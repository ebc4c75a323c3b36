' Provides a base for writing 2D and 3D drawing entities to a graphic file. Initialize,
' FinalizeWrite and every Write member are overridable and here return Nothing. Protected helpers
' work out layer names and text and symbol sizes from application settings, and ScaleFactor, 1 by
' default, multiplies every size they return.
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D
Public Class cGraphicFileWriter
  Public ScaleFactor As Double

  Public Sub New()
    ScaleFactor = 1
  End Sub
  ''' <summary>
  ''' A blank layer name maps to the layer "General".
  ''' </summary>
  Protected Function GetLayer(ByVal inDP As sDrawProperties) As String
    If inDP.Layer = "" Then
      Return "General"
    Else
      Return inDP.Layer
    End If
  End Function
  ''' <summary>
  ''' Size is 0.75 * CurrentTextSizeInInch * fontSize / 10 * ScaleFactor. A zero font size counts as
  ''' 8, and a zero result becomes 0.1 before scaling; for example, a current size of 1 inch, font
  ''' 10 and scale 1 give 0.75.
  ''' </summary>
  Protected Function GetTextSize(ByVal inFontSize As Double) As Double
    Dim Ratio As Double = 0.75
    Dim myFontSize As Double
    'old logic
    If inFontSize = 0 Then inFontSize = 8
    myFontSize = Ratio * xApp.App.CurrentTextSizeInInch * inFontSize / 10
    If myFontSize = 0 Then myFontSize = 0.1
    Return myFontSize * ScaleFactor
  End Function
  ''' <summary>
  ''' Estimates width as one text size per character, and an empty string counts as one character;
  ''' for example, "abc" at size 0.75 gives 2.25.
  ''' </summary>
  Protected Function GetTextWidth(ByVal inTxt As String, ByVal inFontSize As Double) As Double
    If inTxt <> "" Then
      Dim InLen As Integer = inTxt.Length
      Return GetTextSize(inFontSize) * InLen
    Else
      Return GetTextSize(inFontSize)
    End If
  End Function
  ''' <summary>
  ''' Arrow size from application settings, times ScaleFactor.
  ''' </summary>
  Protected Function GetSymbolSize() As Double
    Return xApp.App.CurrentArrowSizeInInch * ScaleFactor
  End Function
  Public Overridable Function Initialize() As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function FinalizeWrite() As FunctionResponse
    Return Nothing
  End Function
  ''' <summary>
  ''' Returning Nothing from a Boolean function yields False.
  ''' </summary>
  Public Overridable Function WriteArrowHead(ByVal inAr As sArrowHead, ByRef InPoint As sPoint2D, ByRef isLeftSide As Boolean, ByRef inAngle As Double, ByVal inFmt As sDrawProperties) As Boolean
    Return Nothing
  End Function
  Public Overridable Function WriteArrowPointer(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D, ByVal inPt3 As sPoint2D, ByVal inArrow As sArrowHead, ByVal inFmt As sDrawProperties) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WritePoint2D(ByVal inObj As sPoint2D) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteLine2D(ByVal inObj As Gr2D.cLine2D) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WritePolyline2D(ByVal inObj As Gr2D.cPolyLine2D) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WritePolygon2D(ByVal inObj As Gr2D.cPolygon2D) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteTextBox2D(ByVal inObj As Gr2D.cTextBox) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteDimLine2D(ByVal inObj As Gr2D.cDimLine2D) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteRectangle(ByVal inFmt As sDrawProperties, ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteArrow(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D, ByVal inPt3 As sPoint2D, ByVal inArrow As sArrowHead) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteCircle2D(ByVal inPt As sPoint2D, ByVal inRadius As Double, ByVal inFmt As sDrawProperties) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function WriteLine3D(ByVal inObj As Gr3D.sLine3D, ByVal inDP As sDrawProperties) As FunctionResponse
    Return Nothing
  End Function
  ''' <summary>
  ''' Returning Nothing from a Double function yields 0.
  ''' </summary>
  Public Overridable Function ComputeTextScaleToFitRectangle(ByVal inText As String, ByVal inTProps As sTextProperties, inRect As cRectangle2D) As Double
    Return Nothing
  End Function
End Class
End Namespace
