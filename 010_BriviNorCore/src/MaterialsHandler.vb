' Exposes the concrete materials of one shared model: it lists their names and translates between
' a material name and the last value GetMaterial reports for it. Until Initialize stores a
' non-null model, the lookups fall back to their input or a placeholder result. Each lookup
' fetches the concrete name list again on every call instead of caching it. Name matches use
' CompareMethod.Text, so case is ignored.
Imports BelvoTec
Public Class MaterialsHandler

#Region " DECLARATIONS "
    ''' <summary>
    ''' Shared by every method. It stays Nothing until Initialize receives a non-null model.
    ''' </summary>
    Shared ZenleLixSapModel As BelvoTec.cSapModel

#End Region

#Region " PROPERTIES "
    Public Shared ReadOnly Property IsInitialized As Boolean
        Get
            Return ZenleLixSapModel IsNot Nothing
        End Get
    End Property
#End Region

#Region " CONSTRUCTORS "
    Public Shared Sub Initialize(inZenleLixSapModel As BelvoTec.cSapModel)
        ' Only the first non-null model is kept and later calls are ignored. A call with Nothing
        ' leaves the class uninitialized, so a later call can still set it.
        If IsInitialized Then Return
        ZenleLixSapModel = inZenleLixSapModel
    End Sub
#End Region

#Region " SERVICES "
    Public Shared Sub GetDescriptionList(ByRef DescriptionList() As String)
        Dim Count As Int32 = 0
        Dim Names() As String = Nothing
        If ZenleLixSapModel IsNot Nothing Then
            ZenleLixSapModel.PropMaterial.GetNameList(Count, Names, eMatType.Concrete)
        End If
        ' With no model or no concrete materials, the caller still gets a one-element array whose
        ' only entry is Nothing, not an empty array.
        If Count = 0 Then
            ReDim DescriptionList(0)
        Else
            ReDim DescriptionList(Count - 1)
            For i As Integer = 0 To Count - 1
                DescriptionList(i) = Names(i)
            Next i
        End If
    End Sub
    ''' <summary>
    ''' An empty ByRef identifier picks the first concrete material and also writes that material's
    ''' reported value back through the argument. Otherwise the first material whose reported value
    ''' matches, ignoring case, supplies the returned name. With no match, no materials or no model,
    ''' the identifier comes back unchanged.
    ''' </summary>
    Public Shared Function GetMaterialName(ByRef materialGuid As String) As String
        If ZenleLixSapModel IsNot Nothing Then
            Dim iCount As Int32 = 0
            Dim materialNames() As String = Nothing
            Dim materialType As eMatType = eMatType.Concrete
            Dim MatWeight As Int32
            Dim MatB As String = ""
            Dim MatName As String = ""
            ZenleLixSapModel.PropMaterial.GetNameList(iCount, materialNames, eMatType.Concrete)
            If iCount > 0 Then
                If materialGuid = "" Then
                    ZenleLixSapModel.PropMaterial.GetMaterial(materialNames(0), materialType, MatWeight, MatB, MatName)
                    materialGuid = MatName
                    Return materialNames(0)
                Else
                    For i As Integer = 1 To iCount
                        ZenleLixSapModel.PropMaterial.GetMaterial(materialNames(i - 1), materialType, MatWeight, MatB, MatName)
                        If (StrComp(materialGuid, MatName, CompareMethod.Text) = 0) Then
                            Return materialNames(i - 1)
                        End If
                    Next
                End If
            End If
        End If
        Return materialGuid
    End Function
    ''' <summary>
    ''' The ByRef identifier is first set to the given name. If a concrete material of that name
    ''' exists, the identifier is replaced by GetMaterial's last output for it. For example, with
    ''' names {"C25","C30"}, "c30" matches "C30"; with no match the name itself stays as the
    ''' identifier.
    ''' </summary>
    Public Shared Function SetMaterial(ByRef materialGuid As String, byMaterialName As String) As String
        materialGuid = byMaterialName
        If ZenleLixSapModel IsNot Nothing Then
            Dim iCount As Int32 = 0
            Dim materialNames() As String = Nothing
            Dim materialType As eMatType = eMatType.Concrete
            Dim MatWeight As Int32
            Dim MatB As String = ""
            Dim MatName As String = ""
            ZenleLixSapModel.PropMaterial.GetNameList(iCount, materialNames, eMatType.Concrete)
            If iCount > 0 Then
                For i As Integer = 1 To iCount
                    If (StrComp(byMaterialName, materialNames(i - 1), CompareMethod.Text) = 0) Then
                        ZenleLixSapModel.PropMaterial.GetMaterial(materialNames(i - 1), materialType, MatWeight, MatB, MatName)
                        materialGuid = MatName
                        Exit For
                    End If
                Next
            End If
        End If
        Return materialGuid
    End Function
#End Region

#Region " CLASS CONVERSIONS "
    ''' <summary>
    ''' Returns the trimmed text only when it names an existing concrete material, and blank text
    ''' gives an empty string. Any other value, or any call before Initialize, comes back as the
    ''' original untrimmed object.
    ''' </summary>
    Public Shared Function ConvertFrom(ByVal Value As Object) As Object
        If ZenleLixSapModel IsNot Nothing Then
            Dim strValue As String = Trim(CStr(Value))
            If strValue = "" Then
                Return ""
            Else
                Dim iCount As Int32 = 0
                Dim materialNames() As String = Nothing
                If ZenleLixSapModel IsNot Nothing Then
                    ZenleLixSapModel.PropMaterial.GetNameList(iCount, materialNames, eMatType.Concrete)
                End If
                For i As Integer = 1 To iCount
                    If (StrComp(strValue, materialNames(i - 1), CompareMethod.Text) = 0) Then
                        Return strValue
                    End If
                Next
            End If
        End If
        Return Value
    End Function
    ''' <summary>
    ''' Blank input yields the first concrete material. An unknown name shows a message box and also
    ''' yields the first material. A known name is returned trimmed, and with no materials the
    ''' trimmed text passes through.
    ''' </summary>
    Public Shared Function ConvertTo(ByVal Value As Object) As Object
        If ZenleLixSapModel IsNot Nothing Then
            Dim strValue As String = Trim(CStr(Value))
            Dim iCount As Int32 = 0
            Dim materialNames() As String = Nothing
            If ZenleLixSapModel IsNot Nothing Then
                ZenleLixSapModel.PropMaterial.GetNameList(iCount, materialNames, eMatType.Concrete)
            End If
            If iCount > 0 Then
                If (strValue = "" Or strValue = Nothing) Then
                    Return materialNames(0)
                Else
                    For i As Integer = 1 To iCount
                        If (StrComp(strValue, materialNames(i - 1), CompareMethod.Text) = 0) Then
                            Return strValue
                        End If
                    Next
                    MsgBox("Invalid material name! Reset to default value.")
                    Return materialNames(0)
                End If
            Else
                Return strValue
            End If
        End If
        Return Value
    End Function
#End Region

End Class
