Imports System.ComponentModel

Namespace SAP2000UI
''' <summary>
''' Lower-triangle entry of the 15 off-diagonal coupled stiffness terms only.
''' </summary>
Public Class AssignJointSpringsCoupledView
    Inherits ZENLELIX.Core.UI.ViewBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
End Namespace
