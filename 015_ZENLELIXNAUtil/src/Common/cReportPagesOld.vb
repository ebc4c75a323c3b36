Namespace Common
Public Class cReportPagesOld
    Inherits cBaseObjectCollection

    ''' <summary>
    ''' Only constructs the page; the caller must still Add it.
    ''' </summary>
    Public Function NewDesignOutPage() As cReportPageOld
        NewDesignOutPage = New cReportPageOld(8, 10.5, 1, 0.5, 0.5, 0.25, ReportPageStyles.DesignReport)
    End Function
    ''' <summary>
    ''' A page with an empty IDName is named after its 1-based position once added, so the third
    ''' page gets "3".
    ''' </summary>
    Public Overloads Sub Add(ByVal inObj As cReportPageOld, Optional ByVal inKey As String = "")
        If inKey = "" Then inKey = inObj.IDName
        MyBase.Add(inObj)
        If inObj.IDName = "" Then inObj.IDName = Count()
    End Sub
    ''' <summary>
    ''' Adds the default page without the IDName numbering that Add applies.
    ''' </summary>
    Public Overloads Function AddNew() As cReportPageOld
        Dim outObj As New cReportPageOld
        MyBase.Add(outObj)
        Return outObj
    End Function
    Public Overloads Sub Remove(ByVal Index As Integer)
        If Index > Count() - 1 Or Index < 0 Then Exit Sub
        RemoveAt(Index)
    End Sub
    Public Overloads ReadOnly Property Item(ByVal Index As Integer) As cReportPageOld
        Get
            ' Returns Nothing past the end, as the base Item does.
            Item = MyBase.Item(Index)
        End Get
    End Property
End Class
End Namespace
