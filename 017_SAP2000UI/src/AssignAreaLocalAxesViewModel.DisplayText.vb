Imports ZENLELIX
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Partial Public Class AssignAreaLocalAxesViewModel

    ''' <summary>
    ''' These flags back the option choices and are raised from the LocalAxesType setter.
    ''' </summary>
    Public ReadOnly Property LocalAxesTypeStandardSelected() As Boolean
        Get
            ' Reads the backing field rather than the LocalAxesType property. Whenever the field
            ' holds Standard, Advanced or ResetToDefault, exactly one of the three Selected flags
            ' is True.
            Return (_LocalAxesType = eLocalAxesType.Standard)
        End Get
    End Property

    Public ReadOnly Property LocalAxesTypeAdvancedSelected() As Boolean
        Get
            ' Advanced is also the only type for which the three summary text lines further down
            ' produce any text.
            Return (_LocalAxesType = eLocalAxesType.Advanced)
        End Get
    End Property

    Public ReadOnly Property LocalAxesTypeResetToDefaultSelected() As Boolean
        Get
            ' The next property tests the same field with <> instead of =, so for any stored value
            ' it always returns the opposite of this one.
            Return (_LocalAxesType = eLocalAxesType.ResetToDefault)
        End Get
    End Property

    Public ReadOnly Property LocalAxesTypeResetToDefaultNotSelected() As Boolean
        Get
            ' This is true for Standard and Advanced, the choices that keep their own settings.
            Return (_LocalAxesType <> eLocalAxesType.ResetToDefault)
        End Get
    End Property

    ''' <summary>
    ''' This is empty unless Advanced is chosen, in which case it reads, for example, "Local Plane =
    ''' " followed by the description of SavedPlane2.
    ''' </summary>
    Public ReadOnly Property LocalPlaneTextLine() As String
        Get
            ' A new builder is filled on each read, so the text reflects the current SavedPlane2.
            ' For any type other than Advanced nothing is appended and an empty string is
            ' returned.
            Dim LocalPlaneSb As New Text.StringBuilder

            If _LocalAxesType = eLocalAxesType.Advanced Then
                ' Only the label goes through GetTranslation. The plane part is the enum
                ' description of SavedPlane2 from cEnumTypeConverter, joined to the label by one
                ' space.
                LocalPlaneSb.Append(GetTranslation("Local Plane ="))
                LocalPlaneSb.Append(Space(1))
                LocalPlaneSb.Append(ZenvoTia.cEnumTypeConverter.GetEnumDescription(SavedPlane2))
            End If

            Return LocalPlaneSb.ToString
        End Get
    End Property

    ''' <summary>
    ''' For Advanced this gives the translated label, a colon, two spaces and the option name. For
    ''' example, vectoption 2 yields the label, a colon, two spaces and the translation of "Two
    ''' Joints".
    ''' </summary>
    Public ReadOnly Property PlaneVectTextLine1() As String
        Get
            Dim PlaneVectSb As New Text.StringBuilder

            If _LocalAxesType = eLocalAxesType.Advanced Then
                PlaneVectSb.Append(GetTranslation("Plane Reference Vector Type"))
                PlaneVectSb.Append(":")
                PlaneVectSb.Append(Space(2))
                ' Only options 1 to 3 have a name, so any other value leaves just the label and
                ' colon.
                Select Case SavedPlaneVector.vectoption
                    Case 1
                        PlaneVectSb.Append(GetTranslation("Coordinate Direction"))
                    Case 2
                        PlaneVectSb.Append(GetTranslation("Two Joints"))
                    Case 3
                        PlaneVectSb.Append(GetTranslation("User Vectors"))
                End Select
            End If

            Return PlaneVectSb.ToString
        End Get
    End Property

    ''' <summary>
    ''' The detail depends on SavedPlaneVector.vectoption: 1 shows the primary and secondary
    ''' coordinate directions, 2 the two joint names, and 3 the three user vector components.
    ''' </summary>
    Public ReadOnly Property PlaneVectTextLine2() As String
        Get
            Dim PlaneVectSb As New Text.StringBuilder

            ' Like the lines above, this is empty unless Advanced is chosen, and its content
            ' depends on the vector option.
            If _LocalAxesType = eLocalAxesType.Advanced Then
                ' Holds dir1 and then dir2 in turn; typing it as eCoordinateDirection makes
                ' GetEnumDescription describe the value as that enum rather than as a plain
                ' number.
                Dim direction As AssignAdvancedLocalAxesViewModel.eCoordinateDirection
                Select Case SavedPlaneVector.vectoption
                    Case 1
                        PlaneVectSb.Append(GetTranslation("Primary"))
                        PlaneVectSb.Append(":")
                        PlaneVectSb.Append(Space(2))
                        ' csys must index an existing entry of SAPData.CoordSystem, and both
                        ' directions are read in that same system.
                        PlaneVectSb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        PlaneVectSb.Append(Space(1))
                        direction = SavedPlaneVector.dir1
                        PlaneVectSb.Append(ZenvoTia.cEnumTypeConverter.GetEnumDescription(direction))
                        ' Eight spaces separate the two halves. Each half has the same layout:
                        ' label, colon, two spaces, system name, one space, direction description.
                        PlaneVectSb.Append(Space(8))
                        PlaneVectSb.Append(GetTranslation("Secondary"))
                        PlaneVectSb.Append(":")
                        PlaneVectSb.Append(Space(2))
                        PlaneVectSb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        PlaneVectSb.Append(Space(1))
                        direction = SavedPlaneVector.dir2
                        PlaneVectSb.Append(ZenvoTia.cEnumTypeConverter.GetEnumDescription(direction))
                    Case 2
                        ' Holds the text for one joint at a time. It is set to txtNone before each
                        ' joint's checks.
                        Dim PointName As String
                        ' The point list is reloaded first so that joints deleted since the last
                        ' load show as none.
                        GetPointObjects()
                        PlaneVectSb.Append(GetTranslation("Joint 1 ="))
                        PlaneVectSb.Append(Space(1))
                        PointName = txtNone
                        ' A joint is named only if its index is in 1..NumberPointObjects and the
                        ' point is alive, and 0 means no joint, so the text falls back to txtNone.
                        If SavedPlaneVector.Point1 > 0 AndAlso _
                            SavedPlaneVector.Point1 <= SAPData.NumberPointObjects Then

                            ' AndAlso on the range test stops evaluation for indexes of 0 or
                            ' below, and the upper bound is checked too. So PointObjects is
                            ' indexed only inside 1..NumberPointObjects.
                            If SAPData.PointObjects(SavedPlaneVector.Point1).alive Then
                                PointName = SAPData.PointObjects(SavedPlaneVector.Point1).Name
                            End If
                        End If
                        PlaneVectSb.Append(PointName)
                        ' Five spaces separate the joint entries. For example, with Point1 = 3
                        ' naming a live joint and Point2 = 0, the line ends with the third joint's
                        ' name, five spaces, "Joint 2 =", one space and txtNone.
                        PlaneVectSb.Append(Space(5))
                        PlaneVectSb.Append(GetTranslation("Joint 2 ="))
                        PlaneVectSb.Append(Space(1))
                        ' Reset before the second check so that an invalid or dead second joint
                        ' shows txtNone instead of repeating the first joint's name.
                        PointName = txtNone
                        If SavedPlaneVector.Point2 > 0 AndAlso _
                            SavedPlaneVector.Point2 <= SAPData.NumberPointObjects Then

                            If SAPData.PointObjects(SavedPlaneVector.Point2).alive Then
                                PointName = SAPData.PointObjects(SavedPlaneVector.Point2).Name
                            End If
                        End If
                        PlaneVectSb.Append(PointName)
                    Case 3
                        ' The system name is read from the same csys index as in option 1. It and
                        ' each component are separated by three spaces: name, "X =", a space and
                        ' the value, then likewise for Y and Z.
                        PlaneVectSb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        PlaneVectSb.Append(Space(3))
                        PlaneVectSb.Append("X =")
                        PlaneVectSb.Append(Space(1))
                        ' The components are shown in the current display length units.
                        PlaneVectSb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecx, cDisplayUnit.eType.Length))
                        PlaneVectSb.Append(Space(3))
                        PlaneVectSb.Append("Y =")
                        PlaneVectSb.Append(Space(1))
                        PlaneVectSb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecy, cDisplayUnit.eType.Length))
                        PlaneVectSb.Append(Space(3))
                        PlaneVectSb.Append("Z =")
                        PlaneVectSb.Append(Space(1))
                        PlaneVectSb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecz, cDisplayUnit.eType.Length))
                End Select
            End If

            ' Empty for any type other than Advanced, and for a vector option outside 1 to 3.
            Return PlaneVectSb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            ' The same name is used as the member of both help topic enums below.
            Return "AssignAreaLocalAxes"
        End Get
    End Property

    ''' <summary>
    ''' Each caption below passes its English text to GetTranslation on every read; nothing is
    ''' cached in this class.
    ''' </summary>
    Public ReadOnly Property txtAssignAreaLocalAxes() As String
        Get
            Return GetTranslation("Assign Area Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtSpecifyStandardLocalAxes() As String
        Get
            Return GetTranslation("Specify Standard Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtSpecifyAdvancedLocalAxes() As String
        Get
            Return GetTranslation("Specify Advanced Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtResetLocalAxestoDefault() As String
        Get
            Return GetTranslation("Reset Local Axes to Default")
        End Get
    End Property
    Public ReadOnly Property txtAnglefromDefaultOrientation() As String
        Get
            Return GetTranslation("Angle from Default Orientation")
        End Get
    End Property
    Public ReadOnly Property txtAngle() As String
        Get
            Return GetTranslation("Angle")
        End Get
    End Property
    Public ReadOnly Property txtAdvanced() As String
        Get
            Return GetTranslation("Advanced")
        End Get
    End Property
    Public ReadOnly Property txtModifyShowAdvancedParameters() As String
        Get
            Return GetTranslation("Modify/Show Advanced Parameters...")
        End Get
    End Property

    ''' <summary>
    ''' Both help topic overrides return fixed members, so the help shown does not depend on the
    ''' chosen axes type.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignAreaLocalAxes
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignAreaLocalAxes
        End Get
    End Property

End Class
End Namespace
