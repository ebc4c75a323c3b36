Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
    ''' <summary>
    ''' Options for showing analysis results. Like cMeshPreferences, it is saved by a versioned
    ''' stream pair and an unversioned XML pair, so a new field needs all four methods.
    ''' </summary>
    Public Class cResultDisplaySettings
        Inherits cObject
#Region "Variables and Consts"
        Public DesignRequest As String = "DR1"
        Public LoadCase As String = "WT"
        ''' <summary>
        ''' Enum fields are stored by member name in the stream format and passed to the XML writer
        ''' as typed values, so renaming an enum member affects both formats.
        ''' </summary>
        Public LoadResultType As eLoadResulTypes = eLoadResulTypes.LoadCase
        Public LoadCaseType As eLoadCaseTypeBasic = eLoadCaseTypeBasic.LinearStatic
        Public DeformationScale As Double = 1
        Public ForceDiagScaleDist As Double = 1
        Public ForceDiagScaleConc As Double = 1
        Public ShowDeformed As Boolean = False
        Public ShowContours As Boolean = False
        Public ShowDiagram As Boolean = False
        Public ShowValues As Boolean = False
        Public ShowLegend As Boolean = False
        Public DispContourComponent As eDisplacementComponent = eDisplacementComponent.UX
        Public ShowWireShadow As Boolean = False
        Public ShowCubicCurve As Boolean = True
        Public ShowDiagramOnPipes As Boolean = True
        Public ShowDiagramOnFrames As Boolean = False
        Public ShowDiagramOnLinks As Boolean = False
        Public ActiveDOF As eDOFDirections = eDOFDirections.DirR2
        ''' <summary>
        ''' This initial empty list is replaced in the constructor.
        ''' </summary>
        Public ActiveSupportDOFs As List(Of Boolean) = New List(Of Boolean)
        Public ActiveStress As ePipeStressForDisplay = ePipeStressForDisplay.Longitudinal
        ''' <summary>
        ''' Has no initializer, so a new instance starts at 0.
        ''' </summary>
        Public ModeStepNo As Integer
        Public ShowStressRatio As Boolean = False
        Public OffsetDiagrams As Boolean = True
        ''' <summary>
        ''' Min and Max are saved as two separate keys in both formats.
        ''' </summary>
        Public CurrResultBounds As Gr2D.sBounds1D

        ''' <summary>
        ''' ReadSelf accepts versions from 1 up to this value. Raising it also needs a matching Case
        ''' in ReadSelf, or files written with the new number hit Case Else.
        ''' </summary>
        Private Const s_ClassVersion As Integer = 1
#End Region

#Region "Creation functions"
        ''' <summary>
        ''' Six support flags, indexes 0 to 5, with only index 3 on. Code that indexes the list
        ''' should check Count, because loading can replace it with a different length.
        ''' </summary>
        Public Sub New()

            ' The constructor assigns a fresh list after the field initializer has run, so the
            ' initializer's empty list is never what callers see.
            ActiveSupportDOFs = New List(Of Boolean)
            For dof As Integer = 0 To 5
                ActiveSupportDOFs.Add(False)
            Next
            ' The result is False, False, False, True, False, False, in that order.
            ActiveSupportDOFs(3) = True

        End Sub

#End Region
        Public Sub ReadSelf(ByVal stream As IStreamRead)
            ' The check runs before ReadStart, so a Nothing stream throws before anything is read.
            If stream Is Nothing Then Throw New cException(cException.eType.NullPointerError)

            With stream
                ' ReadStart and ReadEnd pair with WriteStart and WriteEnd in WriteSelf. The type
                ' name that WriteStart records is not compared here.
                .ReadStart()
                Dim ClassVersion As Integer
                ' The version is the first value after the start marker, because WriteSelf writes
                ' it immediately after WriteStart.
                .Read("s_ClassVersion", ClassVersion)
                ' Unknown or newer versions throw before any field is changed.
                If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                    Throw New cException(cException.eType.FileContentsError)
                End If

                ' The range check above lets only version 1 reach this point while s_ClassVersion
                ' is 1.
                Select Case ClassVersion
                    Case 1
                        ' val holds each enum name in turn and is overwritten by every enum Read.
                        ' T holds the support flag count.
                        Dim val As String = ""
                        Dim T As Integer = 0
                        ' Fields are assigned as they are read. If an exception occurs part way
                        ' through, the fields read before it keep their new values.
                        .Read("DesignRequest", DesignRequest)
                        .Read("LoadCase", LoadCase)
                        .Read("LoadResultType", val)
                        ' Enum.TryParse sets the field to its zero value when the name is not
                        ' recognised, so an unknown name does not keep the previous setting.
                        [Enum].TryParse(val, LoadResultType)
                        .Read("LoadCaseType", val)
                        ' Enum.TryParse without an ignoreCase argument is case-sensitive, so a
                        ' name must match the member's spelling exactly. A numeric string is also
                        ' accepted and assigned as that value.
                        [Enum].TryParse(val, LoadCaseType)
                        .Read("DeformationScale", DeformationScale)
                        .Read("ForceDiagScaleDist", ForceDiagScaleDist)
                        .Read("ForceDiagScaleConc", ForceDiagScaleConc)
                        .Read("ShowDeformed", ShowDeformed)
                        .Read("ShowContours", ShowContours)
                        .Read("ShowDiagram", ShowDiagram)
                        .Read("ShowValues", ShowValues)
                        .Read("ShowLegend", ShowLegend)
                        .Read("DispContourComponent", val)
                        [Enum].TryParse(val, DispContourComponent)
                        .Read("ShowWireShadow", ShowWireShadow)
                        .Read("ShowCubicCurve", ShowCubicCurve)
                        .Read("ShowDiagramOnPipes", ShowDiagramOnPipes)
                        .Read("ShowDiagramOnFrames", ShowDiagramOnFrames)
                        .Read("ShowDiagramOnLinks", ShowDiagramOnLinks)
                        .Read("ActiveDOF", val)
                        [Enum].TryParse(val, ActiveDOF)
                        ' The count comes first, and the list is rebuilt with exactly that many
                        ' entries. A count of 0 or less leaves it empty.
                        .Read("ActiveSupportDOFCount", T)
                        ActiveSupportDOFs = New List(Of Boolean)
                        ' With a stored count of 6, dof runs from 0 to 5 and six flags are read,
                        ' giving the same layout the constructor builds.
                        For dof As Integer = 0 To T - 1
                            Dim tmp As Boolean = False
                            ' The same key repeats once per entry, so entries load by position in
                            ' write order.
                            .Read("ActiveSupportDOF", tmp)
                            ActiveSupportDOFs.Add(tmp)
                        Next
                        .Read("ActiveStress", val)
                        [Enum].TryParse(val, ActiveStress)
                        .Read("ModeStepNo", ModeStepNo)
                        .Read("ShowStressRatio", ShowStressRatio)
                        .Read("OffsetDiagrams", OffsetDiagrams)
                        ' These two reads come last because WriteSelf writes Min and Max as its
                        ' final two values, just before WriteEnd.
                        .Read("CurrResultBoundsMin", CurrResultBounds.Min)
                        .Read("CurrResultBoundsMax", CurrResultBounds.Max)

                    Case Else
                        Throw New cException(cException.eType.FileContentsError)
                End Select
                ' ReadEnd is only reached when every read above succeeds. An exception leaves the
                ' record unclosed for the caller.
                .ReadEnd()
            End With
        End Sub

        ''' <summary>
        ''' Field order must match ReadSelf exactly.
        ''' </summary>
        Public Sub WriteSelf(ByVal stream As IStreamWrite)
            ' This check runs before WriteStart, so a Nothing stream throws before anything is
            ' written.
            If stream Is Nothing Then Throw New cException(cException.eType.NullPointerError)

            With stream
                ' GetType returns the runtime type, so a derived class writes its own name here
                ' rather than cResultDisplaySettings.
                .WriteStart(Me.GetType.ToString())
                ' The version must be the first value written, because ReadSelf checks it before
                ' reading any field.
                .Write("s_ClassVersion", s_ClassVersion)
                .Write("DesignRequest", DesignRequest)
                .Write("LoadCase", LoadCase)
                ' Enums are stored by name. Renaming a member makes older files load that field as
                ' its zero value.
                .Write("LoadResultType", LoadResultType.ToString)
                .Write("LoadCaseType", LoadCaseType.ToString)
                .Write("DeformationScale", DeformationScale)
                .Write("ForceDiagScaleDist", ForceDiagScaleDist)
                .Write("ForceDiagScaleConc", ForceDiagScaleConc)
                .Write("ShowDeformed", ShowDeformed)
                .Write("ShowContours", ShowContours)
                .Write("ShowDiagram", ShowDiagram)
                .Write("ShowValues", ShowValues)
                .Write("ShowLegend", ShowLegend)
                .Write("DispContourComponent", DispContourComponent.ToString)
                .Write("ShowWireShadow", ShowWireShadow)
                .Write("ShowCubicCurve", ShowCubicCurve)
                .Write("ShowDiagramOnPipes", ShowDiagramOnPipes)
                .Write("ShowDiagramOnFrames", ShowDiagramOnFrames)
                .Write("ShowDiagramOnLinks", ShowDiagramOnLinks)
                .Write("ActiveDOF", ActiveDOF.ToString)
                ' ReadSelf reads this count to know how many ActiveSupportDOF entries follow, so
                ' it must precede the loop.
                .Write("ActiveSupportDOFCount", ActiveSupportDOFs.Count)
                ' An empty list writes a count of 0 and no entries, which ReadSelf turns back into
                ' an empty list.
                For dof As Integer = 0 To ActiveSupportDOFs.Count - 1
                    .Write("ActiveSupportDOF", ActiveSupportDOFs(dof))
                Next
                .Write("ActiveStress", ActiveStress.ToString)
                .Write("ModeStepNo", ModeStepNo)
                .Write("ShowStressRatio", ShowStressRatio)
                .Write("OffsetDiagrams", OffsetDiagrams)
                ' Min and Max are written last, and ReadSelf reads them in the same positions.
                .Write("CurrResultBoundsMin", CurrResultBounds.Min)
                .Write("CurrResultBoundsMax", CurrResultBounds.Max)
                .WriteEnd()
            End With
        End Sub

        ''' <summary>
        ''' Keys must match WriteTo. No version number is stored in this format.
        ''' </summary>
        Public Overrides Function ReadFrom(stream As cXMLrw.Reader) As Boolean
            ' Values are looked up by key. The enum fields use the reader's generic Read, so the
            ' conversion from text is handled by cXMLrw rather than by Enum.TryParse as in
            ' ReadSelf.
            With stream
                .Read("DesignRequest", DesignRequest)
                .Read("LoadCase", LoadCase)
                ' The type argument tells the reader which enum to produce for this key.
                .Read(Of eLoadResulTypes)("LoadResultType", LoadResultType)
                .Read(Of eLoadCaseTypeBasic)("LoadCaseType", LoadCaseType)
                .Read("DeformationScale", DeformationScale)
                .Read("ForceDiagScaleDist", ForceDiagScaleDist)
                .Read("ForceDiagScaleConc", ForceDiagScaleConc)
                .Read("ShowDeformed", ShowDeformed)
                .Read("ShowContours", ShowContours)
                .Read("ShowDiagram", ShowDiagram)
                .Read("ShowValues", ShowValues)
                .Read("ShowLegend", ShowLegend)
                .Read(Of eDisplacementComponent)("DispContourComponent", DispContourComponent)
                .Read("ShowWireShadow", ShowWireShadow)
                .Read("ShowCubicCurve", ShowCubicCurve)
                .Read("ShowDiagramOnPipes", ShowDiagramOnPipes)
                .Read("ShowDiagramOnFrames", ShowDiagramOnFrames)
                .Read("ShowDiagramOnLinks", ShowDiagramOnLinks)
                .Read(Of eDOFDirections)("ActiveDOF", ActiveDOF)
                ' The whole list is read under a single key, unlike the stream format's count
                ' followed by repeated entries. The list's length after loading therefore depends
                ' on what was stored.
                .Read("ActiveSupportDOFs", ActiveSupportDOFs)
                .Read(Of ePipeStressForDisplay)("ActiveStress", ActiveStress)
                .Read("ModeStepNo", ModeStepNo)
                .Read("ShowStressRatio", ShowStressRatio)
                .Read("OffsetDiagrams", OffsetDiagrams)
                .Read("CurrResultBoundsMin", CurrResultBounds.Min)
                .Read("CurrResultBoundsMax", CurrResultBounds.Max)
            End With
        End Function

        ''' <summary>
        ''' Each key and type argument here must match the one ReadFrom uses for the same field, or
        ''' that field will not round-trip.
        ''' </summary>
        Public Overrides Function WriteTo(stream As cXMLrw.Writer) As Boolean
            With stream
                .Write("DesignRequest", DesignRequest)
                .Write("LoadCase", LoadCase)
                ' The type argument tells the writer which enum it is storing, so ReadFrom must
                ' use the same type argument for this key.
                .Write(Of eLoadResulTypes)("LoadResultType", LoadResultType)
                .Write(Of eLoadCaseTypeBasic)("LoadCaseType", LoadCaseType)
                .Write("DeformationScale", DeformationScale)
                .Write("ForceDiagScaleDist", ForceDiagScaleDist)
                .Write("ForceDiagScaleConc", ForceDiagScaleConc)
                .Write("ShowDeformed", ShowDeformed)
                .Write("ShowContours", ShowContours)
                .Write("ShowDiagram", ShowDiagram)
                .Write("ShowValues", ShowValues)
                .Write("ShowLegend", ShowLegend)
                .Write(Of eDisplacementComponent)("DispContourComponent", DispContourComponent)
                .Write("ShowWireShadow", ShowWireShadow)
                .Write("ShowCubicCurve", ShowCubicCurve)
                .Write("ShowDiagramOnPipes", ShowDiagramOnPipes)
                .Write("ShowDiagramOnFrames", ShowDiagramOnFrames)
                .Write("ShowDiagramOnLinks", ShowDiagramOnLinks)
                .Write(Of eDOFDirections)("ActiveDOF", ActiveDOF)
                ' The list is written as one value under one key, whatever its length, which is
                ' why the XML format has no separate count key.
                .Write("ActiveSupportDOFs", ActiveSupportDOFs)
                .Write(Of ePipeStressForDisplay)("ActiveStress", ActiveStress)
                .Write("ModeStepNo", ModeStepNo)
                .Write("ShowStressRatio", ShowStressRatio)
                .Write("OffsetDiagrams", OffsetDiagrams)
                ' The bounds are stored as two keys, and ReadFrom reads each back by the same
                ' name.
                .Write("CurrResultBoundsMin", CurrResultBounds.Min)
                .Write("CurrResultBoundsMax", CurrResultBounds.Max)

            End With
        End Function

    End Class
End Namespace
