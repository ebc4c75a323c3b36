' Maps the integer class tags stored in serialized data back to the .NET types to instantiate when
' reading. The delegate field wraps ObjFactory so it can be handed to the serializer factory. The
' tag constants are grouped by hundreds: 0 to 9 are constraint definitions, 100 and 101 are load
' assignments, and 200 to 202 are optimization data. Tag values must stay fixed, because changing
' one makes existing saved data resolve to a different type or to none.
Imports ZENLELIX.Serializer
Namespace CytaBex
Friend Module ObjectFactory

	''' <summary>
	''' Delegate bound to ObjFactory, passed to the serializer to look up types from tags.
	''' </summary>
	Public GetSerializedObjType As New cSerializerFactory.GetSerializedObjType(AddressOf ObjFactory)

	''' <summary>
	''' Tags must be unique, because a duplicate value is only ever matched by its first Case in
	''' ObjFactory.
	''' </summary>
	Friend Const ClassTag_ConstraintDefinitionCollection = 0
	Friend Const ClassTag_ConstraintDefTypeBridgeForce = 1
	Friend Const ClassTag_ConstraintDefTypeCableTension = 2
	Friend Const ClassTag_ConstraintDefTypeFrameForce = 3
	Friend Const ClassTag_ConstraintDefTypeGeneralizedDisplacement = 4
	Friend Const ClassTag_ConstraintDefTypeJointDisplacement = 5
	Friend Const ClassTag_ConstraintDefTypeJointReaction = 6
	Friend Const ClassTag_ConstraintDefTypeLinkDeformation = 7
	Friend Const ClassTag_ConstraintDefTypeLinkForce = 8
	Friend Const ClassTag_ConstraintDefTypeTendonTension = 9
	Friend Const ClassTag_LoadAssignmentCollection = 100
	Friend Const ClassTag_LoadAssignment = 101
	Friend Const ClassTag_LoadOptimizationDataLinear = 200
	Friend Const ClassTag_LoadOptimizationDataNonlinear = 201
	Friend Const ClassTag_LoadOptimizationDataStaged = 202

	''' <summary>
	''' Sets outObjType and returns True for a known tag, so tag 201 yields
	''' LoadOptimizationDataNonlinear. An unknown tag returns False and leaves outObjType untouched,
	''' so callers must check the result.
	''' </summary>
	Friend Function ObjFactory(ByVal inObjTypeTag As Integer, ByRef outObjType As Type) As Boolean

		ObjFactory = True
		Select Case inObjTypeTag
			Case ClassTag_ConstraintDefinitionCollection
				outObjType = GetType(ConstraintDefinitionCollection)
			Case ClassTag_ConstraintDefTypeBridgeForce
				outObjType = GetType(ConstraintDefTypeBridgeForce)
			Case ClassTag_ConstraintDefTypeCableTension
				outObjType = GetType(ConstraintDefTypeCableTension)
			Case ClassTag_ConstraintDefTypeFrameForce
				outObjType = GetType(ConstraintDefTypeFrameForce)
			Case ClassTag_ConstraintDefTypeGeneralizedDisplacement
				outObjType = GetType(ConstraintDefTypeGeneralizedDisplacement)
			Case ClassTag_ConstraintDefTypeJointDisplacement
				outObjType = GetType(ConstraintDefTypeJointDisplacement)
			Case ClassTag_ConstraintDefTypeJointReaction
				outObjType = GetType(ConstraintDefTypeJointReaction)
			Case ClassTag_ConstraintDefTypeLinkDeformation
				outObjType = GetType(ConstraintDefTypeLinkDeformation)
			Case ClassTag_ConstraintDefTypeLinkForce
				outObjType = GetType(ConstraintDefTypeLinkForce)
			Case ClassTag_ConstraintDefTypeTendonTension
				outObjType = GetType(ConstraintDefTypeTendonTension)
			Case ClassTag_LoadAssignmentCollection
				outObjType = GetType(LoadAssignmentCollection)
			Case ClassTag_LoadAssignment
				outObjType = GetType(LoadAssignment)
			Case ClassTag_LoadOptimizationDataLinear
				outObjType = GetType(LoadOptimizationDataLinear)
			Case ClassTag_LoadOptimizationDataNonlinear
				outObjType = GetType(LoadOptimizationDataNonlinear)
			Case ClassTag_LoadOptimizationDataStaged
				outObjType = GetType(LoadOptimizationDataStaged)
			Case Else
				ObjFactory = False
		End Select

	End Function

End Module
End Namespace
