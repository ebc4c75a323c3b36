' Opens the AssignGroupView class in the SAP2000UI namespace without adding any members.
Namespace SAP2000UI
Public Class AssignGroupView

End Class
End Namespace
