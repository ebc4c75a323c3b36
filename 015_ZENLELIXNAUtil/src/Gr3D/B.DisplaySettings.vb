' Holds the display state of one 3D view: view and result modes, visibility flags, mesh
' preferences, symbol sizes and a colour-scale caption, mostly as public fields that callers set
' directly. The constructor fills defaults through InititializeDefaults, and symbol sizes there
' depend on the database length unit. Two persistence paths exist: ReadSelf/WriteSelf over a
' versioned IStreamRead/IStreamWrite, and ReadFrom/WriteTo over the XML reader and writer, where
' only the XML path also carries the per-type display array. SetMeshPref swaps MeshPrefs for a
' preset, and ReSetMeshPref puts back the object held in myMeshPrefBackup, which both persistence
' paths save alongside MeshPrefs.
Option Strict Off

Imports System.IO
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.Compat
Imports ZENLELIX.ZenvoTia.Compat
Imports ZENLELIX.NAUtil.Gr2D
Imports logger = ZENLELIX.ZenvoTia.debug.Logger

Namespace Gr3D
''' <summary>
''' Derived classes can replace InititializeDefaults, the GetObjectDisplayProps overloads and
''' ColorScaleCaption; the other members are shared by every view type.
''' </summary>
Public Class cDisplaySettings
    Inherits ZENLELIX.NAUtil.Common.cObject

    ''' <summary>
    ''' Neither persistence path in this class reads or writes WindowIndex, and it is not set here,
    ''' so it starts at 0 for every new instance.
    ''' </summary>
    Public WindowIndex As Int32
    Public ModelViewType As eModelViewTypes
    Public ResultDisplayType As eResultDisplayTypes
    Public DisplayedItem As eViewDisplayItemTypes
    Public SelectionOption As ViewSelectionOptions
    Public VisibleEnities As cViewItemsShowHide

    Public MeshPrefs As cMeshPreferences
    Public Results As cResultDisplaySettings
    Public UseDevelopedCords As Boolean
    Public UsePointColors As Boolean
    Public UseDXMesh As Boolean ' True or False for Mesh and Fram image setting
    Public ShowColorScale As Boolean
    Public ShowHighlights As Boolean
    ''' <summary>
    ''' Backing store for ColorScaleCaption; both persistence paths reach it only through that
    ''' property.
    ''' </summary>
    Private mCaption As String
    Public AutoAssignBend As Boolean
    Public AutoAssignReducer As Boolean

    Public Sizes As sDispObjSizes

    ''' <summary>
    ''' ShowAxis, ShowHRebars, ShowPipes, ShowFrames, ShowLinks and ContuorComp get no value in
    ''' InititializeDefaults, so they start False until loaded or set by a caller.
    ''' </summary>
    Public ShowConcrete As Boolean
    Public ShowAxis As Boolean
    Public ShowHRebars As Boolean
    Public ShowVRebars As Boolean
    Public ShowHoopBars As Boolean
    Public ShowGround As Boolean
    Public ShowMultiWidows As Boolean
    Public ShowPipes As Boolean
    Public ShowFrames As Boolean
    Public ShowLinks As Boolean
    Public ContuorComp As Boolean
    Public UserMeshLevel As eMeshLevelUserOptions
    ''' <summary>
    ''' Set in the constructor and not touched by either persistence path, so a loaded instance
    ''' keeps 3 unless a caller changes it.
    ''' </summary>
    Public RestraintSymbolScale As Double ' = 3

    ''' <summary>
    ''' Sized to 26 empty slots in InititializeDefaults; only ReadFrom and WriteTo carry it, so the
    ''' ReadSelf/WriteSelf path drops whatever it holds.
    ''' </summary>
    Private myObjTypeSettings() As cObjDisplayOpt
    ''' <summary>
    ''' The MeshPrefs object that ReSetMeshPref restores; SetMeshPref never assigns it, so it keeps
    ''' the default or loaded preferences.
    ''' </summary>
    Private myMeshPrefBackup As cMeshPreferences

    ''' <summary>
    ''' ReadSelf accepts stored versions from 1 up to this value; any other version throws
    ''' Structure_UnknownVersion.
    ''' </summary>
    Private Const s_ClassVersion As Int32 = 1


    Public Sub New()

        ' Assigned here rather than in InititializeDefaults, so calling or overriding
        ' InititializeDefaults later does not reset it.
        RestraintSymbolScale = 3

        InititializeDefaults()


    End Sub
    ''' <summary>
    ''' Runs from the base constructor, so an override executes before the derived class's own
    ''' constructor code.
    ''' </summary>
    Public Overridable Sub InititializeDefaults()

        ' Overwritten further down with ObjectType, which is the value a new instance ends up
        ' with.
        DisplayedItem = eViewDisplayItemTypes.None
        SelectionOption = ViewSelectionOptions.All
        ModelViewType = eModelViewTypes.Rendered
        ResultDisplayType = eResultDisplayTypes.None
        'Changes required for New Changes with Mesh
        MeshPrefs = New cMeshPreferences(0.0)
        ' Default preferences are built with 0.0 and triangle elements; no mesh level is assigned
        ' here, unlike in SetMeshPref.
        MeshPrefs.MeshEtityType = eMeshEnitityTypes.Triangles
        ' From here until SetMeshPref or ReadSelf assigns a new object, MeshPrefs and myMeshPrefBackup refer
        ' to the same object. ReSetMeshPref therefore brings back this default.
        myMeshPrefBackup = MeshPrefs
        UseDevelopedCords = False
        UsePointColors = True
        UseDXMesh = True
        VisibleEnities = New cViewItemsShowHide
        Results = New cResultDisplaySettings
        DisplayedItem = eViewDisplayItemTypes.ObjectType
        ShowColorScale = False
        AutoAssignBend = True
        AutoAssignReducer = True
        ShowMultiWidows = False
        ShowConcrete = True
        ShowVRebars = False
        ShowHoopBars = False
        ShowGround = True

        UserMeshLevel = eMeshLevelUserOptions.Auto

        ' Metres and feet get small sizes and all other units get values 25 times larger, for
        ' example AxisLength 12 against 300 and PointSymbSize 1 against 25; SlectedPipeDiaFactor
        ' is 1 either way.
        Select Case xApp.DBLengthUnit
            Case eLengthUnitType.Meter, eLengthUnitType.Foot
                With Sizes
                    .ShrinkOffset = 3
                    .AxisLength = 12
                    .PointSymbSize = 1
                    .PointTextOffset = 3
                    .SegmentTextOffset = 3
                    .SlectedPipeDiaFactor = 1
                End With


            Case Else
                With Sizes
                    .ShrinkOffset = 75
                    .AxisLength = 300
                    .PointSymbSize = 25
                    .PointTextOffset = 75
                    .SegmentTextOffset = 75
                    .SlectedPipeDiaFactor = 1
                End With

        End Select

        ' Upper bound 25 gives indexes 0 to 25, all Nothing until ReadFrom fills the array.
        ReDim myObjTypeSettings(25)

        Dim Clr As Color = System.Drawing.Color.SteelBlue
        Dim DarkClr As Color = System.Drawing.Color.FromArgb(255, 85, 150, 210)


    End Sub


    ''' <summary>reads this object from a disk file.</summary>
    ''' <remarks>reads this object from a disk file. It requests that the 
    ''' associated objects read themselves. These include the 
    ''' cIViewItmsSHowHide, cMeshPrefrences, cResultsDisplaySettings, 
    ''' and sDispObjSizes. This assumes that the stream is open before 
    ''' proceeding. Method calls additional methods that requests that 
    ''' the associated objects read themselves. include cIViewItmsSHowHide, 
    ''' cMeshPrefrences, cResultsDisplaySettings, and sDispObjSizes
    ''' </remarks>
    Public Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)

        ' Checked before any read so a missing stream fails with a typed cException instead of a
        ' null reference.
        If stream Is Nothing Then
            Throw New cException(cException.eType.Structure_OpenStreamRequired)
        End If

        With stream 'make sure that the stream is open before proceeding

            ' Consumes the start entry that WriteSelf writes with the runtime type name.
            .ReadStart() 'read this object's instance string

            Dim lClassVersion As Int32
            Dim tempString As String

            .Read("s_ClassVersion", lClassVersion)

            ' With s_ClassVersion at 1, a stored 0, a negative value or 2 throws here, and only 1
            ' goes on to the read branch.
            If lClassVersion <= 0 OrElse lClassVersion > s_ClassVersion Then : Throw New cException(cException.eType.Structure_UnknownVersion)
            ElseIf lClassVersion <= 1 Then

                tempString = ""

                ' Nested objects and fields are read in the same order WriteSelf writes them, item
                ' for item; adding a field means changing both methods together.
                VisibleEnities.ReadSelf(stream)
                MeshPrefs.ReadSelf(stream)
                Results.ReadSelf(stream)
                Sizes.ReadSelf(stream)
                ' If the backup still shares the MeshPrefs object, reading into it would overwrite
                ' the preferences just read, so a separate object is made first.
                If myMeshPrefBackup Is MeshPrefs Then myMeshPrefBackup = New cMeshPreferences(0.0)
                myMeshPrefBackup.ReadSelf(stream)

                .Read("ModelViewType", tempString)
                ' Enums are stored as names; an unknown name makes TryParse set the field to the
                ' enum's zero value instead of throwing.
                System.Enum.TryParse(Of eModelViewTypes)(tempString, ModelViewType)
                .Read("ResultDisplayType", tempString)
                System.Enum.TryParse(Of eResultDisplayTypes)(tempString, ResultDisplayType)
                .Read("DisplayedItem", tempString)
                System.Enum.TryParse(Of eViewDisplayItemTypes)(tempString, DisplayedItem)
                .Read("SelectionOption", tempString)
                System.Enum.TryParse(Of ViewSelectionOptions)(tempString, SelectionOption)

                .Read("UseDevelopedCords", UseDevelopedCords)
                .Read("UsePointColors", UsePointColors)
                .Read("UseDXMesh", UseDXMesh)
                .Read("ShowColorScale", ShowColorScale)
                ' Passing the property by reference makes Visual Basic write the value back
                ' through the setter, so an override of ColorScaleCaption sees it.
                .Read("ColorScaleCaption", ColorScaleCaption)
                .Read("AutoAssignBend", AutoAssignBend)
                .Read("AutoAssignReducer", AutoAssignReducer)


                .Read("ShowConcrete", ShowConcrete)
                .Read("ShowAxis", ShowAxis)
                .Read("ShowHRebars", ShowHRebars)
                .Read("ShowVRebars", ShowVRebars)
                .Read("ShowHoopBars", ShowHoopBars)
                .Read("ShowGround", ShowGround)
                .Read("ShowMultiWidows", ShowMultiWidows)
                .Read("ShowPipes", ShowPipes)
                .Read("ShowFrames", ShowFrames)
                .Read("ShowLinks", ShowLinks)
                .Read("ContuorComp", ContuorComp)

            Else
                Throw New cException(cException.eType.Structure_UnknownVersion)
            End If

            .ReadEnd() 'end reading this object

        End With

    End Sub

    ''' <summary>
    ''' Writes a start entry and the class version, then the same sequence ReadSelf expects; a
    ''' missing stream throws the same exception as on reading.
    ''' </summary>
    Public Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)

        If stream Is Nothing Then
            Throw New cException(cException.eType.Structure_OpenStreamRequired)
        End If

        ' GetType gives the runtime type, so a derived instance writes its own class name here.
        stream.WriteStart(Me.GetType.ToString) 'write this object
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            'write the contents of this object

            VisibleEnities.WriteSelf(stream)
            MeshPrefs.WriteSelf(stream)
            Results.WriteSelf(stream)
            Sizes.WriteSelf(stream)

            ' Written even when it is the same object as MeshPrefs, so the stream holds two copies
            ' and ReadSelf loads them as two separate objects.
            myMeshPrefBackup.WriteSelf(stream)
            ' ToString stores the member name, which ReadSelf parses back; renaming an enum member
            ' makes old data fall back to the zero value.
            stream.Write("ModelViewType", ModelViewType.ToString)
            stream.Write("ResultDisplayType", ResultDisplayType.ToString)
            stream.Write("DisplayedItem", DisplayedItem.ToString)
            stream.Write("SelectionOption", SelectionOption.ToString)


            stream.Write("UseDevelopedCords", UseDevelopedCords)
            stream.Write("UsePointColors", UsePointColors)
            stream.Write("UseDXMesh", UseDXMesh)
            stream.Write("ShowColorScale", ShowColorScale)
            stream.Write("ColorScaleCaption", ColorScaleCaption)
            stream.Write("AutoAssignBend", AutoAssignBend)
            stream.Write("AutoAssignReducer", AutoAssignReducer)

            stream.Write("ShowConcrete", ShowConcrete)
            stream.Write("ShowAxis", ShowAxis)
            stream.Write("ShowHRebars", ShowHRebars)
            stream.Write("ShowVRebars", ShowVRebars)
            stream.Write("ShowHoopBars", ShowHoopBars)
            stream.Write("ShowGround", ShowGround)
            stream.Write("ShowMultiWidows", ShowMultiWidows)
            stream.Write("ShowPipes", ShowPipes)
            stream.Write("ShowFrames", ShowFrames)
            stream.Write("ShowLinks", ShowLinks)
            stream.Write("ContuorComp", ContuorComp)

            ' Closes the entry opened by WriteStart.
            .WriteEnd()

        End With

    End Sub

    ''' <summary>reads this object from a disk file.</summary>
    ''' <remarks>reads this object from a disk file. It requests that the 
    ''' associated objects read themselves. These include the 
    ''' cIViewItmsSHowHide, cMeshPrefrences, cResultsDisplaySettings, 
    ''' and sDispObjSizes. This assumes that the stream is open before 
    ''' proceeding. Method calls additional methods that requests that 
    ''' the associated objects read themselves. include cIViewItmsSHowHide, 
    ''' cMeshPrefrences, cResultsDisplaySettings, and sDispObjSizes
    ''' </remarks>
    Public Overrides Function ReadFrom(ByVal stream As ZENLELIX.NAUtil.Common.cXMLrw.Reader) As Boolean

        ' Values are looked up by element name, not by a version number as in ReadSelf; the keys
        ' here must match the ones in WriteTo.
        stream.Read(Of cViewItemsShowHide)("VisibleEnities", VisibleEnities)
        stream.Read(Of cMeshPreferences)("MeshPrefs", MeshPrefs)
        stream.Read(Of cResultDisplaySettings)("Results", Results)

        With stream
            ' Sizes gets its own "Sizes" element through ReadSizes, matching WriteSizes.
            ReadSizes(stream)
            .Read(Of cMeshPreferences)("myMeshPrefBackup", myMeshPrefBackup)
            ' Only this XML path restores the per-type display array.
            .Read(Of cObjDisplayOpt())("ObjTypeSettings", myObjTypeSettings)
            .Read(Of eModelViewTypes)("ModelViewType", ModelViewType)
            .Read(Of eResultDisplayTypes)("ResultDisplayType", ResultDisplayType)
            .Read(Of eViewDisplayItemTypes)("DisplayedItem", DisplayedItem)
            .Read(Of ViewSelectionOptions)("SelectionOption", SelectionOption)

            .Read("UseDevelopedCords", UseDevelopedCords)
            .Read("UsePointColors", UsePointColors)
            .Read("UseDXMesh", UseDXMesh)
            .Read("ShowColorScale", ShowColorScale)
            .Read("ColorScaleCaption", ColorScaleCaption)
            .Read("AutoAssignBend", AutoAssignBend)
            .Read("AutoAssignReducer", AutoAssignReducer)


            .Read("ShowConcrete", ShowConcrete)
            .Read("ShowAxis", ShowAxis)
            .Read("ShowHRebars", ShowHRebars)
            .Read("ShowVRebars", ShowVRebars)
            .Read("ShowHoopBars", ShowHoopBars)
            .Read("ShowGround", ShowGround)
            .Read("ShowMultiWidows", ShowMultiWidows)
            .Read("ShowPipes", ShowPipes)
            .Read("ShowFrames", ShowFrames)
            .Read("ShowLinks", ShowLinks)
            .Read("ContuorComp", ContuorComp)
        End With

    End Function

    ''' <summary>
    ''' Writes the same names in the same order that ReadFrom reads them.
    ''' </summary>
    Public Overrides Function WriteTo(ByVal stream As ZENLELIX.NAUtil.Common.cXMLrw.Writer) As Boolean
        stream.Write(Of cViewItemsShowHide)("VisibleEnities", VisibleEnities)
        stream.Write(Of cMeshPreferences)("MeshPrefs", MeshPrefs)
        stream.Write(Of cResultDisplaySettings)("Results", Results)

        With stream
            WriteSizes(stream)
            .Write(Of cMeshPreferences)("myMeshPrefBackup", myMeshPrefBackup)
            .Write(Of cObjDisplayOpt())("ObjTypeSettings", myObjTypeSettings)
            .Write(Of eModelViewTypes)("ModelViewType", ModelViewType)
            .Write(Of eResultDisplayTypes)("ResultDisplayType", ResultDisplayType)
            .Write(Of eViewDisplayItemTypes)("DisplayedItem", DisplayedItem)
            .Write(Of ViewSelectionOptions)("SelectionOption", SelectionOption)


            .Write("UseDevelopedCords", UseDevelopedCords)
            .Write("UsePointColors", UsePointColors)
            .Write("UseDXMesh", UseDXMesh)
            .Write("ShowColorScale", ShowColorScale)
            .Write("ColorScaleCaption", ColorScaleCaption)
            .Write("AutoAssignBend", AutoAssignBend)
            .Write("AutoAssignReducer", AutoAssignReducer)

            .Write("ShowConcrete", ShowConcrete)
            .Write("ShowAxis", ShowAxis)
            .Write("ShowHRebars", ShowHRebars)
            .Write("ShowVRebars", ShowVRebars)
            .Write("ShowHoopBars", ShowHoopBars)
            .Write("ShowGround", ShowGround)
            .Write("ShowMultiWidows", ShowMultiWidows)
            .Write("ShowPipes", ShowPipes)
            .Write("ShowFrames", ShowFrames)
            .Write("ShowLinks", ShowLinks)
            .Write("ContuorComp", ContuorComp)
        End With

    End Function

    ''' <summary>
    ''' Opens the "Sizes" element, lets the structure read its own fields, then closes the element
    ''' so the next read starts after it.
    ''' </summary>
    Private Sub ReadSizes(ByVal stream As Common.cXMLrw.Reader)

        stream.ReadStart("Sizes")

        With stream
            Sizes.ReadFrom(stream)
            .ReadEnd()
        End With

    End Sub

    ''' <summary>
    ''' Counterpart of ReadSizes; it wraps the structure's output in a "Sizes" element.
    ''' </summary>
    Private Sub WriteSizes(ByVal stream As Common.cXMLrw.Writer)

        stream.WriteStart("Sizes")

        With stream
            Sizes.WriteTo(stream)
            .WriteEnd()
        End With

    End Sub
    ''' <summary>
    ''' Overridable so a derived view can compute or intercept the caption; both persistence paths
    ''' use this property and not mCaption.
    ''' </summary>
    Public Overridable Property ColorScaleCaption() As String
        Get
            Return mCaption
        End Get
        Set(ByVal value As String)
            mCaption = value
        End Set
    End Property


    ''' <summary>
    ''' Each level builds a new preferences object, so myMeshPrefBackup stays as it was;
    ''' ExtremelyCoarse and VeryCoarse use the same arguments, and Fine uses 1.5 times Normal for
    ''' four of the five, 24 against 16.
    ''' </summary>
    Public Sub SetMeshPref(ByVal inMeshLevel As eMeshLevels)

        Select Case inMeshLevel

            Case eMeshLevels.ExtremelyCoarse
                MeshPrefs = New cMeshPreferences(6, 1, 8, 8, 8)
            Case eMeshLevels.VeryCoarse
                MeshPrefs = New cMeshPreferences(6, 1, 8, 8, 8)
            Case eMeshLevels.Coarse
                MeshPrefs = New cMeshPreferences(8, 1, 16, 8, 16)
            Case eMeshLevels.Normal
                MeshPrefs = New cMeshPreferences(16, 1, 32, 16, 32)
            Case eMeshLevels.Fine
                MeshPrefs = New cMeshPreferences(24, 2, 48, 24, 48)
            Case eMeshLevels.VeryFine
                MeshPrefs = New cMeshPreferences(32, 4, 64, 32, 64)

        End Select

        ' A level not listed above keeps the current MeshPrefs object and only relabels it, which
        ' also changes the backup when both refer to the same object.
        MeshPrefs.MeshLevel = inMeshLevel

    End Sub

    Public Sub ReSetMeshPref()
        ' Assigns the reference, so afterwards MeshPrefs and the backup are one object and edits
        ' to MeshPrefs fields show in both until SetMeshPref runs again.
        MeshPrefs = myMeshPrefBackup
    End Sub

    ''' <summary>
    ''' The base version ignores both arguments and returns default options; derived classes
    ''' override it to give settings for each object.
    ''' </summary>
    Public Overridable Function GetObjectDisplayProps(ByVal inObj As ZENLELIX.NAUtil.Gr2D.cGraphicObject, _
                                                      ByVal inDispSetting As cDisplaySettings) As cObjDisplayOpt
        Return New cObjDisplayOpt
    End Function


    ''' <summary>
    ''' Only the two colours are set; every other option keeps the cObjDisplayOpt defaults.
    ''' </summary>
    Public Overridable Function GetObjectDisplayProps(ByVal inLineClr As Color, ByVal inFillClr As Color) As cObjDisplayOpt
        Return New cObjDisplayOpt With {.FillColor = inFillClr, .LineColor = inLineClr}
    End Function


    ''' <summary>
    ''' The result is the same for every inType: text size 10, text colour value 150 and a gray
    ''' line.
    ''' </summary>
    Public Function GetItemDisplayProps(ByVal inType As String) As cObjDisplayOpt

        Dim TextSize As Double = 10
        Dim TextColor As Integer = 150
        Return New cObjDisplayOpt With {.TextSize = TextSize, _
                                        .TextColor = TextColor, _
                                        .LineColor = Color.Gray}
    End Function


End Class


End Namespace
