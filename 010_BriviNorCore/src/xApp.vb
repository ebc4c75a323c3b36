' Shared application state and helpers. Initialize fills the display settings and options; the
' other members are utilities that keep no state of their own. The enum helpers turn Description
' attributes into combo box entries and text arrays. The unit functions read the database length
' and force units from the shared work units to pick scale factors. The property helpers flatten
' objects into Property/Value tables and compare them row by row. FloatTxt and FloatNoZero choose
' fixed or exponential text for a number and pass a pattern to FormatX, which maps it onto .NET
' numeric format strings.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class xApp


    Public Shared ApproxLFactor As Double = 1.0
    Friend Shared CordFactor As Double = 1.0
    Friend Shared CurrentMouseTool As eMouseToolTypes = eMouseToolTypes.Camera

    Friend Shared RigidSpringK As Double = 5000000000.0

#Region "Common Functions"

    Public Shared DBUnit As eDBUnitLength
    Public Shared DisplaySettings As DisplaySettings
    Public Shared DisplayOptions As DisplayOptions
    Friend Shared UpdateModel As Boolean
    Friend Shared ApplicationIsInitializing As Boolean
    Friend Shared MeshTriangleCount As Integer
    Friend Shared ApplicationFolder As String

    ''' <summary>
    ''' Must run before DisplaySettings or DisplayOptions are read, since both are Nothing until
    ''' here. ApplicationFolder records the working directory at the time of the call and does not
    ''' follow later changes.
    ''' </summary>
    Public Shared Sub Initialize()

        ApplicationFolder = IO.Directory.GetCurrentDirectory()
        DisplaySettings = New DisplaySettings
        With DisplaySettings
            .UsePointColors = True
            ' Each item type n is stored as bit 2^n, and Or combines the two bits, so both frame
            ' and area properties start displayed.
            .DisplayedItem = 2 ^ ZENLELIX.NAUtil.Gr3D.eViewDisplayItemTypes.FrameProperty Or 2 ^ ZENLELIX.NAUtil.Gr3D.eViewDisplayItemTypes.AreaProperty
        End With
        ' The mesh options are filled before they are attached to DisplayOptions at the end of the
        ' With block.
        Dim mo As sSAPMeshOptions
        mo = New sSAPMeshOptions
        mo.Footings = MeshForFooting.Shell
        mo.Piles = MeshForPiles.Frame
        DisplayOptions = New DisplayOptions
        With DisplayOptions
            .Extruded = True
            .Columns = System.Drawing.Color.FromArgb(184, 197, 211)
            .Footings = System.Drawing.Color.FromArgb(123, 137, 153)
            .Piles = System.Drawing.Color.FromArgb(86, 100, 117)
            .MeshOptions = mo
        End With

    End Sub

#End Region


#Region "Enum Functions"
    ''' <summary>
    ''' Binds the combo box to the enum's members in the order Enum.GetValues returns them. Each
    ''' entry shows the description, or the name if the description is missing or empty.
    ''' SelectedValue yields the typed enum value.
    ''' </summary>
    Public Shared Sub SetEnumValues(ByVal cb As ComboBox, ByVal t As System.Type)
        ' Checked first, because GetValues and GetName below need an enum type.
        If Not t.IsEnum Then Throw New ArgumentException("Only enum types can be set")

        ' Get values from numbers. If Description attribute is available, 
        ' we'll use the Description value - otherwise we'll use the enum name.
        Dim values As New List(Of KeyValuePair(Of String, [Enum]))

        ' Loop values are taken as Integer, so the enum's underlying values must fit in an
        ' Integer. Members that share a value each get an entry, and all of them show the same
        ' name from GetName.
        For Each i As Integer In System.Enum.GetValues(t)
            Dim enumName As String = System.Enum.GetName(t, i)
            Dim description As String = enumName
            ' Only the first Description attribute is used; inherited attributes are not searched.
            Dim d() = DirectCast(t.GetField(enumName).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If d.Length > 0 Then
                Dim desc As String = d(0).Description
                If Not String.IsNullOrEmpty(desc) Then
                    description = desc
                End If
            End If
            ' ToObject boxes the number back as the enum type, so the Value member compares equal
            ' to real enum values.
            values.Add(New KeyValuePair(Of String, [Enum])(description, CType(System.Enum.ToObject(t, i), [Enum])))

        Next

        ' Sorting stays off so the list keeps enum order rather than alphabetical order of the
        ' display text.
        cb.Sorted = False
        cb.DataSource = values
        cb.DisplayMember = "Key"
        cb.ValueMember = "Value"

    End Sub

    ''' <summary>
    ''' Builds one display string per member name, in the order GetNames returns, by parsing each
    ''' name back to a value and reusing GetEnumDescription.
    ''' </summary>
    Public Shared Function GetEnumDescriptionArray(ByVal inType As System.Type) As String()
        Dim inVal() As String
        Dim outVal As New List(Of String)
        Dim temp As String

        inVal = [System].Enum.GetNames(inType)

        For i = 0 To inVal.Length - 1
            temp = xApp.GetEnumDescription(System.Enum.Parse(inType, inVal(i)))
            outVal.Add(temp)
        Next


        Return outVal.ToArray

    End Function

    ''' <summary>
    ''' Returns the description attribute for the enumerator passed.
    ''' </summary>
    ''' <param name="EnumConstant"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String

        ' The field is found through ToString, so the value must equal a declared member. A
        ' combined or undeclared value has no field of that name.
        Dim da() As System.ComponentModel.DescriptionAttribute = _
            CType(EnumConstant.GetType().GetField( _
            EnumConstant.ToString()).GetCustomAttributes( _
            GetType(System.ComponentModel.DescriptionAttribute), _
            False), System.ComponentModel.DescriptionAttribute())
        If (da.Length > 0) Then
            Return da(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function

    ''' <summary>
    ''' Moves the splitter between the name and value columns by reaching a non-public field and
    ''' method of the PropertyGrid through reflection. A null grid returns quietly. If either member
    ''' is not found, the following call fails on Nothing.
    ''' </summary>
    Public Shared Sub SetPropertyGridColumnWidth(ByVal inGrid As PropertyGrid, ByVal inWidth As Integer)

        Dim gridView As Control, moveSplitterTo As System.Reflection.MethodInfo
        If inGrid Is Nothing Then Return
        gridView = DirectCast(inGrid.GetType().GetField("gridView", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(inGrid), Control)
        moveSplitterTo = gridView.GetType().GetMethod("MoveSplitterTo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        moveSplitterTo.Invoke(gridView, New [Object]() {inWidth})
        ' Repaints the inner view so the new column width shows at once.
        gridView.Invalidate()

    End Sub

#End Region


#Region "Conversions"

    ''' <summary>
    ''' Picks a scale from the database length unit: Feet 1, Inches 1/12, Meters 1, Centimeters 100,
    ''' and Millimeters reaches the last Else for 1000. Any unit not listed keeps the starting 1.0.
    ''' </summary>
    Public Shared Function GetLengthFactor() As Double

        GetLengthFactor = 1.0
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Feet, ZENLELIX.NAUtil.Common.eLengthUnitType.Inches

                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Feet Then
                    GetLengthFactor = 1.0
                Else
                    GetLengthFactor = (1 / 12)
                End If

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Millimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Meters

                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Meters Then
                    GetLengthFactor = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeters Then
                    GetLengthFactor = (100.0 / 1)
                Else
                    GetLengthFactor = 1000.0
                End If

        End Select


    End Function

    ''' <summary>
    ''' Same unit switch as GetLengthFactor but with its own table: Inches 39.37, Feet 3.28, Meters
    ''' 1, Centimeters 100, Millimeters 1000, and 1.0 for any other unit.
    ''' </summary>
    Public Shared Function GetForceLengthFactor() As Double

        GetForceLengthFactor = 1.0
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Feet, ZENLELIX.NAUtil.Common.eLengthUnitType.Inches

                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Inches Then
                    GetForceLengthFactor = (39.37)
                Else
                    GetForceLengthFactor = (3.28)
                End If

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Millimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Meters

                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Meters Then
                    GetForceLengthFactor = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeters Then
                    GetForceLengthFactor = 100.0
                Else
                    GetForceLengthFactor = 1000.0
                End If

        End Select


    End Function

    ''' <summary>
    ''' The length unit only chooses between the two tables, and the force unit then picks the
    ''' entry. Meters with Ton, for example, returns 1000. Any combination without an entry keeps
    ''' the starting 1.0.
    ''' </summary>
    Public Shared Function GetForceFactor() As Double

        GetForceFactor = 1.0

        'Default kip
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Feet, ZENLELIX.NAUtil.Common.eLengthUnitType.Inches

                Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBForceUnit

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Kg
                        GetForceFactor = 453.6032028469751

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Lb
                        GetForceFactor = 1

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Kip
                        GetForceFactor = 4.448398576512456

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Tonf
                        GetForceFactor = 1000.0444839857652
                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Ton
                        GetForceFactor = 4448.398576512455
                    Case ZENLELIX.NAUtil.Common.eForceUnitType.kN
                        GetForceFactor = 0.4536032028469751
                End Select


            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Millimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Meters

                Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBForceUnit

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Kg
                        GetForceFactor = (101.97)

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Lb
                        GetForceFactor = 0.2248

                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Kip
                        GetForceFactor = 1


                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Tonf
                        GetForceFactor = 224.81
                    Case ZENLELIX.NAUtil.Common.eForceUnitType.Ton
                        GetForceFactor = 1000
                    Case ZENLELIX.NAUtil.Common.eForceUnitType.kN
                        GetForceFactor = 0.10197


                End Select

        End Select


    End Function

    ''' <summary>
    ''' For example, 180 gives π and 90 gives π/2.
    ''' </summary>
    Public Shared Function DegToRad(ByVal inVal As Double) As Double

        Return inVal * (System.Math.PI / 180)

    End Function

    ''' <summary>
    ''' For example, π gives 180.
    ''' </summary>
    Public Shared Function RadToDeg(ByVal inVal As Double) As Double

        Return inVal * (180 / System.Math.PI)

    End Function

    Public Shared Function ColorARGBToStr(ByVal inClr As System.Drawing.Color) As String

        Return "A"

    End Function

    Public Shared Function StringRGBToColor(ByVal inVal As String) As System.Drawing.Color

        Dim outClr As System.Drawing.Color
        Return outClr

    End Function

#End Region

#Region "Convert Properties to Data"

    ''' <summary>
    ''' Gives one Property/Value table per sub-property object of the component, in list order.
    ''' </summary>
    Public Shared Function GetProperties(ByVal t1 As cBridgeComponent) As List(Of Data.DataTable)

        Return GetProperties(t1.SubPropertyObjects)

    End Function

    Public Shared Function GetProperties(ByVal t1 As List(Of cSubProperyObject)) As List(Of Data.DataTable)

        Dim outL As New List(Of Data.DataTable)

        For i = 0 To t1.Count - 1
            outL.Add(GetProperties(t1(i)))
        Next

        Return outL

    End Function

    ''' <summary>
    ''' The table comes from GetClassProperties, which reads the object's public properties.
    ''' </summary>
    Public Shared Function GetProperties(ByVal inObj1 As cSubProperyObject) As Data.DataTable

        Dim a1() = inObj1.GetType.GetProperties

        Return GetClassProperties(inObj1)

    End Function

    ''' <summary>
    ''' Produces a two-column table with one row per public property, skipping Parent, Guid and
    ''' ContainerTemp. Each remaining property is read through its getter, so it must be readable
    ''' without index arguments.
    ''' </summary>
    Public Shared Function GetClassProperties(ByVal inObject As ZENLELIX.NAUtil.Common.cBaseObject) As Data.DataTable

        Dim outDT As New Data.DataTable

        outDT.Columns.Add("Property")
        outDT.Columns.Add("Value")
        For Each p As Reflection.PropertyInfo In inObject.GetType.GetProperties
            If p.Name = "Parent" OrElse p.Name = "Guid" OrElse p.Name = "ContainerTemp" Then Continue For
            outDT.Rows.Add(p.Name, p.GetValue(inObject, Nothing))
        Next

        Return outDT

    End Function

    ''' <summary>
    ''' Compares the two components' sub-property objects by position and records differing property
    ''' names in inDiff.
    ''' </summary>
    Public Shared Function IsSame(ByVal t1 As cBridgeComponent, ByVal t2 As cBridgeComponent, ByVal inDiff As List(Of String)) As Boolean

        Return IsSame(t1.SubPropertyObjects, t2.SubPropertyObjects, inDiff)

    End Function

    ''' <summary>
    ''' Items are paired by index, so t2 needs at least as many items as t1, and its extra items are
    ''' ignored. The loop stops at the first object pair that differs, so inDiff holds names from
    ''' that pair and the ones before it.
    ''' </summary>
    Public Shared Function IsSame(ByVal t1 As List(Of cSubProperyObject), ByVal t2 As List(Of cSubProperyObject), ByVal inDiff As List(Of String)) As Boolean

        For i = 0 To t1.Count - 1
            If IsSame(t1(i), t2(i), inDiff) Then Continue For
            Return False
        Next

        Return True

    End Function

    Public Shared Function IsSame(ByVal inObj1 As cSubProperyObject, ByVal inObj2 As cSubProperyObject, ByVal inDiff As List(Of String)) As Boolean

        Dim a1() = inObj1.GetType.GetProperties
        Dim a2() = inObj2.GetType.GetProperties
        ' A differing property count returns False without adding anything to inDiff.
        If a1.Count <> a2.Count Then Return False

        Dim dt1 = GetClassProperties(inObj1)
        Dim dt2 = GetClassProperties(inObj2)

        Return IsSame(dt1, dt2, inDiff)


    End Function

    ''' <summary>
    ''' For each base row, the first compare row with the same property name is checked, and the
    ''' values are compared as text. Every differing name is added, so one call can report several.
    ''' A base row with no match, and rows only in inCompare, do not count as differences.
    ''' </summary>
    Public Shared Function IsSame(ByVal inBase As Data.DataTable, ByVal inCompare As Data.DataTable, ByVal inDiff As List(Of String)) As Boolean

        Dim isFound As Boolean

        IsSame = True

        For Each dr As Data.DataRow In inBase.Rows
            isFound = False
            For Each dr2 As Data.DataRow In inCompare.Rows
                ' After a match, the remaining compare rows are skipped, so a duplicate name is
                ' compared only once.
                If isFound Then Continue For
                If dr(0).ToString <> dr2(0).ToString Then Continue For
                If dr(1).ToString <> dr2(1).ToString Then
                    inDiff.Add(dr2(0).ToString)
                    IsSame = False
                End If
                isFound = True
            Next
        Next

        Return IsSame

    End Function


    ''' <summary>
    ''' Formats for a 12-character field with up to 6 decimals, treating any magnitude below 1e-22
    ''' as zero.
    ''' </summary>
    Public Shared Function FloatTxt(ByVal x As Double) As String

        Dim zeroTol As Double = 0.0000000000000000000001
        Dim inType As Integer = 12
        Dim specNdec As Integer = 6

        FloatTxt = Trim(FloatNoZero(zeroTol, x, inType, specNdec))

    End Function

    ''' <summary>
    ''' Picks a layout from the magnitude. With nchar 12 and NDEC 6, values from 0.1 up to about
    ''' 10^4 use fixed point with up to 6 trimmed decimals, large values use no decimals, and
    ''' nonzero values below 0.1 or above about 10^10 use exponential form. Zero uses fixed point.
    ''' </summary>
    Public Shared Function FloatNoZero(ByRef ZeroTol As Double, ByRef xx As Double,
                                       ByRef nchar As Integer, ByRef NDEC As Integer) As String
        Dim NWiz As Integer
        Dim s_leftPadBlanks As String
        Dim j As Integer
        Dim s_formatTemp As String
        Dim qMax As Double
        Dim qMin As Double
        Dim qMinCutoff As Double
        Dim ExpCutSmall As Double
        Dim qMaxCutoff As Double
        Dim Zero As Double
        Dim tstVal As String
        Dim type As Integer
        Dim s_formatInput As String
        Dim MAXNDEC As Integer
        Dim DZEXP As Integer
        Dim i As Integer
        Dim cLen As Integer

        DZEXP = 6
        MAXNDEC = 6
        Zero = xx
        If Math.Abs(Zero) < ZeroTol Then Zero = 0.0#
        qMinCutoff = 10 ^ (DZEXP - NDEC - 1)
        qMaxCutoff = (10 ^ (nchar - 2)) - 1
        qMax = qMaxCutoff / (10 ^ (NDEC + 1))
        ExpCutSmall = qMaxCutoff / 100
        ' Non-negative values get ten times the limits, one digit more, since no minus sign is
        ' printed.
        If Zero >= 0.0# Then
            qMax = qMax * 10.0#
            ExpCutSmall = ExpCutSmall * 10.0#
        End If
        type = 1
        If Math.Abs(Zero) < qMinCutoff And Math.Abs(Zero) <> 0.0# Then type = 3
        If Math.Abs(Zero) > ExpCutSmall And Math.Abs(Zero) < qMaxCutoff Then type = 2
        If Math.Abs(Zero) >= qMaxCutoff Then type = 3
        Select Case type
            Case 1
                i = NDEC
                If Math.Abs(Zero) > qMax Then
                    ' Decimals shrink as the value grows past qMax. For 123456 the ratio to
                    ' 9999.999999 is about 12.3, log10 plus 1 rounds to 2, and 4 decimals are
                    ' left.
                    i = Math.Log(Math.Abs(Zero) / qMax) / Math.Log(10) + 1
                    i = NDEC - i
                    If i < 0 Then i = 0
                End If
                s_formatTemp = "0."

                For j = 1 To i
                    s_formatTemp = s_formatTemp & "#"
                Next j
                ' For 2.5, pattern "0.######" gives F6 "2.500000", trimmed to "2.5"; zero comes
                ' out as "0.".
                tstVal = FormatX(Zero, s_formatTemp)
            Case 2
                s_formatTemp = "0."
                tstVal = FormatX(Zero, s_formatTemp)

            Case Else
                cLen = DZEXP
                ' The mantissa keeps at most nchar - 7 digits, so 12 characters give
                ' "0.00000E+00".
                If cLen > nchar - 7 Then cLen = nchar - 7
                s_formatTemp = "0."

                For i = 1 To cLen
                    s_formatTemp = s_formatTemp & "0"
                Next i
                s_formatTemp = s_formatTemp & "E+00"
                tstVal = FormatX(Zero, s_formatTemp)
        End Select
        NWiz = Len(tstVal)
        If NWiz > nchar Then
            j = nchar
            s_leftPadBlanks = ""

            For i = 1 To j

                s_leftPadBlanks = s_leftPadBlanks & "*"
            Next i

        Else
            cLen = nchar - NWiz
            s_leftPadBlanks = ""
        End If
        FloatNoZero = s_leftPadBlanks & tstVal

    End Function
    ''' <summary>
    ''' Reads the last character of the pattern. A final "." gives a whole number plus the decimal
    ''' separator. A final "#" gives that many decimals with trailing zeros removed. A final "0"
    ''' gives fixed decimals, or an exponent form when a non-zero character follows the mantissa
    ''' zeros. Any other pattern falls back to E with length minus 6 digits, or E3.
    ''' </summary>
    Public Shared Function FormatX(ByVal InValue As Double, ByVal expression As String) As String

        Dim format As String
        Dim dummy As String
        Dim zeros As Integer
        Dim length As Integer
        Dim i As Integer
        Dim j As Integer
        Dim indexLength As Integer
        Dim smallerValue As Integer

        format = ""

        dummy = ""
        zeros = 0
        length = Len(expression)
        i = 0
        indexLength = 0
        smallerValue = 6
        If (length > 0) Then
            If (Right(expression, 1) = ".") Then
                'no decimals
                format = "F0"
                ' F0 rounds to a whole number, and the current culture's separator marks it as a
                ' decimal.
                dummy = InValue.ToString(format) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Return dummy
            ElseIf (Right(expression, 1) = "#") Then
                'find the number of decimal places
                For i = length To 1 Step -1
                    If (Mid(expression, i, 1) = "#") Then
                        zeros = zeros + 1
                    Else
                        'no more decimals (i is the index of the decimal character)
                        format = "F" & zeros
                        dummy = InValue.ToString(format)
                        If (zeros > 0) Then
                            indexLength = Len(Trim(dummy))
                            zeros = 0
                            For j = indexLength To 1 Step -1
                                If (Mid(dummy, j, 1) = "0") Then
                                    zeros = zeros + 1
                                Else
                                    Exit For
                                End If
                            Next
                            ' Only trailing zeros are cut, so "12.5000" becomes "12.5" and "3.000"
                            ' becomes "3.".
                            If (zeros > 0) Then dummy = Left(dummy, indexLength - zeros)
                        Else
                            dummy = dummy & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                        End If
                        Return dummy
                    End If
                Next
            ElseIf (Right(expression, 1) = "0") Then
                'find the number of decimal places
                For i = length To 1 Step -1
                    If (Mid(expression, i, 1) = "0") Then
                        zeros = zeros + 1
                    ElseIf (Mid(expression, i, 1) = ".") Then
                        'no more decimals (i is the index of the decimal character)
                        format = "F" & zeros
                        dummy = InValue.ToString(format)
                        If (zeros > 0) Then
                            indexLength = Len(Trim(dummy))
                            zeros = 0
                            For j = indexLength To 1 Step -1
                                If (Mid(dummy, j, 1) = "0") Then
                                    zeros = zeros + 1
                                Else
                                    Exit For
                                End If
                            Next
                            If (zeros > 0) Then dummy = Left(dummy, indexLength - zeros)
                        Else
                            dummy = dummy & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                        End If
                        Return dummy
                    Else
                        'look for exponent specified in format (just use the first one found)
                        zeros = 0
                        ' The digits between the "." and the non-zero character set the exponent
                        ' precision. For "0.00000E+00" that gives E5.
                        For j = (i - 1) To 1 Step -1
                            If (Mid(expression, j, 1) = "0") Then
                                zeros = zeros + 1
                            ElseIf (Mid(expression, j, 1) = ".") Then
                                format = "E" & zeros
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If
        End If
        'If format is still not determined (normally happens with fixed point
        'or standard expon formats) find out if exponential or fixed point is
        'needed
        If format = "" Then
            zeros = length - 6
            If zeros > smallerValue Then
                format = "E" & zeros
            Else
                format = "E3"
            End If
        End If
        dummy = InValue.ToString(format)
        'NOTE: all rules for exponents take out the zero on the left of the E
        'EXAMPLE:  1.00000E+03
        'if the value has precision more than 5 decimal places
        'a simple catch for this is to assume some sort of aberrant value and
        'print exponentially.  Another way to do it would be to check for the
        'zero after the E but this seems to be a reasonable assumption for a
        'maximum allowable precision of 5 and could prevent the unecessary
        'truncation of a zero when you really want it NOT truncated.
        indexLength = Len(Trim(dummy))
        ' For example, E5 on 0.05 gives "5.00000E-002", and removing the third character from the
        ' end gives "5.00000E-02".
        If Mid(dummy, indexLength - 2, 1) = "0" Then
            dummy = Left(dummy, indexLength - 3) & Right(dummy, 2)
        End If

        Return dummy

    End Function


    ''' <summary>
    ''' An empty message, which in VB also includes Nothing, shows the fixed notice instead.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal inMessage As String)

        If inMessage = "" Then
            MessageBox.Show("This feature is not available in the current version.")
            Exit Sub
        End If
        MessageBox.Show(inMessage)


    End Sub

#End Region


End Class
