Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for slab wet-concrete loads. Each entry is keyed by ConcretePourName within Name, and
''' the arguments pass through in fixed positional order.
''' </summary>
Friend Class wBMLoadAssignSlabWetConcrete
    Inherits cWrapper(Of cBMLoadAssignSlabWetConcrete)
    Implements cBMLoadAssignSlabWetConcrete

    '''  Gets the wet concrete load information for a given slab wet concrete load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the slab wet concrete load.
    '''  The number of wet concrete loads.
    '''  Each concrete pour group must have both top slab and deck slab defined. 
    '''  If there is no deck slab defined then leave this value blank in the array...
    '''  the program will blank fill this array so you can pass it a zero length array if you are not using the variable.
    '''  Name for the top slab group.
    '''  Slab weight load factor.
    '''  Haunch load factor
    '''  SIP form load factor.
    '''  Bridge superstructure uniform permanent load factor.
    '''  Bridge superstructure uniform temporary load factor
    '''  Any force per length units for both path and deck slabs: Additional permanent loads in addition to slab, haunch and SIP form loads for a particular pour.These loads are treated as dead condition loads that don't get the bridge section uniform load factors.
    '''  Any force per length units for both path and deck slabs: Additional temporary loads in addition to the self weight load of the concrete pour.These loads are treated as dead condition loads that don’t get the bridge section uniform load factors.
    '''  A boolean variable indicating if the slab load assign was automatically assigned by the bridge modeler.
    '''  <para>  12.2 </para>
    Private Function GetAssigns(Name As String, ByRef NumberLoads As Integer, ByRef ConcretePourName() As String, ByRef TopSlabGroup() As String, ByRef SlabWeightFactor() As Double, ByRef HaunchLoadFactor() As Double, ByRef SIPFormLoadFactor() As Double, ByRef BridgeSectPermanentLoadFactor() As Double, ByRef BridgeSectTemporaryLoadFactor() As Double, ByRef AdditionalLoadPermanent() As Double, ByRef AdditionalLoadTemporary() As Double, ByRef ProgramGeneratedLoad() As Boolean) As Integer Implements cBMLoadAssignSlabWetConcrete.GetAssigns
        ' Six of the arrays are Double factors or loads placed side by side. A reordering here
        ' compiles but feeds each value into the wrong slot of the inner call.
        Return ObjInner.GetAssigns(Name, NumberLoads, ConcretePourName, TopSlabGroup, SlabWeightFactor, HaunchLoadFactor, SIPFormLoadFactor, BridgeSectPermanentLoadFactor, BridgeSectTemporaryLoadFactor, AdditionalLoadPermanent, AdditionalLoadTemporary, ProgramGeneratedLoad)
    End Function

    '''  Sets the wet concrete load information for a given slab wet concrete load in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the slab wet concrete load.
    '''  The number of wet concrete loads that will be added.
    '''  Each concrete pour group must have both top slab and deck slab defined. 
    '''  If there is no deck slab defined then leave this value blank in the array...
    '''  the program will blank fill this array so you can pass it a zero length array if you are not using the variable.
    '''  Name for the top slab group.
    '''  Slab weight load factor.
    '''  Haunch load factor
    '''  SIP form load factor.
    '''  Bridge superstructure uniform permanent load factor.
    '''  Bridge superstructure uniform temporary load factor
    '''  Any force per length units for both path and deck slabs: Additional permanent loads in addition to slab, haunch and SIP form loads for a particular pour.These loads are treated as dead condition loads that don't get the bridge section uniform load factors.
    '''  Any force per length units for both path and deck slabs: Additional temporary loads in addition to the self weight load of the concrete pour.These loads are treated as dead condition loads that don’t get the bridge section uniform load factors.
    '''  <para>  12.2 </para>
    Private Function SetAssigns(Name As String, NumberLoads As Integer, ByRef ConcretePourName() As String, ByRef TopSlabGroup() As String, ByRef SlabWeightFactor() As Double, ByRef HaunchLoadFactor() As Double, ByRef SIPFormLoadFactor() As Double, ByRef BridgeSectPermanentLoadFactor() As Double, ByRef BridgeSectTemporaryLoadFactor() As Double, ByRef AdditionalLoadPermanent() As Double, ByRef AdditionalLoadTemporary() As Double) As Integer Implements cBMLoadAssignSlabWetConcrete.SetAssigns
        ' SetAssigns has no ProgramGeneratedLoad array, so that flag can be read but not written
        ' through this adapter. NumberLoads is not compared with the array lengths.
        Return ObjInner.SetAssigns(Name, NumberLoads, ConcretePourName, TopSlabGroup, SlabWeightFactor, HaunchLoadFactor, SIPFormLoadFactor, BridgeSectPermanentLoadFactor, BridgeSectTemporaryLoadFactor, AdditionalLoadPermanent, AdditionalLoadTemporary)
    End Function

    Private Function AddNew(Name As String, ConcretePourName As String, TopSlabGroup As String, SlabWeightFactor As Double, HaunchLoadFactor As Double, SIPFormLoadFactor As Double, BridgeSectPermanentLoadFactor As Double, BridgeSectTemporaryLoadFactor As Double, AdditionalLoadPermanent As Double, AdditionalLoadTemporary As Double) As Integer Implements cBMLoadAssignSlabWetConcrete.AddNew
        ' This is the scalar form of one pour. The five factors and two additional loads keep the
        ' same relative order as in SetAssigns.
        Return ObjInner.AddNew(Name, ConcretePourName, TopSlabGroup, SlabWeightFactor, HaunchLoadFactor, SIPFormLoadFactor, BridgeSectPermanentLoadFactor, BridgeSectTemporaryLoadFactor, AdditionalLoadPermanent, AdditionalLoadTemporary)
    End Function

    Private Function Delete(Name As String, ConcretePourName As String) As Integer Implements cBMLoadAssignSlabWetConcrete.Delete
        ' One pour entry is addressed by its ConcretePourName rather than by an index into the
        ' arrays.
        Return ObjInner.Delete(Name, ConcretePourName)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
