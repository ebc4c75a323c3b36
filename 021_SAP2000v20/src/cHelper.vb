' Declares three COM-visible calls that each return a cOAPI, located by full path, type name or
' ProgID.
Imports System.Runtime.InteropServices

<Guid("69d59b96-3322-4b76-9c68-77bed2340f9f")> _
  Public Interface cHelper
  <DispId(1)> _
  Function CreateObject(ByVal fullPath As String) As SAP2000v20.cOAPI

  <DispId(2)> _
  Function GetObject(ByVal typeName As String) As SAP2000v20.cOAPI

  <DispId(3)> _
  Function CreateObjectProgID(ByVal progID As String) As SAP2000v20.cOAPI

End Interface
