#Region " Imports "

Imports System.IO

Imports ZENLELIX.Serializer

Imports BelvoTec

#End Region ' Imports

Namespace CytaBex

#Region " Bridge Force "

    ''' <summary>
    ''' Constraint on a bridge superstructure section cut force. Name is the bridge object, and
    ''' Location is used as the section cut index.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class ConstraintDefTypeBridgeForce : Inherits ConstraintDefinitionBase

#Region " Fields "

#End Region ' Fields

#Region " Constructors "

#End Region ' Constructors

#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 1
            End Get
        End Property

        Public Overrides ReadOnly Property Type As String
            Get
                Return "Bridge Force"
            End Get
        End Property

#End Region ' Properties

#Region " IConstraintDefinition Implementations "

        ''' <summary> Checks the validity of the constraint definition. </summary>
        ''' <returns> true if the constraint is valid, false if it is not. </returns>
        Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean

            Dim BridgeObjectCount As Integer

            Dim IsValid As Boolean

            Dim StatusNo As Integer

            ' A nonzero status is treated as failure, so an unknown bridge object makes the
            ' constraint invalid instead of throwing.
            StatusNo = plugin.sapModel.BridgeAdvancedSuper.CountSuperCut(Name, BridgeObjectCount)
            If StatusNo <> 0 Then
                IsValid = False
            ElseIf BridgeObjectCount <= 0 Then
                IsValid = False
            Else
                ' Location is read as a zero-based cut index, so it must stay below the count.
                ' With 4 cuts, 0 to 3 pass and 4 fails.
                If CType(Location, Integer) >= BridgeObjectCount Then
                    IsValid = False
                Else
                    IsValid = True
                End If
            End If

            Return IsValid

        End Function

        ''' <summary>
        '''   Calculates the value of the constraint, given the plugin interface and the constraint's default
        '''   load case values.
        ''' </summary>
        ''' <remarks> Assumes that the plugin's active load case is the one from which the constraint value is calculated. </remarks>
        Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

            Dim NumberResults As Integer

            Dim LoadCase(), stepType() As String

            Dim stepNum(), P(), V2(), V3(), T(), M2(), M3() As Double

            Dim ValueBuffer() As Double

            Dim ErrChk As Integer

            Dim StatusNo As Integer

            Dim GetP, GetV2, GetV3, GetT, GetM2, GetM3 As Boolean

            ' Request the right component
            Select Case Component
                ' Component must be one of these six names, and the same names pick the result
                ' column further down. Only the matching flag is set, so only that force is
                ' requested.
                Case "P" : GetP = True
                Case "V2" : GetV2 = True
                Case "V3" : GetV3 = True
                Case "T" : GetT = True
                Case "M2" : GetM2 = True
                Case "M3" : GetM3 = True
            End Select

            'Get General Results from the Application
            StatusNo = plugin.sapModel.Results.BridgeSuperCutForces(Name, CType(Location, Integer), _
                                                                     GetP, GetV2, GetV3, GetT, GetM2, GetM3, _
                                                                     1, NumberResults, LoadCase, _
                                                                     stepType, stepNum, P, V2, V3, T, M2, M3)
            ' Unlike CheckValidity, a failed results call throws instead of reporting false.
            If StatusNo <> 0 Then Throw New System.Exception("Unable to retrieve bridge force constraint values.")

            ' Grab the right component
            Select Case Component
                Case "P" : ValueBuffer = P
                Case "V2" : ValueBuffer = V2
                Case "V3" : ValueBuffer = V3
                Case "T" : ValueBuffer = T
                Case "M2" : ValueBuffer = M2
                Case "M3" : ValueBuffer = M3
            End Select

            ' Apply a manual filter.
            Dim IsOK As Boolean = True
            Dim ValueIndex As Integer = -1
            ' The row returned is the last one the loop accepts. With three result rows, index 2
            ' is used.
            For i As Integer = 0 To stepNum.Length - 1

                If IsOK Or stepNum(i) = ErrChk Then
                    ValueIndex = i
                End If

            Next

            ' An empty result set leaves ValueIndex at -1, so no rows means an exception, never a
            ' default of zero.
            If ValueIndex < 0 Then Throw New System.Exception("Unable to extract bridge force constraint values.")

            ' Switch sign for M2 values . . .
            If Me.Component = "M2" Then
                Return -ValueBuffer(ValueIndex)
            Else
                Return ValueBuffer(ValueIndex)
            End If

        End Function

#End Region ' IConstraintDefinition Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            ' Base data follows the version, matching the order in which Deserialize reads them.
            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            ' Versions 0 and 1 share one layout and both defer to the base class. A higher version
            ' throws, so a later layout is never read as this one.
            Select Case objectVersionTmp
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

