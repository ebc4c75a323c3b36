' Members of the core library that the template library (001 + 007 ExtendedTemplates) uses.

Partial Public Class cModelNamed
    ''' <summary>
    ''' Adds the object's children under its node in a model tree; the base object has none.
    ''' </summary>
    Public Overridable Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
    End Sub
End Class

''' <summary>The error codes the template classes throw (as cException kinds).</summary>
Public NotInheritable Class cError
    Public Const mNoStreamReader As cException.eType = cException.eType.StreamNotInstantiated
    Public Const mNoStreamWriter As cException.eType = cException.eType.WriterIsNothing
    Public Const mInvalidClassVersion As cException.eType = cException.eType.IncompatibleClassVersion
    Public Const mcEBADARGUMENTS As cException.eType = cException.eType.BadArgument
    Public Const mcEINVALIDARGUMENTS As cException.eType = cException.eType.InvalidArguments
End Class

''' <summary>The stream error codes of the common classes (as cException kinds).</summary>
Public NotInheritable Class cCommonException
    Public NotInheritable Class eType
        Public Const eStreamNoDataRead As cException.eType = cException.eType.StreamNotInstantiated
        Public Const eStreamIncompatibleVersion As cException.eType = cException.eType.ReadIncompatibleVersion
    End Class
End Class
