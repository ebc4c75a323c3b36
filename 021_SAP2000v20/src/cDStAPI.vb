''' <summary>
''' Adapts objects to a family of cDSt interfaces. Each class inherits cWrapper(Of T) for an
''' interface T and implements T. It answers every member by calling the same-named method on
''' ObjInner with the arguments in the same order, and returns that integer unchanged. Every class
''' has two constructors that hand either an object or a channel name straight to the base
''' constructor. Sixteen classes share one shape of overwrite and preference get/set calls carrying
''' a Double. wDStItalianNTC2018S carries a string and a Double per item, and wDStCanadian_S16_14
''' defines constructors only. Get calls return values through ByRef parameters, and Set calls take
''' them by value.
''' </summary>
Friend Class wDStAPI_RP2A_LRFD97
    Inherits cWrapper(Of cDStAPI_RP2A_LRFD97)
    Implements cDStAPI_RP2A_LRFD97

    ''' <summary>
    ''' innerObj is typed Object, so any value compiles here; this class makes no check of it, and
    ''' what is done with it is decided in the cWrapper constructor.
    ''' </summary>
    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    ''' <summary>
    ''' The channel-name overload gives the base a string instead of an object; nothing else differs
    ''' between the two constructors.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStAPI_RP2A_LRFD97 Wrapper"

    ''' <summary>
    ''' Private and bound by the Implements clause, so this runs only when called through a
    ''' cDStAPI_RP2A_LRFD97 reference, never by name on a wDStAPI_RP2A_LRFD97 variable; Name and
    ''' Item select the entry, and Value and ProgDet are ByRef so results can reach the caller.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStAPI_RP2A_LRFD97.GetOverwrite

        ' The integer from the inner call is passed back untouched, so any status convention is
        ' the inner object's; an exception raised there propagates out of this method as well.
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Item alone selects a preference, with no Name, unlike the overwrite calls.
    ''' </summary>
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStAPI_RP2A_LRFD97.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' ItemType is optional with eItemType.Objects; because the member is private, callers get the
    ''' default written on the interface declaration they compile against, not this one.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStAPI_RP2A_LRFD97.SetOverwrite

        ' ItemType is always handed on explicitly, so the inner method never falls back to a
        ' default of its own.
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    ''' <summary>
    ''' Counterpart of GetPreference: the same Item, with Value taken by value instead of ByRef.
    ''' </summary>
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStAPI_RP2A_LRFD97.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Same adapter as wDStAPI_RP2A_LRFD97, here for cDStAPI_RP2A_WSD2000; the classes share nothing
''' beyond cWrapper, so an edit to one does not reach the others.
''' </summary>
Friend Class wDStAPI_RP2A_WSD2000
    Inherits cWrapper(Of cDStAPI_RP2A_WSD2000)
    Implements cDStAPI_RP2A_WSD2000

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStAPI_RP2A_WSD2000 Wrapper"

    ''' <summary>
    ''' If a caller passes an expression rather than a variable for Value or ProgDet, VB passes a
    ''' temporary and whatever the inner call writes back is dropped.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStAPI_RP2A_WSD2000.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStAPI_RP2A_WSD2000.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Item precedes Value and ItemType comes last, matching the inner call; since Item is Integer
    ''' and Value Double, swapping them in the inner call would still compile when Option Strict is
    ''' off.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStAPI_RP2A_WSD2000.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStAPI_RP2A_WSD2000.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStAPI_RP2A_WSD2014, built the same way as the two classes above it.
''' </summary>
Friend Class wDStAPI_RP2A_WSD2014
    Inherits cWrapper(Of cDStAPI_RP2A_WSD2014)
    Implements cDStAPI_RP2A_WSD2014

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStAPI_RP2A_WSD2014 Wrapper"

    ''' <summary>
    ''' The Implements clause, not the method name, ties this method to the interface member, so
    ''' renaming the method would leave the binding intact.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStAPI_RP2A_WSD2014.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStAPI_RP2A_WSD2014.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' SetOverwrite has an ItemType parameter, while GetOverwrite has none; reads are always made
    ''' by Name and Item alone.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStAPI_RP2A_WSD2014.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStAPI_RP2A_WSD2014.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStASCE_10_97 with the same four pass-through calls.
