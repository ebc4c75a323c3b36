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