#End Region ' Bridge Force 

#Region " Generalized Displacement "

    ''' <summary>
    ''' Constraint on the U1 value of the generalized displacement named by Name.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class ConstraintDefTypeGeneralizedDisplacement : Inherits ConstraintDefinitionBase

#Region " Fields "

#End Region ' Fields

#Region " Constructors "

#End Region ' Constructors

#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 4
            End Get
        End Property

        Public Overrides ReadOnly Property Type As String
            Get
                Return "Generalized Displacement"
            End Get
        End Property

#End Region ' Properties

#Region " IConstraintDefinition Implementations "

        ''' <summary> Checks the validity of the constraint definition. </summary>
        ''' <returns> true if the constraint is valid, false if it is not. </returns>
        Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean

            Dim Tmp0 As Integer
            Dim IsValid As Boolean

            ' Only the lookup status matters here; the returned type is discarded.
            If plugin.sapModel.GDispl.GetTypeOAPI(Name, Tmp0) <> 0 Then
                IsValid = False
            Else
                IsValid = True
            End If

            Return IsValid

        End Function

        ''' <summary>
        '''   Calculates the value of the constraint, given the plugin interface and the constraint's default
        '''   load case values.
        ''' </summary>
        ''' <remarks> Assumes that the plugin's active load case is the one from which the constraint value is calculated. </remarks>
        Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

            Dim Selected As String = Name
            Dim stat As Integer
            Dim numberResults As Integer
            Dim obj(), loadcase(), stepType() As String
            Dim stepNum() As Double
            Dim dType() As String
            Dim U1() As Double
            Dim ItemIndex As Integer

            ' Name is passed as the item to query, and the results can hold several rows.
            stat = plugin.sapModel.Results.GeneralizedDispl(Selected, numberResults, obj, loadcase, stepType, _
                                                             stepNum, dType, U1)
            If stat <> 0 Then
                Throw New System.Exception("Unable to retrieve generalized displacement constraint values.")
            End If

            ' IndexOf takes the first row whose object name equals Name. If none matches it
            ' returns -1, and the read below throws IndexOutOfRangeException.
            ItemIndex = Array.IndexOf(Of String)(obj, Selected)

            Return U1(ItemIndex)

        End Function

#End Region ' IConstraintDefinition Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            ' The version must be written before the base data to match the read order in
            ' Deserialize.
            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            ' Versions 0 and 1 both go to the base class. Anything newer is rejected.
            Select Case objectVersionTmp
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

#End Region ' Generalized Displacement 

#Region " Link Deformation "

    ''' <summary>
    ''' Constraint on one deformation component of a link object, chosen from its result rows by
    ''' Location.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class ConstraintDefTypeLinkDeformation : Inherits ConstraintDefinitionBase

#Region " Fields "

#End Region ' Fields

#Region " Constructors "

#End Region ' Constructors

#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 7
            End Get
        End Property

        Public Overrides ReadOnly Property Type As String
            Get
                Return "Link Deformation"
            End Get
        End Property

#End Region ' Properties