''' </summary>
Friend Class wDStASCE_10_97
    Inherits cWrapper(Of cDStASCE_10_97)
    Implements cDStASCE_10_97

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStASCE_10_97 Wrapper"

    ''' <summary>
    ''' The class declares no fields, so two calls with the same Name and Item return whatever the
    ''' inner object holds at each moment; nothing is cached here.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStASCE_10_97.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStASCE_10_97.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStASCE_10_97.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStASCE_10_97.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStAustralian_AS4100_98; it is Friend, so the class is reachable only inside this
''' assembly even though its constructors are Public.
''' </summary>
Friend Class wDStAustralian_AS4100_98
    Inherits cWrapper(Of cDStAustralian_AS4100_98)
    Implements cDStAustralian_AS4100_98

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStAustralian_AS4100_98 Wrapper"

    ''' <summary>
    ''' Value comes back as a Double and ProgDet as a Boolean, and the Integer return is separate
    ''' from both outputs.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStAustralian_AS4100_98.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStAustralian_AS4100_98.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStAustralian_AS4100_98.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStAustralian_AS4100_98.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStBS5950_2000, identical in shape to the others.
''' </summary>
Friend Class wDStBS5950_2000
    Inherits cWrapper(Of cDStBS5950_2000)
    Implements cDStBS5950_2000

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStBS5950_2000 Wrapper"

    ''' <summary>
    ''' No validation of Name, Item or Value happens here; an unknown name or an out-of-range item
    ''' is handled, if at all, by the inner object.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStBS5950_2000.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStBS5950_2000.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStBS5950_2000.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStBS5950_2000.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStCanadian_S16_09; the later cDStCanadian_S16_14 adapter below has constructors
''' only.
''' </summary>
Friend Class wDStCanadian_S16_09
    Inherits cWrapper(Of cDStCanadian_S16_09)
    Implements cDStCanadian_S16_09

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStCanadian_S16_09 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStCanadian_S16_09.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStCanadian_S16_09.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Set calls take every argument ByVal, so nothing the inner object does to them can alter the
    ''' caller's variables.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStCanadian_S16_09.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStCanadian_S16_09.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStChinese_2002, first of three Chinese editions that each get their own class and
