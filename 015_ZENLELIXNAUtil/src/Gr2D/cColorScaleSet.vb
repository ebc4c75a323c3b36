' Builds an indexed palette of RGB entries and maps into it by position, by reference ID or by
' numeric value. The palette is either a spectrum generated by InitializeFullRange or up to seven
' fixed colours for a short ID list. Entries live in myColors from index 1 upward and index 0 is
' never filled, so the array's upper bound is the colour count. Value lookups only work after
' SetScaleRange has spread reference values across the entries, and that call can shrink the
' palette to one colour.
Imports System.Drawing

Namespace Gr2D
Public Class cColorScaleSet
  Public UnitType As ZENLELIX.ZenvoTia.cDisplayUnit.eType   'Base type of units for this color scale
  Public Contourer As New cColoContours 'optional contourer set with this as colors
  ''' <summary>
  ''' Set only by SetScaleRange; both stay zero until it is called.
  ''' </summary>
  Private mMinVal As Double
  Private mMaxVal As Double

  ''' <summary>
  ''' One palette entry: its colour plus the value, ID and caption used to look it up.
  ''' </summary>
  Private Structure sColorRGB
    Public R As Integer
    Public G As Integer
    Public B As Integer
    Public RefVal As Double 'reference value for interpolation
    Public RefID As String 'reference ID for interpolation (may not be necessary but good for testing)
    Public RefCaption As String 'reference caption for interpolation (may not be necessary but good for testing)
    ''' <summary>
    ''' Caption defaults to the ID; RefVal stays 0 until SetScaleRange assigns it.
    ''' </summary>
    Public Sub New(ByVal inClr As System.Drawing.Color, ByVal inID As String)
      R = inClr.R
      G = inClr.G
      B = inClr.B
      RefID = inID
      RefCaption = inID
    End Sub
    Public Sub New(ByVal inClr As System.Drawing.Color, ByVal inID As String, ByVal inCaption As String)
      R = inClr.R
      G = inClr.G
      B = inClr.B
      RefID = inID
      RefCaption = inCaption
    End Sub
    ''' <summary>
    ''' Alpha is 255 (opaque); FromArgb throws if a channel lies outside 0 to 255.
    ''' </summary>
    Public Function GetColor() As System.Drawing.Color
      GetColor = System.Drawing.Color.FromArgb(R, G, B)
    End Function
  End Structure

  ''' <summary>
  ''' Slot 0 is left empty; entries run from 1 to the upper bound.
  ''' </summary>
  Private myColors() As sColorRGB

  ''' <summary>
  ''' Generates a spectrum of 7 + 8 * inColorSteps colours with no IDs or reference values yet.
  ''' </summary>
  Public Sub New(ByVal inColorSteps As Integer)
    InitializeFullRange(inColorSteps)
    UnitType = ZenvoTia.cDisplayUnit.eType.[NONE]
  End Sub
  Public Sub New(ByVal inIDList As cColorScaleSetItems)
    Dim mymaxsizenew As Integer = inIDList.Count ' the new max size
    Dim mydeltasize As Integer = 0 'variable for page 1 fill
    ' Eight or more IDs get the generated spectrum, sized by one step plus one more per further
    ' eight IDs, rounded by CInt. For example, 16 IDs give 1 + CInt(1) = 2 steps and 23 colours,
    ' and the first 16 of those take the IDs in the dictionary's enumeration order.
    If mymaxsizenew > 7 Then
      mydeltasize = 1 + CInt((mymaxsizenew - 8) / 8) ' 1 [purple] since there are at least 8 AND add one for every 8 adding to the full set
      InitializeFullRange(mydeltasize)
      SetReferenceIDs(inIDList)
    Else
      ' Seven or fewer IDs get one fixed colour each, in slots 1 to Count; with zero IDs the
      ' palette is empty and Count returns 0.
      ReDim myColors(mymaxsizenew)
      If mymaxsizenew > 0 Then
        myColors(1) = New sColorRGB(Color.MediumSlateBlue, inIDList.Values(0).ID, inIDList.Values(0).Caption)
      End If
      If mymaxsizenew > 1 Then
        myColors(2) = New sColorRGB(Color.MediumTurquoise, inIDList.Values(1).ID, inIDList.Values(1).Caption)
      End If
      If mymaxsizenew > 2 Then
        myColors(3) = New sColorRGB(Color.MediumVioletRed, inIDList.Values(2).ID, inIDList.Values(2).Caption)
      End If
      If mymaxsizenew > 3 Then
        myColors(4) = New sColorRGB(Color.MediumOrchid, inIDList.Values(3).ID, inIDList.Values(3).Caption)
      End If
      If mymaxsizenew > 4 Then
        myColors(5) = New sColorRGB(Color.MediumBlue, inIDList.Values(4).ID, inIDList.Values(4).Caption)
      End If
      If mymaxsizenew > 5 Then
        myColors(6) = New sColorRGB(Color.MediumSpringGreen, inIDList.Values(5).ID, inIDList.Values(5).Caption)
      End If
      If mymaxsizenew > 6 Then
        myColors(7) = New sColorRGB(Color.MediumAquamarine, inIDList.Values(6).ID, inIDList.Values(6).Caption)
      End If
    End If
    UnitType = ZenvoTia.cDisplayUnit.eType.[NONE]
  End Sub
  ''' <summary>
  ''' Fills slots 1 to 7+8n with seven fixed anchors and interpolated steps between them: n steps
  ''' between most neighbours, and 2n between orange and yellow and between cyan and blue. The run
  ''' is purple, magenta to red, orange, yellow, green, cyan, blue, dark blue. For n = 1 this gives
  ''' (200,0,200), (255,0,128), red, (255,64,0), (255,127,0), (255,169,0), (255,211,0), yellow,
  ''' (128,255,0), green, (0,255,128), cyan, (0,170,255), (0,85,255), (0,0,187): 15 colours, with
  ''' halves such as 127.5 rounded to even by CInt.
  ''' </summary>
  Private Sub InitializeFullRange(ByVal inColorSteps As Integer)
    Dim i As Integer
    Dim nc As Integer = 4  'initialize for initial color choices 
    Dim n1 As Integer = inColorSteps
    Dim n2 As Integer = inColorSteps * 2 'for the zero to yellow/zero to red part
    ' This upper bound equals the number of slots filled below, so i ends exactly on it.
    Dim MyNv As Integer = 7 + 8 * n1 'offset for same for each group when adding groups
    Dim cn(MyNv) As sColorRGB

    'Light Purple
    'purple Set
    i = 1
    cn(i).R = 200
    cn(i).G = 0
    cn(i).B = 200
    i += 1
    ' Each step k of n moves the channel k/(n+1) of the way, so neither end anchor is repeated.
    For nc = 1 To n1
      cn(i).R = 255
      cn(i).G = 0
      cn(i).B = CInt(255 - (255 * nc) / (n1 + 1))
      i += 1
    Next nc
    Dim col As Integer = 0
    cn(i).R = 255
    cn(i).G = 0
    cn(i).B = col
    i += 1
    For nc = 1 To n1
      cn(i).R = 255
      cn(i).G = CInt(0 + (127 * nc) / (n1 + 1))
      cn(i).B = 0
      i += 1
    Next nc
    cn(i).R = 255
    cn(i).G = 127
    cn(i).B = 0
    i += 1
    For nc = 1 To n2
      cn(i).R = 255
      cn(i).G = CInt(127 + (126 * nc) / (n2 + 1))
      cn(i).B = 0
      i += 1
    Next nc
    'red to yellow
    cn(i).R = 255
    cn(i).G = 255
    cn(i).B = col
    i += 1
    'Second to green
    For nc = 1 To n1
      cn(i).R = CInt(255 - (255 * nc) / (n1 + 1))
      cn(i).G = 255
      cn(i).B = 0
      i += 1
    Next
    'Next Green & Green to blue 0 to 227 + 28
    cn(i).R = 0
    cn(i).G = 255
    cn(i).B = 0
    i += 1
    For nc = 1 To n1
      cn(i).R = 0
      cn(i).G = 255
      cn(i).B = CInt(0 + (255 * nc) / (n1 + 1))
      i += 1
    Next nc
    cn(i).R = 0
    cn(i).G = 255
    cn(i).B = 255
    i += 1
    'blue to green
    For nc = 1 To n2
      cn(i).R = 0
      cn(i).G = CInt(255 - (255 * nc) / (n2 + 1))
      cn(i).B = 255
      i += 1
    Next nc
    'blue to purple
    cn(i).R = 0
    cn(i).G = 0
    cn(i).B = 187
    myColors = cn
  End Sub

  ''' <summary>
  ''' Uses the upper bound rather than the length because slot 0 is unused.
  ''' </summary>
  Public Function Count() As Integer
    Return myColors.GetUpperBound(0)
  End Function
  ''' <summary>
  ''' Divides the range into Count equal bands and stores each band's lower edge as RefVal, so the
  ''' max itself is never a reference value; for example, 0 to 10 over 5 colours gives 0, 2, 4, 6,
  ''' 8. A range narrower than 0.0001 first cuts the palette to its first colour, so every value
  ''' then maps to that colour.
  ''' </summary>
  Public Sub SetScaleRange(ByVal inMinVal As Double, ByVal inMaxVal As Double)
    Dim N As Integer
    Dim MyDV As Double
    Dim i As Integer

    If Math.Abs(inMinVal - inMaxVal) < 0.0001 Then
      ReDim Preserve myColors(1)
    End If
    N = Count()
    MyDV = (inMaxVal - inMinVal) / (N)
    For i = 1 To N
      myColors(i).RefVal = inMinVal + (i - 1) * MyDV
    Next
    mMinVal = inMinVal
    mMaxVal = inMaxVal
  End Sub
  ''' <summary>
  ''' Copies IDs and captions onto the slots in order, up to the shorter of palette and list; any
  ''' remaining slots keep their previous IDs.
  ''' </summary>
  Public Sub SetReferenceIDs(ByVal inList As cColorScaleSetItems)
    Dim NItems As Integer
    Dim N As Integer
    Dim i As Integer

    N = Count()
    NItems = inList.Count
    For i = 1 To Math.Min(N, NItems)
      myColors(i).RefID = inList.Values(i - 1).ID
      myColors(i).RefCaption = inList.Values(i - 1).Caption
    Next
  End Sub
  ''' <summary>
  ''' An out-of-range index returns the default Color (Color.Empty).
  ''' </summary>
  Public Function GetColor(ByVal inIndex As Integer) As System.Drawing.Color
    Dim Nc As Integer
    Dim myC As System.Drawing.Color

    Nc = Count()
    If (inIndex >= 1 And inIndex <= Nc) Then
      myC = myColors(inIndex).GetColor()
    End If
    Return myC
  End Function
  ''' <summary>
  ''' Returns the colour of the first slot whose RefID matches exactly; an unmatched ID gets
  ''' LightGray.
  ''' </summary>
  Public Function GetColor(ByVal inID As String) As System.Drawing.Color
    Dim Nc As Integer
    Dim i As Integer
    Dim myC As System.Drawing.Color

    Nc = Count()
    For i = 1 To Nc
      If myColors(i).RefID = inID Then
        myC = myColors(i).GetColor()
        GoTo GotIt
      End If
    Next
    myC = System.Drawing.Color.LightGray
