' Members of the core library that the template library (001 + 007 ExtendedTemplates) uses.

''' <summary>
''' A model object with a name: the grid objects of the templates read and write their parent's
''' Name and Alive through it.
''' </summary>
Partial Public Class cModelNamed
    Inherits cModelBase

    Private m_Name As String = ""

    ''' <summary>False once the object is deleted from its model.</summary>
    Public Alive As Boolean = True

    Public Overridable Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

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