''' interface.
''' </summary>
Friend Class wDStChinese_2002
    Inherits cWrapper(Of cDStChinese_2002)
    Implements cDStChinese_2002

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStChinese_2002 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStChinese_2002.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Value is the only output; the Item that selects the preference goes in by value.
    ''' </summary>
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStChinese_2002.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStChinese_2002.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStChinese_2002.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStChinese_2010, with the same signatures as the 2002 adapter.
''' </summary>
Friend Class wDStChinese_2010
    Inherits cWrapper(Of cDStChinese_2010)
    Implements cDStChinese_2010

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStChinese_2010 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStChinese_2010.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStChinese_2010.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStChinese_2010.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStChinese_2010.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStChinese_2018, again with a single Double per item.
''' </summary>
Friend Class wDStChinese_2018
    Inherits cWrapper(Of cDStChinese_2018)
    Implements cDStChinese_2018

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStChinese_2018 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStChinese_2018.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStChinese_2018.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStChinese_2018.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStChinese_2018.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStEurocode_3_2005.
''' </summary>
Friend Class wDStEurocode_3_2005
    Inherits cWrapper(Of cDStEurocode_3_2005)
    Implements cDStEurocode_3_2005

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStEurocode_3_2005 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStEurocode_3_2005.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStEurocode_3_2005.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' The wrapper adds no checking of ItemType, so any eItemType value a caller supplies reaches
    ''' the inner object as given.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStEurocode_3_2005.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStEurocode_3_2005.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStIndian_IS_800_2007.
''' </summary>
Friend Class wDStIndian_IS_800_2007
    Inherits cWrapper(Of cDStIndian_IS_800_2007)
    Implements cDStIndian_IS_800_2007

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStIndian_IS_800_2007 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStIndian_IS_800_2007.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStIndian_IS_800_2007.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStIndian_IS_800_2007.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStIndian_IS_800_2007.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStItalianNTC2008S; it takes one Double per item, whereas the Italian 2018 adapter
''' at the end of the file also takes a string.
''' </summary>
Friend Class wDStItalianNTC2008S
    Inherits cWrapper(Of cDStItalianNTC2008S)
    Implements cDStItalianNTC2008S

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStItalianNTC2008S Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStItalianNTC2008S.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStItalianNTC2008S.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStItalianNTC2008S.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStItalianNTC2008S.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStNewZealand_NZS3404_97.
''' </summary>
Friend Class wDStNewZealand_NZS3404_97
    Inherits cWrapper(Of cDStNewZealand_NZS3404_97)
    Implements cDStNewZealand_NZS3404_97

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStNewZealand_NZS3404_97 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStNewZealand_NZS3404_97.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStNewZealand_NZS3404_97.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStNewZealand_NZS3404_97.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStNewZealand_NZS3404_97.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStNorsok_N0042013.
''' </summary>
Friend Class wDStNorsok_N0042013
    Inherits cWrapper(Of cDStNorsok_N0042013)
    Implements cDStNorsok_N0042013

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStNorsok_N0042013 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStNorsok_N0042013.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStNorsok_N0042013.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStNorsok_N0042013.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStNorsok_N0042013.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Adapter for cDStSP16_13330_2011, the last of the single-Double adapters.
''' </summary>
Friend Class wDStSP16_13330_2011
    Inherits cWrapper(Of cDStSP16_13330_2011)
    Implements cDStSP16_13330_2011

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStSP16_13330_2011 Wrapper"

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, _
            ByRef ProgDet As Boolean) As Integer _
            Implements cDStSP16_13330_2011.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer _
            Implements cDStSP16_13330_2011.GetPreference

        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, _
            Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStSP16_13330_2011.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer _
            Implements cDStSP16_13330_2011.SetPreference

        Return ObjInner.SetPreference(Item, Value)
    End Function

#End Region

End Class

''' <summary>
''' Only the two constructors are defined here; because the class implements cDStCanadian_S16_14,
''' that interface has nothing else for it to supply.
''' </summary>
Friend Class wDStCanadian_S16_14
    Inherits cWrapper(Of cDStCanadian_S16_14)
    Implements cDStCanadian_S16_14

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Unlike the other adapters in this file, each overwrite or preference here carries both a
''' textValue string and a numericValue Double.
''' </summary>
Friend Class wDStItalianNTC2018S
    Inherits cWrapper(Of cDStItalianNTC2018S)
    Implements cDStItalianNTC2018S

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cDStItalianNTC2018S Wrapper"

    ''' <summary>
    ''' textValue and numericValue are both ByRef outputs, returned together with ProgDet.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef textValue As String, _
            ByRef numericValue As Double, ByRef ProgDet As Boolean) As Integer _
            Implements cDStItalianNTC2018S.GetOverwrite

        Return ObjInner.GetOverwrite(Name, Item, textValue, numericValue, ProgDet)
    End Function

    ''' <summary>
    ''' The parameter textvalue differs only in case from textValue elsewhere; VB names are
    ''' case-insensitive, so this changes nothing.
    ''' </summary>
    Private Function GetPreference(ByVal Item As Integer, ByRef textvalue As String, _
            ByRef numericValue As Double) As Integer _
            Implements cDStItalianNTC2018S.GetPreference

        Return ObjInner.GetPreference(Item, textvalue, numericValue)
    End Function

    ''' <summary>
    ''' Both values travel in one call, and ItemType keeps the same eItemType.Objects default as in
    ''' the single-value adapters.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal textValue As String, _
            ByVal numericValue As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer _
            Implements cDStItalianNTC2018S.SetOverwrite

        Return ObjInner.SetOverwrite(Name, Item, textValue, numericValue, ItemType)
    End Function

    ''' <summary>
    ''' The string comes before the Double, in the same order as in GetPreference.
    ''' </summary>
    Private Function SetPreference(ByVal Item As Integer, ByVal textValue As String, _
            ByVal numericValue As Double) As Integer _
            Implements cDStItalianNTC2018S.SetPreference

        Return ObjInner.SetPreference(Item, textValue, numericValue)
    End Function

#End Region

End Class
