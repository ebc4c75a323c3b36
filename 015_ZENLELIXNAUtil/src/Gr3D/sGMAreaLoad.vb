' Holds one area load read from attribute name/value pairs. A missing LoadType becomes Uniform, a
' missing LoadCase becomes Dead, and a missing Value becomes 0.0.
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
    Public Structure sGMAreaLoad
        Public LoadType As String
        Public LoadCase As String
        Public Value As Double
        Public Params As sParameterInTextSet
        Public Sub New(ByVal inAttrPairList() As String)
            MyClass.New()
            LoadType = Common.cXMLFile.FindStrAttrFromPairList(inAttrPairList, "LoadType", "Uniform")
            LoadCase = Common.cXMLFile.FindStrAttrFromPairList(inAttrPairList, "LoadCase", "Dead")
            Value = Common.cXMLFile.FindDblAttrFromPairList(inAttrPairList, "Value", 0.0)
        End Sub
    End Structure
End Namespace