#Region " IConstraintDefinition Implementations "

        ''' <summary> Checks the validity of the constraint definition. </summary>
        ''' <returns> true if the constraint is valid, false if it is not. </returns>
        Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean

            Dim Tmp0 As String
            Dim IsValid As Boolean

            ' A link whose GUID cannot be read is treated as absent from the model.
            If plugin.sapModel.LinkObj.GetGUID(Name, Tmp0) <> 0 Then
                IsValid = False
            Else
                IsValid = True
            End If

            Return IsValid

        End Function

        ''' <summary>
        '''   Calculates the value of the constraint, given the plugin interface and the constraint's default
        '''   load case values.
        ''' </summary>
        ''' <remarks> Assumes that the plugin's active load case is the one from which the constraint value is calculated. </remarks>
        Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

            Dim NumberResults As Integer
            Dim LinkObjectName(), ElementName(), LoadCase(), StepType() As String

            Dim StepNum(), U1(), U2(), U3(), R1(), R2(), R3() As Double
            Dim ValueBuffer() As Double

            Dim StatusNo As Integer
            Dim ErrChk As Integer
            Dim ExtremeValue As Double?

            ' Results are requested per object, so Name must be a link object name.
            StatusNo = plugin.sapModel.Results.LinkDeformation(Name, eItemTypeElm.ObjectElm, NumberResults, _
                                          LinkObjectName, ElementName, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
            If StatusNo <> 0 Then Throw New System.Exception("Unable to retrieve link deformation constraint values.")

            ' Grab the right component
            Select Case Component
                ' Component must be one of U1, U2, U3, R1, R2 or R3.
                Case "U1" : ValueBuffer = U1
                Case "U2" : ValueBuffer = U2
                Case "U3" : ValueBuffer = U3
                Case "R1" : ValueBuffer = R1
                Case "R2" : ValueBuffer = R2
                Case "R3" : ValueBuffer = R3
            End Select

            ' Apply a manual filter.
            Dim IsOK As Boolean = True
            Dim ValueIndex As Integer = -1
            For i As Integer = 0 To StepNum.Length - 1

                If IsOK Or StepNum(i) = ErrChk Then
                    ' The whole filtration process is different if we're running on a MIN or a MAX versus
                    'if we're doing anything else.

                    Select Case Location
                        ' EndI takes the first accepted row and leaves the loop.
                        Case "EndI"
                            ValueIndex = i
                            Exit For

                        ' EndJ keeps overwriting the index, so the last accepted row wins.
                        Case "EndJ"
                            ValueIndex = i

                        ' Strict comparison keeps the earliest row on ties. For values 2, 5, 5 the
                        ' index is 1. The first row always seeds ExtremeValue because it starts
                        ' empty.
                        Case "Max"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) > ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                        ' Mirrors Max. For values 3, -1, -1 the index is 1.
                        Case "Min"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) < ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                    End Select

                End If

            Next

            ' A Location other than EndI, EndJ, Max or Min, or an empty result set, leaves
            ' ValueIndex at -1 and throws here.
            If ValueIndex < 0 Then Throw New System.Exception("Unable to extract link deformation constraint values.")

            Return ValueBuffer(ValueIndex)

        End Function

#End Region ' IConstraintDefinition Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            ' The version is written first because Deserialize reads it before the base data.
            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            ' Versions 0 and 1 share the base layout. A higher version throws.
            Select Case objectVersionTmp
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

#End Region ' Link Deformation 

#Region " Link Force "

    ''' <summary>
    ''' Constraint on one force component of a link object, chosen from its result rows by Location.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class ConstraintDefTypeLinkForce : Inherits ConstraintDefinitionBase

#Region " Fields "

#End Region ' Fields

#Region " Constructors "

#End Region ' Constructors

#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 8
            End Get
        End Property

        Public Overrides ReadOnly Property Type As String
            Get
                Return "Link Force"
            End Get
        End Property

#End Region ' Properties

#Region " IConstraintDefinition Implementations "

        ''' <summary> Checks the validity of the constraint definition. </summary>
        ''' <returns> true if the constraint is valid, false if it is not. </returns>
        Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean

            Dim Tmp0 As String
            Dim IsValid As Boolean

            ' Validity only checks that the link exists. Component and Location are not checked
            ' here.
            If plugin.sapModel.LinkObj.GetGUID(Name, Tmp0) <> 0 Then
                IsValid = False
            Else
                IsValid = True
            End If

            Return IsValid

        End Function

        ''' <summary>
        '''   Calculates the value of the constraint, given the plugin interface and the constraint's default
        '''   load case values.
        ''' </summary>
        ''' <remarks> Assumes that the plugin's active load case is the one from which the constraint value is calculated. </remarks>
        Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

            Dim NumberResults As Integer
            Dim LinkObjectName(), ElementName(), PointElementName(), LoadCase(), StepType() As String

            Dim StepNum(), P(), V2(), V3(), T(), M2(), M3() As Double
            Dim ValueBuffer() As Double

            Dim StatusNo As Integer
            Dim ErrChk As Integer
            Dim ExtremeValue As Double?

            ' Name must be a link object name, since results are requested per object.
            StatusNo = plugin.sapModel.Results.LinkForce(Name, eItemTypeElm.ObjectElm, NumberResults, _
                                          LinkObjectName, ElementName, PointElementName, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
            If StatusNo <> 0 Then Throw New System.Exception("Unable to retrieve link force constraint values.")

            ' Grab the right component
            Select Case Component
                ' Component must be one of P, V2, V3, T, M2 or M3.
                Case "P" : ValueBuffer = P
                Case "V2" : ValueBuffer = V2
                Case "V3" : ValueBuffer = V3
                Case "T" : ValueBuffer = T
                Case "M2" : ValueBuffer = M2
                Case "M3" : ValueBuffer = M3
            End Select

            ' Apply a manual filter.
            Dim IsOK As Boolean = True
            Dim ValueIndex As Integer = -1
            For i As Integer = 0 To StepNum.Length - 1

                If IsOK Or StepNum(i) = ErrChk Then
                    ' The whole filtration process is different if we're running on a MIN or a MAX versus
                    'if we're doing anything else.

                    Select Case Location
                        ' First accepted row, then the loop stops.
                        Case "EndI"
                            ValueIndex = i
                            Exit For

                        ' Overwritten on every accepted row, so the last one is used.
                        Case "EndJ"
                            ValueIndex = i

                        ' Ties keep the earliest row. For values 4, 9, 9 the index is 1.
                        Case "Max"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) > ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                        ' For values 0, -6, -6 the index is 1.
                        Case "Min"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) < ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                    End Select

                End If

            Next

            ' Reached with -1 when there are no rows or Location is not one of the four names.
            If ValueIndex < 0 Then Throw New System.Exception("Unable to extract link force constraint values.")

            Return ValueBuffer(ValueIndex)

        End Function

