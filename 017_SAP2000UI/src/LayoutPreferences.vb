' Declares LayoutPreferences as an empty class in the SAP2000UI namespace, with no members.
Imports ZENLELIX.Common.Documents
Imports SAP2000 = ZENLELIX.Common.Documents.SAP2000
Imports ZENLELIX.Common.Documents.SAP2000
Imports ZENLELIX.Common.Framework
Namespace SAP2000UI
Public Class LayoutPreferences
End Class
End Namespace
