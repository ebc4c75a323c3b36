' Supplies modal property-grid editors for layered soil K data and cable diameter arrays, along
' with the soil data classes and a list of bridge components. The soil editor copies each layer's
' thickness and Ks into a two-column DataTable, with headers built from xApp.UnitLabel, and shows
' it in fArrayEditor1D. On OK it rebuilds the layer list from the returned table, changing the
' same object it returns. The cable editor passes the value straight into the dialog's second
' column and returns what comes back on OK. Both editors show any exception in a message box and
' return the value they were given.
Imports System.Drawing.Design
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil

Public Class cSoilDataForKEditor


    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Try
            Dim lUnitLen As cDisplayUnit.eType = cDisplayUnit.eType.Unit_Length
            Dim lUnit1N As cDisplayUnit.eType = cDisplayUnit.eType.Unit_1N
            Dim lStrLen As String = xApp.UnitLabel(lUnitLen)
            Dim lStrN As String = xApp.UnitLabel(lUnit1N)
            Dim lArrDlg As New fArrayEditor1D
            Dim lArrTable As New DataTable

            lArrDlg.ShowDefault = False
            lArrDlg.Column1Unit = lUnitLen
            lArrDlg.Column2Unit = lUnit1N

            lArrTable.Columns.Add(String.Format("Layer Thickness, {0}", lStrLen))
            lArrTable.Columns.Add(String.Format("Ks, {0}", lStrN))
            ' If the value was made with the parameterless constructor, Layers is Nothing, so the
            ' loop throws and the outer Catch returns the value unedited.
            Dim lVal As cSoilDataForK = value
            For Each lO As cSoilKVal In lVal.Layers
                Dim lRow As DataRow = lArrTable.NewRow
                lRow.ItemArray = New Object() {lO.Thickness, lO.KVal}
                lArrTable.Rows.Add(lRow)
            Next

            lArrDlg.Text = "KS"
            lArrDlg.DataSource = lArrTable
            Try
                If lArrDlg.ShowDialog() = DialogResult.OK Then
                    ' lVal is the same reference as value, so replacing its Layers here is what
                    ' makes Return value carry the edit. On Cancel the layers stay as they were.
                    lVal.UpdateFromDataTable(lArrDlg.DataSource)
                End If
            Finally
                ' Runs even when UpdateFromDataTable throws on a bad cell, so the dialog is
                ' released before the outer Catch shows the error.
                lArrDlg.Dispose()
            End Try
            Return value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return value
        End Try
        Return Nothing
    End Function
End Class

Public Class cCableDiametersEditor
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Try
            Dim lUnit As String = xApp.UnitLabel(cDisplayUnit.eType.Unit_Length)
            Dim lCaption As String = String.Format("Diameter, {0}", lUnit)
            Dim lArrDlg As New fArrayEditor1D
            lArrDlg.Text = "Cable Diameters"
            lArrDlg.CaptionColumn1 = "Cables"
            lArrDlg.CaptionColumn2 = lCaption
            ' On Cancel the original array passed in here is what gets returned.
            lArrDlg.Column2 = value
            lArrDlg.CaptionPrefix = "Cable"
            lArrDlg.Column2Unit = cDisplayUnit.eType.Unit_Length
            If lArrDlg.ShowDialog() = DialogResult.OK Then
                value = lArrDlg.Column2
            End If
            lArrDlg.Dispose()
            Return value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return value
        End Try
        Return Nothing
    End Function

End Class

Public Class cSoilDataForK
    Public Layers As List(Of cSoilKVal)

    Public UseAsDefult As Boolean
    Public Sub New()

    End Sub

    Public Sub New(ByVal inNLayer As Integer, ByVal inTh As Double, ByVal inKVal As Double)
        Layers = New List(Of cSoilKVal)
        For i As Integer = 0 To inNLayer - 1
            Layers.Add(New cSoilKVal(inTh, inKVal))
        Next
    End Sub

    ''' <summary>
    ''' Pads only the last layer so the layers reach the given total, for example layers 2 and 3
    ''' with a total of 10 make the last layer 8. If the sum already meets or exceeds the total,
    ''' nothing changes. With no layers, lNRow is -1, and any positive total throws on Layers(-1).
    ''' </summary>
    Public Sub FixLayers(ByVal inTotalThickness As Double)
        Dim lCrntTk As Double = 0
        Dim lNRow As Integer = Layers.Count - 1
        For i As Integer = 0 To lNRow
            lCrntTk += Layers(i).Thickness
        Next
        If lCrntTk < inTotalThickness Then
            Layers(lNRow).Thickness += (inTotalThickness - lCrntTk)
        End If
    End Sub

    ''' <summary>
    ''' Builds new cSoilKVal objects, so editing the clone's layers leaves this instance untouched.
    ''' </summary>
    Public Function Clone() As cSoilDataForK
        Dim lClone As New cSoilDataForK
        lClone.UseAsDefult = UseAsDefult
        lClone.Layers = New List(Of cSoilKVal)
        For i As Integer = 0 To Layers.Count - 1
            lClone.Layers.Add(New cSoilKVal(Layers(i).Thickness, Layers(i).KVal))

        Next
        Return lClone
    End Function
    Public Overrides Function ToString() As String

        ' Text the property grid shows in place of the layer data.
        Return String.Format("<Click to Modify ({0} values)>", Layers.Count)
    End Function

    ''' <summary>
    ''' Column 0 is read as thickness and column 1 as K. The new list is assigned only after every
    ''' row converts, so a CDbl failure leaves the old layers in place.
    ''' </summary>
    Public Sub UpdateFromDataTable(ByVal inDataTable As DataTable)
        Dim lLayers As New List(Of cSoilKVal)
        For i As Integer = 0 To inDataTable.Rows.Count - 1
            lLayers.Add(New cSoilKVal(CDbl(inDataTable.Rows(i)(0)), CDbl(inDataTable.Rows(i)(1))))
        Next
        Layers = lLayers
    End Sub

End Class

Public Class cSoilKVal
    Public KVal As Double
    Public Thickness As Double
    Public Sub New(ByVal inThicknes As Double, ByVal inK As Double)
        Thickness = inThicknes
        KVal = inK
    End Sub
End Class

Public Class cBridgeComponents
    Inherits List(Of cBridgeComponent)

    ''' <summary>
    ''' Compares exact runtime types, so an instance of a derived class is not counted as its base
    ''' type.
    ''' </summary>
    Public Function GetObjectCount(ByVal inObj As cBridgeComponent) As Integer
        Dim lNumb As Integer = 0
        For Each lO As cBridgeComponent In Me
            If lO.GetType Is inObj.GetType Then
                lNumb += 1
            End If
        Next
        Return lNumb
    End Function

    Public Function NameExists(ByVal inName As String) As Boolean
        ' Each element is cast to cModelNamed as it is enumerated, and the loop returns on the
        ' first matching name.
        For Each lO As cModelNamed In Me
            If lO.Name = inName Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function Clone() As cBridgeComponents
        Dim lOut As New cBridgeComponents
        For Each lObj As cBridgeComponent In Me
            ' Copies each component through its own Clone method into a new list.
            lOut.Add(lObj.Clone)
        Next
        Return lOut
    End Function
End Class
