' Builds a grid for editing one joint offset per point position across the currently selected area
' objects, with read-only columns that show which point each selected area has at that position.
' The constructor refreshes point and area data through callbacks and collects the names of live,
' selected areas in sorted order. It turns those names into area indices and creates one row per
' point position, up to the largest point count among those areas. Each row holds a 1-based
' position number and the offset stored at the same index of the Offset array. The grid then asks
' SetDataGridColumn for each column, area columns past the number of selected areas are refused,
' and OK writes the edited offsets back into Offset.
Imports System.ComponentModel
Imports ZENLELIX
Imports ZENLELIX.Core.UI

Namespace SAP2000UI

''' <summary>
''' Holds the working Offset array, the row collection bound to the grid, one column-info object per
''' column, and the ordered area indices that link the AreaN columns to the selected areas.
''' </summary>
Public Class AssignAreaJointOffsetOverwritesByPointsTabularViewModel

    Inherits ViewModelBaseTabular

    ''' <summary>
    ''' Used as 1-based: rows read and write indices 1 through the row count, and element 0 is never
    ''' touched here. After OK it holds the accepted values for the caller to read back.
    ''' </summary>
    Public Offset() As Double


#Region "Properties"

    ''' <summary>
    ''' One grid row. It holds a point position, the offset for that position, and the point name at
    ''' that position for up to ten selected areas, in the same order as indexList.
    ''' </summary>
    Public Class cAreaJointOffsetOverwritesTabular

        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


        Private m_PointNumber As Integer
        Private m_Offset As Double
        ''' <summary>
        ''' Backing fields for Area1 to Area10 keep their default Nothing unless the constructor
        ''' assigns them or Initialize is called, because New does not call Initialize.
        ''' </summary>
        Private m_Area1 As String
        Private m_Area2 As String
        Private m_Area3 As String
        Private m_Area4 As String
        Private m_Area5 As String
        Private m_Area6 As String
        Private m_Area7 As String
        Private m_Area8 As String
        Private m_Area9 As String
        Private m_Area10 As String

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Resets every field directly instead of going through the setters, so no PropertyChanged
        ''' is raised. The result is set to True on every path, so callers cannot use it to detect
        ''' failure.
        ''' </summary>
        Public Function Initialize() As Boolean

            m_PointNumber = 0
            m_Offset = 0
            m_Area1 = ""
            m_Area2 = ""
            m_Area3 = ""
            m_Area4 = ""
            m_Area5 = ""
            m_Area6 = ""
            m_Area7 = ""
            m_Area8 = ""
            m_Area9 = ""
            m_Area10 = ""

            Initialize = True

            Return Initialize

        End Function

        ''' <summary>
        ''' Copies the backing fields through an object initializer, which works because the nested
        ''' class can reach the private members of another instance of itself. No setter runs and no
        ''' change notification is raised, and the handlers attached to this row are not carried
        ''' over to the copy.
        ''' </summary>
        Public Function Clone() As cAreaJointOffsetOverwritesTabular

            Clone = New cAreaJointOffsetOverwritesTabular With
                    {
                        .m_PointNumber = Me.m_PointNumber,
                        .m_Offset = Me.m_Offset,
                        .m_Area1 = Me.m_Area1,
                        .m_Area2 = Me.m_Area2,
                        .m_Area3 = Me.m_Area3,
                        .m_Area4 = Me.m_Area4,
                        .m_Area5 = Me.m_Area5,
                        .m_Area6 = Me.m_Area6,
                        .m_Area7 = Me.m_Area7,
                        .m_Area8 = Me.m_Area8,
                        .m_Area9 = Me.m_Area9,
                        .m_Area10 = Me.m_Area10
                    }

            Return Clone

        End Function

        ''' <summary>
        ''' The position number is assigned once by the constructor as 1, 2, 3 and so on, and
        ''' SetDataGridColumn shows it as a centred, read-only column.
        ''' </summary>
        <UnitTypeAttribute(ZenvoTia.cDisplayUnit.eType.NoUnit), _
        MultiValueConverterAttribute(GetType(TextBoxUnitConverter))> _
        Public Property PointNumber() As Integer
            Get
                PointNumber = m_PointNumber
            End Get
            Set(ByVal Value As Integer)
                m_PointNumber = Value
                ' The property name passed to the event is built from a lambda over the property,
                ' not typed as a literal string, so it matches the name that SetDataGridColumn
                ' compares against.
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.PointNumber))
            End Set
        End Property
        ''' <summary>
        ''' The only value the user edits. OK copies it into Offset at the row's position.
        ''' </summary>
        Public Property Offset() As Double
            Get
                Offset = m_Offset
            End Get
            Set(ByVal Value As Double)
                m_Offset = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Offset))
            End Set
        End Property
        ''' <summary>
        ''' Read-only view of m_Area1 that carries the area-joint text unit type. It raises no
        ''' notification of its own, and every area column in SetDataGridColumn names this property
        ''' as its binding path.
        ''' </summary>
        <UnitTypeAttribute(ZenvoTia.cDisplayUnit.eType.AreaJointText)> _
        Public ReadOnly Property Area() As String
            Get
                Area = m_Area1
            End Get
        End Property
        Public Property Area1() As String
            Get
                Area1 = m_Area1
            End Get
            Set(ByVal Value As String)
                m_Area1 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area1))
            End Set
        End Property
        Public Property Area2() As String
            Get
                Area2 = m_Area2
            End Get
            Set(ByVal Value As String)
                m_Area2 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area2))
            End Set
        End Property
        Public Property Area3() As String
            Get
                Area3 = m_Area3
            End Get
            Set(ByVal Value As String)
                m_Area3 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area3))
            End Set
        End Property
        Public Property Area4() As String
            Get
                Area4 = m_Area4
            End Get
            Set(ByVal Value As String)
                m_Area4 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area4))
            End Set
        End Property
        Public Property Area5() As String
            Get
                Area5 = m_Area5
            End Get
            Set(ByVal Value As String)
                m_Area5 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area5))
            End Set
        End Property
        Public Property Area6() As String
            Get
                Area6 = m_Area6
            End Get
            Set(ByVal Value As String)
                m_Area6 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area6))
            End Set
        End Property
        Public Property Area7() As String
            Get
                Area7 = m_Area7
            End Get
            Set(ByVal Value As String)
                m_Area7 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area7))
            End Set
        End Property
        Public Property Area8() As String
            Get
                Area8 = m_Area8
            End Get
            Set(ByVal Value As String)
                m_Area8 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area8))
            End Set
        End Property
        Public Property Area9() As String
            Get
                Area9 = m_Area9
            End Get
            Set(ByVal Value As String)
                m_Area9 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area9))
            End Set
        End Property
        Public Property Area10() As String
            Get
                Area10 = m_Area10
            End Get
            Set(ByVal Value As String)
                m_Area10 = Value
                OnPropertyChanged(ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area10))
            End Set
        End Property


        ''' <summary>
        ''' The event is raised only when at least one handler is attached. PropertyChangedEvent is
        ''' the hidden backing field that the language creates for the PropertyChanged event.
        ''' </summary>
        Protected Sub OnPropertyChanged(ByVal strPropertyName As String)

            'to change this please see the guidelines at: http://support.microsoft.com/kb/813833
            If (PropertyChangedEvent IsNot Nothing) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strPropertyName))
            End If

        End Sub

    End Class

    ''' <summary>
    ''' The collection the grid binds to, in point-position order. Row k, counting from 0, stands
    ''' for position k + 1.
    ''' </summary>
    Private _ItemList As ObjectModel.ObservableCollection(Of cAreaJointOffsetOverwritesTabular)
    ''' <summary>
    ''' Each column-info field is read through its property and passed to
    ''' SetDataGridTextColumnBinding when that column is set up.
    ''' </summary>
    Private _PointNumberInfo As cDataGridColumnInfo
    Private _OffsetInfo As cDataGridColumnInfo
    Private _Area1Info As cDataGridColumnInfo
    Private _Area2Info As cDataGridColumnInfo
    Private _Area3Info As cDataGridColumnInfo
    Private _Area4Info As cDataGridColumnInfo
    Private _Area5Info As cDataGridColumnInfo
    Private _Area6Info As cDataGridColumnInfo
    Private _Area7Info As cDataGridColumnInfo
    Private _Area8Info As cDataGridColumnInfo
    Private _Area9Info As cDataGridColumnInfo
    Private _Area10Info As cDataGridColumnInfo

    Public Property PointNumberInfo() As cDataGridColumnInfo
        Get
            PointNumberInfo = _PointNumberInfo
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _PointNumberInfo = Value
        End Set
    End Property
    Public Property OffsetInfo() As cDataGridColumnInfo
        Get
            OffsetInfo = _OffsetInfo
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _OffsetInfo = Value
        End Set
    End Property
    Public Property Area1Info() As cDataGridColumnInfo
        Get
            Area1Info = _Area1Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area1Info = Value
        End Set
    End Property
    Public Property Area2Info() As cDataGridColumnInfo
        Get
            Area2Info = _Area2Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area2Info = Value
        End Set
    End Property
    Public Property Area3Info() As cDataGridColumnInfo
        Get
            Area3Info = _Area3Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area3Info = Value
        End Set
    End Property
    Public Property Area4Info() As cDataGridColumnInfo
        Get
            Area4Info = _Area4Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area4Info = Value
        End Set
    End Property
    Public Property Area5Info() As cDataGridColumnInfo
        Get
            Area5Info = _Area5Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area5Info = Value
        End Set
    End Property
    Public Property Area6Info() As cDataGridColumnInfo
        Get
            Area6Info = _Area6Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area6Info = Value
        End Set
    End Property
    Public Property Area7Info() As cDataGridColumnInfo
        Get
            Area7Info = _Area7Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area7Info = Value
        End Set
    End Property
    Public Property Area8Info() As cDataGridColumnInfo
        Get
            Area8Info = _Area8Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area8Info = Value
        End Set
    End Property
    Public Property Area9Info() As cDataGridColumnInfo
        Get
            Area9Info = _Area9Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area9Info = Value
        End Set
    End Property
    Public Property Area10Info() As cDataGridColumnInfo
        Get
            Area10Info = _Area10Info
        End Get
        Set(ByVal Value As cDataGridColumnInfo)
            _Area10Info = Value
        End Set
    End Property
    ''' <summary>
    ''' Area indices in the order of the sorted names. Entry n - 1 feeds the AreaN column and its
    ''' header. It is filled once in the constructor and later read by GetAreaHeaderText.
    ''' </summary>
    Private indexList As New List(Of Integer)

#End Region

    ''' <summary>
    ''' Precondition: a non-null offset array must have at least as many elements as the largest
    ''' point count plus one, because the row loop reads indices 1 through that count.
    ''' </summary>
    Public Sub New(ByVal offset() As Double, _
                   Optional ByVal viewAction As eViewAction = eViewAction.NotSpecified)

        'Initialize Me.Offset
        If offset Is Nothing Then
            ' With no array supplied, ReDim 100 gives 101 elements, indices 0 to 100. That covers
            ' the 100 rows built when no area is selected.
            ReDim Me.Offset(100)
        Else
            ' Works on a copy, so the caller's array is not changed while the grid is being
            ' edited. Accepted values are only found in Me.Offset after OK.
            Me.Offset = CType(offset.Clone(), Double())
        End If

        ' Refreshes the shared point and area tables before anything reads their counts, selection
        ' flags or point lists below.
        CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
        CallBackDefinitions.GetAreaObjects(SAPData.NumberAreaObjects, SAPData.AreaObjects)

        ' An unspecified action falls back to the default one, and Properties is treated as
        ' Modify, before the result is stored for the base class.
        If viewAction = eViewAction.NotSpecified Then viewAction = DefaultViewAction()
        If viewAction = eViewAction.Properties Then viewAction = eViewAction.Modify
        _ActualViewAction = viewAction

        _ItemList = New ObjectModel.ObservableCollection(Of cAreaJointOffsetOverwritesTabular)

        ' Despite its name, this list gathers area object names. The area tables are scanned from
        ' index 1 to NumberAreaObjects.
        Dim frameList As New List(Of String)
        For i As Integer = 1 To SAPData.NumberAreaObjects
            ' Areas that are no longer alive, and areas that are not selected, are skipped.
            If SAPData.AreaObjects(i).alive AndAlso SAPData.AreaObjects(i).Selected Then
                frameList.Add(SAPData.AreaObjects(i).name)
            End If
        Next i
        ' Sorting the names fixes the left-to-right order of the area columns. For example, a
        ' selection of B2 then A1 becomes A1 then B2, so A1 fills the Area1 column.
        If frameList.Count > 1 Then ZenvoTia.fFormBaseZero.SortListBoxLabels(frameList)

        If frameList.Count > 0 Then
            For i As Integer = 0 To frameList.Count - 1
                ' Each sorted name is turned back into its index in the area table, so indexList
                ' follows the sorted name order and not the table order.
                indexList.Add(CallBackDefinitions.GetIndex("AreaObject", SAPData.NumberAreaObjects, frameList(i)))
            Next i
        End If

        ' With no area selected, the table gets 100 rows. Otherwise it gets the largest point
        ' count among the selected areas: areas with 3 and 4 points give 4 rows, and selected
        ' areas that all have 0 points give no rows.
        Dim numpnts As Integer = 100
        If indexList.Count > 0 Then
            numpnts = 0
            For i As Integer = 0 To indexList.Count - 1
                If SAPData.AreaObjects(indexList(i)).numpnts > numpnts Then
                    numpnts = SAPData.AreaObjects(indexList(i)).numpnts
                End If
            Next i
        End If

        Dim tempItemList As cAreaJointOffsetOverwritesTabular = Nothing

        ' Builds the rows in position order, and each one takes its starting offset from the same
        ' 1-based index of Offset.
        For index As Integer = 1 To numpnts
            tempItemList = New cAreaJointOffsetOverwritesTabular
            tempItemList.PointNumber = index
            tempItemList.Offset = Me.Offset(index)
            ' i runs from 1 over the selected areas, and i - 1 picks both the indexList entry and
            ' the AreaN column.
            For i As Integer = 1 To indexList.Count
                ' An area with fewer points than the current position leaves its column blank for
                ' that row. For example, a 3-point area beside a 4-point area has no name in row
                ' 4.
                If SAPData.AreaObjects(indexList(i - 1)).numpnts >= index Then
                    ' Only the first ten sorted areas have a column. For an eleventh area or
                    ' later, i - 1 is 10 or more, no case matches, and its names are dropped.
                    Select Case i - 1
                        Case 0
                            ' The area's point list at this position gives a point object index,
                            ' and that point object's Name is what the cell shows.
                            tempItemList.Area1 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 1
                            tempItemList.Area2 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 2
                            tempItemList.Area3 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 3
                            tempItemList.Area4 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 4
                            tempItemList.Area5 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 5
                            tempItemList.Area6 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 6
                            tempItemList.Area7 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 7
                            tempItemList.Area8 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 8
                            tempItemList.Area9 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                        Case 9
                            tempItemList.Area10 = SAPData.PointObjects(SAPData.AreaObjects(indexList(i - 1)).point(index)).Name
                    End Select
                End If
            Next i
            ' Rows are added before the CollectionChanged handler is attached, so building the
            ' table raises nothing through ItemList_CollectionChanged.
            _ItemList.Add(tempItemList)
        Next index

        '_ItemList is the one whose properties are bound to the datagrid. 
        AddHandler _ItemList.CollectionChanged, AddressOf ItemList_CollectionChanged

        '======================================================================================================
        ' Create the view via CreateView(...).
        ' This must be called to populate the variable _View (define what GUI to bring up).
        CreateView(ViewEnum.AssignAreaJointOffsetOverwritesByPointsTabular, Nothing)

    End Sub

    ''' <summary>
    ''' The setter replaces the collection without touching any event hookup. ItemListCount and OK
    ''' read whatever collection is assigned here.
    ''' </summary>
    Public Property ItemList() As ObjectModel.ObservableCollection(Of cAreaJointOffsetOverwritesTabular)
        Get
            ItemList = _ItemList
        End Get
        Set(ByVal Value As ObjectModel.ObservableCollection(Of cAreaJointOffsetOverwritesTabular))
            _ItemList = Value
        End Set
    End Property

#Region "Overrides for ViewModelBaseTabular"

    Public ReadOnly Overrides Property TranslationKey() As String
        Get
            TranslationKey = "AssignAreaJointOffsetOverwritesByPoints"
        End Get
    End Property

    Public ReadOnly Property txtAssignAreaObjectJointOffsetOverwritesData() As String
        Get
            txtAssignAreaObjectJointOffsetOverwritesData = GetTranslation("Assign Area Object Joint Offset Overwrites Data")
        End Get
    End Property

    Public ReadOnly Overrides Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            SAP2000HelpTopic = eSAP2000HelpTopic.pt_assign_area_joint_offset_overwrites_by_points
        End Get
    End Property

    Public ReadOnly Overrides Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            ZENLELIXBridgeHelpTopic = eZENLELIXBridgeHelpTopic.pt_assign_area_joint_offset_overwrites_by_points
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of rows, which is the largest point count, or 100 when nothing is
    ''' selected.
    ''' </summary>
    Protected Overrides Function ItemListCount() As Integer
        ItemListCount = _ItemList.Count
    End Function

    ''' <summary>
    ''' Left empty, so rows stay in the point-position order the constructor built. That order is
    ''' what OK relies on to map row k to Offset(k + 1).
    ''' </summary>
    Protected Overrides Sub Sort()
        'Nothing
    End Sub

    ''' <summary>
    ''' When there is no view, validation is skipped and the offsets are copied anyway. When the
    ''' view fails validation, nothing is copied, ViewCancelled keeps its value and the view stays
    ''' open.
    ''' </summary>
    Protected Overrides Sub OK()

        If _View Is Nothing OrElse ValidateView(_View) Then

            ' Row k, counting from 0, writes Offset(k + 1), which keeps the array 1-based as the
            ' constructor read it. With 4 rows, indices 1 to 4 change and every other index keeps
            ' its value.
            For index As Integer = 0 To ItemList.Count - 1
                Offset(index + 1) = ItemList(index).Offset
            Next index

            ' Clearing ViewCancelled marks the edit as accepted before the view closes.
            ViewCancelled = False
            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so adding or removing rows changes nothing else in the view model.
    ''' </summary>
    Protected Overrides Sub ItemList_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        'Nothing
    End Sub

    ''' <summary>
    ''' Sets up one grid column for the given property name and returns True when a binding was
    ''' made. It returns False for a null column, an unknown name, or an AreaN column with no
    ''' matching selected area.
    ''' </summary>
    Public Overrides Function SetDataGridColumn(ByRef oneDataGridColumn As System.Windows.Controls.DataGridTemplateColumn, _
                                                      ByVal propertyName As String, _
                                                      ByVal alwaysEnabled As Boolean) As Boolean
        If oneDataGridColumn Is Nothing Then Return False

        Dim itemType As Type = GetType(cAreaJointOffsetOverwritesTabular)

        Select Case propertyName

            ' The position column is centred and read-only, with the translated header Pt #.
            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.PointNumber)
                'Use the Generic form to Set The Column Binding to Property in one call
                SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                             ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.PointNumber), _
                                             PointNumberInfo, _
                                            GetTranslation("Pt #"), System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                SetDataGridColumn = True

            ' This case matches the name of the Offset member of S_AREAOBJECTS, and that type is
            ' used as the item type for the binding. The column is left in its default enabled
            ' state with default alignment, unlike the read-only columns.
            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_AREAOBJECTS) obj.Offset)
                itemType = GetType(CSIMDIForm.SAP2000Form.S_AREAOBJECTS)
                'Use the Generic form to Set The Column Binding to Property in one call
                SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                             ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_AREAOBJECTS) obj.Offset), _
                                             OffsetInfo, _
                                            GetTranslation("Joint Offset"))
                SetDataGridColumn = True

            ' Each AreaN case takes its header from GetAreaHeaderText(n). An empty header means
            ' fewer than n areas are selected, so no binding is made and False is returned.
            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area1)
                Dim header As String = GetAreaHeaderText(1)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area1Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            ' Same pattern as Area1, for the second sorted area.
            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area2)
                Dim header As String = GetAreaHeaderText(2)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area2Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area3)
                Dim header As String = GetAreaHeaderText(3)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area3Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area4)
                Dim header As String = GetAreaHeaderText(4)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area4Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area5)
                Dim header As String = GetAreaHeaderText(5)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area5Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area6)
                Dim header As String = GetAreaHeaderText(6)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area6Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area7)
                Dim header As String = GetAreaHeaderText(7)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area7Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area8)
                Dim header As String = GetAreaHeaderText(8)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area8Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area9)
                Dim header As String = GetAreaHeaderText(9)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area9Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            ' Same pattern for the tenth sorted area, the last one that gets a column.
            Case ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area10)
                Dim header As String = GetAreaHeaderText(10)
                If String.Compare(header, "") = 0 Then
                    SetDataGridColumn = False
                Else
                    'Use the Generic form to Set The Column Binding to Property in one call
                    SetDataGridTextColumnBinding(oneDataGridColumn, propertyName, itemType, _
                                                 ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As cAreaJointOffsetOverwritesTabular) obj.Area), _
                                                 Area10Info, _
                                                header, System.Windows.TextAlignment.Center, eEnabledStatus.ReadOnly)
                    SetDataGridColumn = True
                End If

            ' Any name not handled above is refused with False.
            Case Else
                SetDataGridColumn = False

        End Select

    End Function

    ''' <summary>
    ''' num is 1-based and must be at least 1. With two selected areas, sorted as A1 and B2, num 2
    ''' gives the translated Area {0} Pts pattern with B2 filled in, and num 3 gives an empty
    ''' string.
    ''' </summary>
    Private Function GetAreaHeaderText(ByVal num As Integer) As String
        If num <= indexList.Count Then
            ' The translated pattern is passed through String.Format, so the area name replaces
            ' the {0} placeholder wherever the translation puts it.
            GetAreaHeaderText = String.Format(GetTranslation("Area {0} Pts"), SAPData.AreaObjects(indexList(num - 1)).name)
        Else
            GetAreaHeaderText = ""
        End If
    End Function

#End Region

End Class
End Namespace
