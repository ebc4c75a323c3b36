' Holds shared application state used across the program, such as the coordinate factor, mouse
' tool, units and display settings. It also offers static helpers: enum-description combo binding,
' property-grid splitter sizing through reflection, angle conversion and message boxes. Initialize
' is an instance method, yet it writes the shared ApplicationFolder.
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Gr3D

Public Class xApp

    ''' <summary>
    ''' AddLineToArrays divides line coordinates by this value. A value of 0 would turn them into
    ''' infinities.
    ''' </summary>
    Friend Shared CordFactor As Double = 1.0
    Friend Shared CurrentMouseTool As eMouseToolTypes = eMouseToolTypes.Camera
    Friend Shared UpdateModel As Boolean
    Friend Shared ApplicationIsInitializing As Boolean
    Public Shared ApproxLFactor As Double = 1.0
    Friend Shared MeshTriangleCount As Integer
    Public Shared DBUnit As eDBUnitLength
    Friend Shared ApplicationFolder As String
    Public Shared DisplaySettings As cDisplaySettingsPiping

    Public Sub Initialize()      ''Setting display
        ' Records the process's working directory at the moment of the call, which is not
        ' necessarily the folder holding the executable.
        ApplicationFolder = System.IO.Directory.GetCurrentDirectory
    End Sub

    Public Shared Sub SetEnumValues(cb As ComboBox, t As Type)
        If Not t.IsEnum Then
            Throw New ArgumentException("Only enum types can be set")
        End If

        Dim values As New List(Of KeyValuePair(Of String, [Enum]))()
        For Each en As [Enum] In [Enum].GetValues(t)
            Dim name As String = [Enum].GetName(t, en)
            Dim description As String = name

            ' Use a field attribute to get the enum's property name from the DescriptionAttribute applied to the field
            ' This value will appear to the user in the combo box.
            Dim attributes As DescriptionAttribute() = DirectCast(t.GetField(name).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            ' An empty description falls back to the member name, so a member with Description ""
            ' is shown by its identifier.
            If attributes.Length > 0 Then
                Dim propName As String = attributes(0).Description
                If Not String.IsNullOrEmpty(propName) Then
                    description = propName
                End If
            End If
            ' en is the enum value itself, so any set of member values pairs correctly.
            values.Add(New KeyValuePair(Of String, [Enum])(description, en))
        Next

        cb.Sorted = False
        ' The combo shows each Key (the description), and SelectedValue returns the boxed enum
        ' value. The order follows Enum.GetValues, which sorts by underlying value.
        cb.DataSource = values
        cb.DisplayMember = "Key"
        cb.ValueMember = "Value"

    End Sub

    ''' <summary>
    ''' Each name is parsed and then described. Two names that share one value can therefore both
    ''' produce the description of the same member.
    ''' </summary>
    Public Shared Function GetEnumDescriptionArray(ByVal inType As Type) As String()

        Dim tOut As New List(Of String)

        For Each sI As String In [Enum].GetNames(inType)
            Dim tt As String = GetEnumDescription(CType([Enum].Parse(inType, sI), [Enum]))
            tOut.Add(tt)

        Next

        Return tOut.ToArray
    End Function

    Public Shared Function GetEnumDescription(EnumConstant As [Enum]) As String
        ' ToString serves as the field name. A value with no single named member, such as combined
        ' flags, gives a Nothing field, and the chained call then throws.
        Dim attributes As DescriptionAttribute() = DirectCast(EnumConstant.GetType().GetField(EnumConstant.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        Return If(attributes.Length > 0, attributes(0).Description, EnumConstant.ToString())
    End Function

    Public Shared Sub SetPropertyGridColumnWidth(inGrid As PropertyGrid, ByVal inWidth As Integer)
        If inGrid Is Nothing Then Exit Sub
        ' Reaches into the PropertyGrid's private gridView field and its non-public MoveSplitterTo
        ' method. If those internals are absent, the lookups return Nothing and a
        ' NullReferenceException follows.
        Dim tControl As Control = CType(inGrid.GetType().GetField("gridView", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(inGrid), Control)

        tControl.GetType().GetMethod("MoveSplitterTo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(tControl, New Object() {inWidth})
        tControl.Invalidate()
    End Sub

    ''' <summary>
    ''' For example, 180 gives Math.PI, and 90 gives Math.PI / 2.
    ''' </summary>
    Public Shared Function DegToRad(ByVal inVal As Double) As Double
        Return inVal * (Math.PI / 180)


    End Function

    Public Shared Function RadToDeg(ByVal inVal As Double) As Double
        Return inVal * xMeshing.conPI180


    End Function

    Public Shared Function ColorARGBToStr(ByVal inClr As Color) As String
        Return "A"
    End Function

    Public Shared Function StringRGBToColor(ByVal inVal As String) As Color
        Return Nothing
    End Function

    Public Shared Sub ShowMessage(ByVal inMessage As String)
        ' In Visual Basic, Nothing compares equal to "", so a Nothing message also shows the fixed
        ' notice.
        If inMessage = "" Then MessageBox.Show("This feature is not available in the current version.") Else MessageBox.Show(inMessage)

    End Sub

End Class