GotIt:
    Return myC
  End Function
  Public Function GetColor(ByVal inValue As Double) As System.Drawing.Color
    Dim Nc As Integer
    Dim i As Integer
    Dim myC As System.Drawing.Color

    Nc = Count()
    ' Needs at least one colour. A value inside the range takes the colour of the band it lies in,
    ' the one before the first reference value above it. For example, with 0, 2, 4, 6, 8 the value
    ' 3 gives the second colour.
    If inValue <= myColors(1).RefVal Then
      myC = myColors(1).GetColor()
    ElseIf inValue >= myColors(Nc).RefVal Then
      myC = myColors(Nc).GetColor()
    Else
      For i = 1 To Nc - 1
        If myColors(i + 1).RefVal > inValue Then
          myC = myColors(i).GetColor()
          Exit For
        End If
      Next
    End If
    Return myC
  End Function
  ''' <summary>
  ''' Uses the same banding as GetColor(Double) but returns the slot number instead; with reference
  ''' values 0, 2, 4, 6, 8, a value of 9 gives 5 and -1 gives 1. Needs at least one colour.
  ''' </summary>
  Public Function GetColorIndex(ByVal inValue As Double) As Integer
    Dim Nc As Integer
    Dim i As Integer
    Dim cI As Integer

    Nc = Count()
    If inValue <= myColors(1).RefVal Then
      cI = 1
    ElseIf inValue >= myColors(Nc).RefVal Then
      cI = Nc
    Else
      For i = 1 To Nc - 1
        If myColors(i + 1).RefVal > inValue Then
          cI = i
          Exit For
        End If
      Next
    End If
    Return cI
  End Function
  ''' <summary>
  ''' An out-of-range index returns 0.
  ''' </summary>
  Public Function GetRefValue(ByVal inIndex As Integer) As Double
    Dim Nc As Integer
    Dim d As Double

    Nc = Count()
    If inIndex >= 1 And inIndex <= Nc Then
      d = myColors(inIndex).RefVal
    End If
    Return d
  End Function
  ''' <summary>
  ''' An out-of-range index returns an empty string, as in GetRefCaption.
  ''' </summary>
  Public Function GetRefID(ByVal inIndex As Integer) As String
    Dim Nc As Integer
    Dim d As String

    Nc = Count()
    If inIndex >= 1 And inIndex <= Nc Then
      d = myColors(inIndex).RefID
    Else
      d = ""
    End If
    Return d
  End Function
  Public Function GetRefCaption(ByVal inIndex As Integer) As String
    Dim Nc As Integer
    Dim d As String

    Nc = Count()
    If inIndex >= 1 And inIndex <= Nc Then
      d = myColors(inIndex).RefCaption
    Else
      d = ""
    End If
    Return d
  End Function
  Public Function GetMaxVal() As Double
    Return mMaxVal
  End Function
  Public Function GetMinVal() As Double
    Return mMinVal
  End Function
  ''' <summary>
  ''' Divides the range by one less than the colour count; 0 to 10 with 5 colours gives 2.5.
  ''' </summary>
  Public Function GetValueIncrement() As Double
    Return (mMaxVal - mMinVal) / (Count() - 1)
  End Function
End Class
End Namespace
