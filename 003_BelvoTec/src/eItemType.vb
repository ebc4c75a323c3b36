' Defines two zero-based selectors whose DispIds run one ahead of their values. The second inserts
' Element at 1, so Group is 1 but GroupElm is 2, and converting between them by number gives a
' different member.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("603467B5-1FCE-4BF2-BCD8-534DBD837F77")>
Public Enum eItemType
    <System.Runtime.InteropServices.DispId(1)> Objects = 0

    <System.Runtime.InteropServices.DispId(2)> Group = 1
    <System.Runtime.InteropServices.DispId(3)> SelectedObjects = 2
End Enum

<System.Runtime.InteropServices.Guid("19807B2F-E7CE-4EFA-9488-B2B4659BAE44")>
Public Enum eItemTypeElm
    <System.Runtime.InteropServices.DispId(1)> ObjectElm = 0

    <System.Runtime.InteropServices.DispId(2)> Element = 1
    <System.Runtime.InteropServices.DispId(3)> GroupElm = 2
    <System.Runtime.InteropServices.DispId(4)> SelectionElm = 3
End Enum