#End Region ' IConstraintDefinition Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            ' Write order must match the read order in Deserialize: version, then base data.
            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            ' Versions 0 and 1 go to the base class. Newer ones are rejected.
            Select Case objectVersionTmp
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

#End Region ' Link Force

#Region " Tendon Tension "

    ''' <summary>
    ''' Constraint on the axial force of a tendon object, chosen from its result rows by Location.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class ConstraintDefTypeTendonTension : Inherits ConstraintDefinitionBase

#Region " Fields "

#End Region ' Fields

#Region " Constructors "

#End Region ' Constructors

#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 9
            End Get
        End Property

        Public Overrides ReadOnly Property Type As String
            Get
                Return "Tendon Tension"
            End Get
        End Property

#End Region ' Properties

#Region " IConstraintDefinition Implementations "

        ''' <summary> Checks the validity of the constraint definition. </summary>
        ''' <returns> true if the constraint is valid, false if it is not. </returns>
        Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean

            Dim Tmp0 As String
            Dim IsValid As Boolean

            ' The tendon is treated as present when its GUID can be read.
            If plugin.sapModel.TendonObj.GetGUID(Name, Tmp0) <> 0 Then
                IsValid = False
            Else
                IsValid = True
            End If

            Return IsValid

        End Function

        ''' <summary>
        '''   Calculates the value of the constraint, given the plugin interface and the constraint's default
        '''   load case values.
        ''' </summary>
        ''' <remarks> Assumes that the plugin's active load case is the one from which the constraint value is calculated. </remarks>
        Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

            Dim numberResults As Integer
            Dim obj() As String
            Dim objSta() As Double
            Dim elm() As String
            Dim elmSta() As Double
            Dim loadcase(), stepType() As String
            Dim stepNum(), P(), V2(), V3(), T(), M2(), M3() As Double
            Dim ValueBuffer() As Double

            Dim StatusNo As Integer
            Dim ErrChk As Integer
            Dim ExtremeValue As Double?

            ' Tendon results are read through FrameForce with Name as the object.
            StatusNo = plugin.sapModel.Results.FrameForce(Name, eItemTypeElm.ObjectElm, numberResults, obj, objSta, elm, elmSta, loadcase, _
                                              stepType, stepNum, P, V2, V3, T, M2, M3)
            If StatusNo <> 0 Then
                Throw New System.Exception("Unable to retrieve tendon force constraint values.")
            End If

            ' Component is not consulted here; only Location affects which value is returned.
            ValueBuffer = P ' always the axial force

            ' Apply a manual filter.
            Dim IsOK As Boolean = True
            Dim ValueIndex As Integer = -1
            For i As Integer = 0 To stepNum.Length - 1

                If IsOK Or stepNum(i) = ErrChk Then
                    ' The whole filtration process is different if we're running on a MIN or a MAX versus
                    'if we're doing anything else.

                    Select Case Location
                        ' First accepted row, then the loop stops.
                        Case "EndI"
                            ValueIndex = i
                            Exit For

                        ' The last accepted row wins.
                        Case "EndJ"
                            ValueIndex = i

                        ' Ties keep the earliest row. For axial forces 10, 12, 12 the index is 1.
                        Case "Max"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) > ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                        ' For axial forces 10, 8, 8 the index is 1.
                        Case "Min"
                            If ExtremeValue.HasValue AndAlso _
                                Not (ValueBuffer(i) < ExtremeValue.Value) Then Continue For
                            ExtremeValue = ValueBuffer(i)
                            ValueIndex = i

                    End Select

                End If

            Next

            ' No rows, or an unrecognised Location, leaves ValueIndex at -1 and ends here.
            If ValueIndex < 0 Then Throw New System.Exception("Unable to extract tendon force constraint values.")

            Return ValueBuffer(ValueIndex)
        End Function

#End Region ' IConstraintDefinition Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            ' Version first, then base data, in the same order Deserialize reads them.
            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            ' Versions 0 and 1 share the base layout. A higher version throws.
            Select Case objectVersionTmp
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

#End Region ' Tendon Tension 

End Namespace
