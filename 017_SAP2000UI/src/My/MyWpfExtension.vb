' Supplies the WPF members of the My namespace whenever _MyType is anything other than "Empty".
' My.Application casts the running WPF application, and My.Computer, My.User, My.Log and
' My.Windows come from lazily filled ThreadSafeObjectProvider fields. My.Windows returns a
' MyWindows object that caches one window per window type in a public m_ field. Each window
' property getter passes its field to Create__Instance__, which returns the cached window or
' builds a new one with New T(), and then stores the result back. Each setter accepts only Nothing
' and clears the field through Dispose__Instance__. A thread-static table of types under
' construction turns a constructor that reaches its own window property into an
' InvalidOperationException instead of endless recursion.
#If _MyType <> "Empty" Then
Namespace My
    ''' <summary>
    ''' Module used to define the properties that are available in the My Namespace for WPF/XBAP projects.
    ''' </summary>
    ''' <remarks></remarks>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWpfExtension
        ''' <summary>
        ''' Provider behind My.Computer. Nothing is built when the module loads; GetInstance in the
        ''' Computer property creates the Devices.Computer object on first use and returns the
        ''' provider-held object after that.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        ''' <summary>
        ''' Same lazy pattern for the ApplicationServices.User object behind My.User. The provider,
        ''' not this module, decides when that object is built and how it is cached.
        ''' </summary>
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        ''' <summary>
        ''' Source of the MyWindows object behind My.Windows. All window caching lives in that
        ''' MyWindows instance, so a MyWindows made with New elsewhere holds its own separate set of
        ''' windows.
        ''' </summary>
        Private s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
        ''' <summary>
        ''' Provider for the Logging.Log object returned by My.Log, created on its first read like
        ''' the other providers above.
        ''' </summary>
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
        ''' <summary>
        ''' Returns information about the current application.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Application() As Application
            Get
                ' Application.Current is Nothing when no WPF Application object exists, and CType
                ' then yields Nothing. When Current is an object that is not of the Application
                ' type named here, the cast throws InvalidCastException.
                Return CType(Global.System.Windows.Application.Current, Application)
            End Get
        End Property
        ''' <summary>
        ''' Returns information about the host computer.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                ' Each read goes through the provider, so repeated My.Computer reads do not
                ' construct a new Computer object every time.
                Return s_Computer.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns information for the current user.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
            Get
                ' Returned straight from the provider, which builds the User object on the first
                ' call and hands back the held one afterwards.
                Return s_User.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns the application log object
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.Log
            Get
                ' Repeated My.Log reads return the provider-held Log object instead of creating a
                ' new one on each access.
                Return s_Log.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' Returns an object that provides access to all the windows defined in this project.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Windows() As MyWindows
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' DebuggerHidden makes the debugger step over this accessor. The MyWindows
                ' returned here is the object whose m_ fields cache the windows declared below.
                Return s_Windows.GetInstance()
            End Get
        End Property

        ' Provides access to the windows added to this project.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
         Global.Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")> _
        Friend NotInheritable Class MyWindows

            ''' <summary>
            ''' Per-thread set of window types whose constructor is currently running inside
            ''' Create__Instance__, keyed by Type, with Nothing as the value. A ThreadStatic field
            ''' gets no per-thread initializer, so it starts as Nothing on each thread and is
            ''' allocated the first time it is needed.
            ''' </summary>
            <Global.System.ThreadStatic()> Private Shared s_WindowBeingCreated As Global.System.Collections.Hashtable

            ''' <summary>
            ''' Returns Instance unchanged when it is not Nothing. Otherwise it builds a T through
            ''' the parameterless constructor that the New constraint requires, and marks T as under
            ''' construction on the calling thread while that runs. The method is Shared because its
            ''' only state is the thread-static table.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal Instance As T) As T
                ' Only the empty case needs the guard; an existing window is handed back without
                ' touching the table.
                If Instance Is Nothing Then
                    ' The table is Nothing on a thread that has not yet created a window through
                    ' this method. In that case no type can be under construction, so the
                    ' duplicate check is skipped.
                    If s_WindowBeingCreated IsNot Nothing Then
                        ' A key for T means T's constructor is still running further up this
                        ' thread's call stack.
                        If s_WindowBeingCreated.ContainsKey(GetType(T)) = True Then
                            ' Example: reading AssignGroupView finds m_AssignGroupView Nothing and
                            ' calls New AssignGroupView(). If that constructor then read
                            ' My.Windows.AssignGroupView, the field would still be Nothing,
                            ' because it is assigned only after New returns. This throw stops the
                            ' second construction instead of recursing until the stack overflows.
                            Throw New Global.System.InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
                        End If
                    Else
                        ' Created once per thread and reused by every later call on the same
                        ' thread.
                        s_WindowBeingCreated = New Global.System.Collections.Hashtable
                    End If
                    ' Marks T before construction starts. The check above guarantees the key is
                    ' absent, so Hashtable.Add cannot fail here with a duplicate key.
                    s_WindowBeingCreated.Add(GetType(T), Nothing)
                    ' Try/Finally rather than Try/Catch: any exception from the constructor still
                    ' reaches the caller, but only after the mark has been removed.
                    Try
                        ' T must have a public parameterless constructor. The calling getter
                        ' stores the new object in its m_ field once this returns.
                        Return New T()
                    Finally
                        ' Without this removal, a constructor that threw would leave T marked.
                        ' Every later read of that window property on this thread would then throw
                        ' InvalidOperationException instead of retrying construction.
                        s_WindowBeingCreated.Remove(GetType(T))
                    End Try
                Else
                    ' The window already exists, so the same object is handed back and each
                    ' property behaves as a single cached instance per type.
                    Return Instance
                End If
            End Function

            ''' <summary>
            ''' Instance method whose only job is to clear a field. The ByRef parameter writes
            ''' Nothing directly into the m_ field that the setter passes in.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
                ' Only the reference is dropped. The window is not closed here, so an open window
                ' stays open while the next property read constructs a new one.
                instance = Nothing
            End Sub

            ''' <summary>
            ''' The s_Windows provider requires a public parameterless constructor to build the
            ''' instance behind My.Windows. EditorBrowsable(Never) hides it from the editor's member
            ''' list.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Sub New()
                ' No setup beyond Object's own constructor, so every m_ field starts as Nothing.
                MyBase.New()
            End Sub

            ''' <summary>
            ''' This override adds nothing except the EditorBrowsable(Never) attribute, which hides
            ''' Equals on My.Windows from IntelliSense. Behaviour remains Object's reference
            ''' equality.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function

            ''' <summary>
            ''' Object's own hash code, with the member hidden from the editor in the same way as
            ''' Equals.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode
            End Function

            ''' <summary>
            ''' Overloads hides Object.GetType for code in this assembly that calls
            ''' My.Windows.GetType(). Friend keeps this overload out of other assemblies.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Friend Overloads Function [GetType]() As Global.System.Type
                ' MyWindows is NotInheritable, so this fixed answer matches the object's runtime
                ' type.
                Return GetType(MyWindows)
            End Function

            ''' <summary>
            ''' Object's default ToString, which yields the type's full name, with the member hidden
            ''' from the editor.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function ToString() As String
                Return MyBase.ToString
            End Function

            ''' <summary>
            ''' Cache for the AssignAdvancedLocalAxesView window. It is Nothing until the property
            ''' is first read, and again after the property is set to Nothing. The field is public,
            ''' so reading it directly never builds a window.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAdvancedLocalAxesView As AssignAdvancedLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignAdvancedLocalAxesView window.
            ''' </summary>
            Public Property AssignAdvancedLocalAxesView() As AssignAdvancedLocalAxesView
                Get
                    ' The current field is passed in. Create__Instance__ returns it unchanged when
                    ' it is set, or a newly built AssignAdvancedLocalAxesView when it is Nothing,
                    ' and this assignment keeps that object for later reads.
                    Me.m_AssignAdvancedLocalAxesView = Create__Instance__(Me.m_AssignAdvancedLocalAxesView)
                    Return Me.m_AssignAdvancedLocalAxesView
                End Get
                Set(ByVal value As AssignAdvancedLocalAxesView)
                    ' IsNot compares references, so assigning the window already cached, or
                    ' assigning Nothing while the field is Nothing, does nothing at all.
                    If value IsNot Me.m_AssignAdvancedLocalAxesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAdvancedLocalAxesView)(Me.m_AssignAdvancedLocalAxesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaAutomaticAreaMeshView As AssignAreaAutomaticAreaMeshView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaAutomaticAreaMeshView window.
            ''' </summary>
            Public Property AssignAreaAutomaticAreaMeshView() As AssignAreaAutomaticAreaMeshView
                Get
                    Me.m_AssignAreaAutomaticAreaMeshView = Create__Instance__(Me.m_AssignAreaAutomaticAreaMeshView)
                    ' Two reads in a row return the very same AssignAreaAutomaticAreaMeshView
                    ' object, because the first read stored it in the field.
                    Return Me.m_AssignAreaAutomaticAreaMeshView
                End Get
                Set(ByVal value As AssignAreaAutomaticAreaMeshView)
                    If value IsNot Me.m_AssignAreaAutomaticAreaMeshView Then
                        If value IsNot Nothing Then
                            ' Reached only for a non-Nothing value that differs from the cached
                            ' one, such as a second New AssignAreaAutomaticAreaMeshView. The field
                            ' is left untouched.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignAreaAutomaticAreaMeshView by reference. The window itself
                        ' is not closed here, and the next read of the property builds a fresh
                        ' one.
                        Me.Dispose__Instance__(Of AssignAreaAutomaticAreaMeshView)(Me.m_AssignAreaAutomaticAreaMeshView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds at most one AssignAreaEdgeContraintsView per MyWindows object. Assigning this
            ''' public field directly skips the Nothing-only check that the property setter makes.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaEdgeContraintsView As AssignAreaEdgeContraintsView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaEdgeContraintsView window.
            ''' </summary>
            Public Property AssignAreaEdgeContraintsView() As AssignAreaEdgeContraintsView
                Get
                    ' On the first read the field is Nothing, so a new
                    ' AssignAreaEdgeContraintsView is built under the thread's construction guard
                    ' and kept here.
                    Me.m_AssignAreaEdgeContraintsView = Create__Instance__(Me.m_AssignAreaEdgeContraintsView)
                    Return Me.m_AssignAreaEdgeContraintsView
                End Get
                Set(ByVal value As AssignAreaEdgeContraintsView)
                    If value IsNot Me.m_AssignAreaEdgeContraintsView Then
                        If value IsNot Nothing Then
                            ' The only replacement value the setter accepts is Nothing. Any other
                            ' AssignAreaEdgeContraintsView object throws ArgumentException.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaEdgeContraintsView)(Me.m_AssignAreaEdgeContraintsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaEdgeReleasesView As AssignAreaEdgeReleasesView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaEdgeReleasesView window.
            ''' </summary>
            Public Property AssignAreaEdgeReleasesView() As AssignAreaEdgeReleasesView
                Get
                    ' If the AssignAreaEdgeReleasesView constructor throws, the exception passes
                    ' through and the field stays Nothing, so the next read tries to build the
                    ' window again.
                    Me.m_AssignAreaEdgeReleasesView = Create__Instance__(Me.m_AssignAreaEdgeReleasesView)
                    Return Me.m_AssignAreaEdgeReleasesView
                End Get
                Set(ByVal value As AssignAreaEdgeReleasesView)
                    ' Setting the property to the instance it already holds is accepted silently
                    ' rather than treated as a replacement.
                    If value IsNot Me.m_AssignAreaEdgeReleasesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' After this call the field is Nothing, so the next read of
                        ' AssignAreaEdgeReleasesView creates a new window instead of reusing the
                        ' released one.
                        Me.Dispose__Instance__(Of AssignAreaEdgeReleasesView)(Me.m_AssignAreaEdgeReleasesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing means either that no AssignAreaJointOffsetOverwritesByPointsTabularView has
            ''' been built yet, or that the cached one was released by setting the property to
            ''' Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaJointOffsetOverwritesByPointsTabularView As AssignAreaJointOffsetOverwritesByPointsTabularView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaJointOffsetOverwritesByPointsTabularView window.
            ''' </summary>
            Public Property AssignAreaJointOffsetOverwritesByPointsTabularView() As AssignAreaJointOffsetOverwritesByPointsTabularView
                Get
                    Me.m_AssignAreaJointOffsetOverwritesByPointsTabularView = Create__Instance__(Me.m_AssignAreaJointOffsetOverwritesByPointsTabularView)
                    ' Returns the object now cached, whether it was just constructed or came from
                    ' an earlier read.
                    Return Me.m_AssignAreaJointOffsetOverwritesByPointsTabularView
                End Get
                Set(ByVal value As AssignAreaJointOffsetOverwritesByPointsTabularView)
                    If value IsNot Me.m_AssignAreaJointOffsetOverwritesByPointsTabularView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for any non-Nothing value other than the current
                            ' window, so the cache cannot be filled with an
                            ' AssignAreaJointOffsetOverwritesByPointsTabularView built elsewhere.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaJointOffsetOverwritesByPointsTabularView)(Me.m_AssignAreaJointOffsetOverwritesByPointsTabularView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaLocalAxesView As AssignAreaLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaLocalAxesView window.
            ''' </summary>
            Public Property AssignAreaLocalAxesView() As AssignAreaLocalAxesView
                Get
                    ' The getter writes back the result of Create__Instance__ every time; when a
                    ' window is already cached, that assignment stores the same reference again.
                    Me.m_AssignAreaLocalAxesView = Create__Instance__(Me.m_AssignAreaLocalAxesView)
                    Return Me.m_AssignAreaLocalAxesView
                End Get
                Set(ByVal value As AssignAreaLocalAxesView)
                    ' Example: with m_AssignAreaLocalAxesView holding window W, assigning W skips
                    ' the block, assigning Nothing releases W, and assigning any other window
                    ' throws.
                    If value IsNot Me.m_AssignAreaLocalAxesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Dispose__Instance__ takes the field ByRef, which is how this call sets
                        ' m_AssignAreaLocalAxesView itself to Nothing.
                        Me.Dispose__Instance__(Of AssignAreaLocalAxesView)(Me.m_AssignAreaLocalAxesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Public backing field for AssignAreaMassView, hidden from the editor. Code outside
            ''' the property can test it for Nothing to learn whether the window has been created,
            ''' without creating it.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaMassView As AssignAreaMassView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaMassView window.
            ''' </summary>
            Public Property AssignAreaMassView() As AssignAreaMassView
                Get
                    Me.m_AssignAreaMassView = Create__Instance__(Me.m_AssignAreaMassView)
                    ' The same AssignAreaMassView comes back on every read until the property is
                    ' set to Nothing.
                    Return Me.m_AssignAreaMassView
                End Get
                Set(ByVal value As AssignAreaMassView)
                    If value IsNot Me.m_AssignAreaMassView Then
                        If value IsNot Nothing Then
                            ' A different window is rejected before anything is changed, so
                            ' m_AssignAreaMassView keeps its old value.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaMassView)(Me.m_AssignAreaMassView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaMaterialOverwritesView As AssignAreaMaterialOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaMaterialOverwritesView window.
            ''' </summary>
            Public Property AssignAreaMaterialOverwritesView() As AssignAreaMaterialOverwritesView
                Get
                    ' Construction happens lazily here, not when MyWindows is created, so
                    ' AssignAreaMaterialOverwritesView is never instantiated unless this property
                    ' is read.
                    Me.m_AssignAreaMaterialOverwritesView = Create__Instance__(Me.m_AssignAreaMaterialOverwritesView)
                    Return Me.m_AssignAreaMaterialOverwritesView
                End Get
                Set(ByVal value As AssignAreaMaterialOverwritesView)
                    ' The identity check comes first, so no exception arises when the value is the
                    ' window already stored.
                    If value IsNot Me.m_AssignAreaMaterialOverwritesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached AssignAreaMaterialOverwritesView reference. No other
                        ' MyWindows field refers to that window afterwards.
                        Me.Dispose__Instance__(Of AssignAreaMaterialOverwritesView)(Me.m_AssignAreaMaterialOverwritesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Starts as Nothing for each new MyWindows object; the
            ''' AssignAreaMaterialTemperatureView getter fills it on first use.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaMaterialTemperatureView As AssignAreaMaterialTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaMaterialTemperatureView window.
            ''' </summary>
            Public Property AssignAreaMaterialTemperatureView() As AssignAreaMaterialTemperatureView
                Get
                    ' A read of this property from inside the AssignAreaMaterialTemperatureView
                    ' constructor on the same thread ends in InvalidOperationException from
                    ' Create__Instance__, because this field is assigned only after construction
                    ' finishes.
                    Me.m_AssignAreaMaterialTemperatureView = Create__Instance__(Me.m_AssignAreaMaterialTemperatureView)
                    Return Me.m_AssignAreaMaterialTemperatureView
                End Get
                Set(ByVal value As AssignAreaMaterialTemperatureView)
                    If value IsNot Me.m_AssignAreaMaterialTemperatureView Then
                        If value IsNot Nothing Then
                            ' Any non-Nothing value other than the cached window is refused with
                            ' ArgumentException.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaMaterialTemperatureView)(Me.m_AssignAreaMaterialTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaRebarRatioForCreepView As AssignAreaRebarRatioForCreepView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaRebarRatioForCreepView window.
            ''' </summary>
            Public Property AssignAreaRebarRatioForCreepView() As AssignAreaRebarRatioForCreepView
                Get
                    Me.m_AssignAreaRebarRatioForCreepView = Create__Instance__(Me.m_AssignAreaRebarRatioForCreepView)
                    ' Reads do not return Nothing. The result is either the cached
                    ' AssignAreaRebarRatioForCreepView or one constructed moments earlier, unless
                    ' the constructor throws.
                    Return Me.m_AssignAreaRebarRatioForCreepView
                End Get
                Set(ByVal value As AssignAreaRebarRatioForCreepView)
                    ' When both sides are Nothing they count as the same reference, so clearing an
                    ' already empty cache is harmless.
                    If value IsNot Me.m_AssignAreaRebarRatioForCreepView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Reached only for Nothing, after the throw above has filtered out every
                        ' other value.
                        Me.Dispose__Instance__(Of AssignAreaRebarRatioForCreepView)(Me.m_AssignAreaRebarRatioForCreepView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache slot for AssignAreaReverseLocal3View. Each MyWindows instance has its own
            ''' slot, so the window is shared only among callers that use the same My.Windows
            ''' object.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaReverseLocal3View As AssignAreaReverseLocal3View
            ''' <summary>
            ''' Returns the an instance of the AssignAreaReverseLocal3View window.
            ''' </summary>
            Public Property AssignAreaReverseLocal3View() As AssignAreaReverseLocal3View
                Get
                    ' Returns the cached AssignAreaReverseLocal3View or constructs one; either way
                    ' the field is rewritten with the result.
                    Me.m_AssignAreaReverseLocal3View = Create__Instance__(Me.m_AssignAreaReverseLocal3View)
                    Return Me.m_AssignAreaReverseLocal3View
                End Get
                Set(ByVal value As AssignAreaReverseLocal3View)
                    If value IsNot Me.m_AssignAreaReverseLocal3View Then
                        If value IsNot Nothing Then
                            ' The throw happens before Dispose__Instance__, so a rejected
                            ' assignment leaves the old AssignAreaReverseLocal3View cached.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaReverseLocal3View)(Me.m_AssignAreaReverseLocal3View)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaSectionsView As AssignAreaSectionsView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaSectionsView window.
            ''' </summary>
            Public Property AssignAreaSectionsView() As AssignAreaSectionsView
                Get
                    ' AssignAreaSectionsView needs a public parameterless constructor for this
                    ' call to compile, because Create__Instance__ builds windows with New T().
                    Me.m_AssignAreaSectionsView = Create__Instance__(Me.m_AssignAreaSectionsView)
                    ' Returns the field rather than the call result; after the assignment above
                    ' both refer to the same object.
                    Return Me.m_AssignAreaSectionsView
                End Get
                Set(ByVal value As AssignAreaSectionsView)
                    If value IsNot Me.m_AssignAreaSectionsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Setting the property to Nothing arrives here and empties the cache.
                        Me.Dispose__Instance__(Of AssignAreaSectionsView)(Me.m_AssignAreaSectionsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Written by the AssignAreaSpringsView getter and cleared by its setter; no other
            ''' MyWindows member touches it.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaSpringsView As AssignAreaSpringsView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaSpringsView window.
            ''' </summary>
            Public Property AssignAreaSpringsView() As AssignAreaSpringsView
                Get
                    Me.m_AssignAreaSpringsView = Create__Instance__(Me.m_AssignAreaSpringsView)
                    Return Me.m_AssignAreaSpringsView
                End Get
                Set(ByVal value As AssignAreaSpringsView)
                    ' Compares the incoming value with the cached window by reference before
                    ' deciding whether to throw or to clear.
                    If value IsNot Me.m_AssignAreaSpringsView Then
                        If value IsNot Nothing Then
                            ' Example: My.Windows.AssignAreaSpringsView = New
                            ' AssignAreaSpringsView() throws here, because only Nothing may
                            ' replace the cached value.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaSpringsView)(Me.m_AssignAreaSpringsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaStiffnessModifiersView As AssignAreaStiffnessModifiersView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaStiffnessModifiersView window.
            ''' </summary>
            Public Property AssignAreaStiffnessModifiersView() As AssignAreaStiffnessModifiersView
                Get
                    ' On a thread whose construction table already lists
                    ' AssignAreaStiffnessModifiersView, this call throws InvalidOperationException
                    ' instead of building a second window.
                    Me.m_AssignAreaStiffnessModifiersView = Create__Instance__(Me.m_AssignAreaStiffnessModifiersView)
                    ' The result is the cached window. Callers that keep their own reference still
                    ' hold it even after the property is cleared.
                    Return Me.m_AssignAreaStiffnessModifiersView
                End Get
                Set(ByVal value As AssignAreaStiffnessModifiersView)
                    If value IsNot Me.m_AssignAreaStiffnessModifiersView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Only the cached reference is cleared; references held by callers still
                        ' point at the old window.
                        Me.Dispose__Instance__(Of AssignAreaStiffnessModifiersView)(Me.m_AssignAreaStiffnessModifiersView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until the first read. AssignAreaThicknessOverwritesView below is a different
            ''' type with its own separate field and cached instance.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaThicknessOverwritesByPointsTabularView As AssignAreaThicknessOverwritesByPointsTabularView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaThicknessOverwritesByPointsTabularView window.
            ''' </summary>
            Public Property AssignAreaThicknessOverwritesByPointsTabularView() As AssignAreaThicknessOverwritesByPointsTabularView
                Get
                    Me.m_AssignAreaThicknessOverwritesByPointsTabularView = Create__Instance__(Me.m_AssignAreaThicknessOverwritesByPointsTabularView)
                    Return Me.m_AssignAreaThicknessOverwritesByPointsTabularView
                End Get
                Set(ByVal value As AssignAreaThicknessOverwritesByPointsTabularView)
                    ' Assignments that leave the value unchanged, or that clear an already empty
                    ' field, skip both the throw and the release.
                    If value IsNot Me.m_AssignAreaThicknessOverwritesByPointsTabularView Then
                        If value IsNot Nothing Then
                            ' Any other AssignAreaThicknessOverwritesByPointsTabularView instance
                            ' is refused, and the message states that only Nothing is allowed.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignAreaThicknessOverwritesByPointsTabularView)(Me.m_AssignAreaThicknessOverwritesByPointsTabularView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignAreaThicknessOverwritesView As AssignAreaThicknessOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignAreaThicknessOverwritesView window.
            ''' </summary>
            Public Property AssignAreaThicknessOverwritesView() As AssignAreaThicknessOverwritesView
                Get
                    ' Builds AssignAreaThicknessOverwritesView the first time it is requested and
                    ' reuses it on later reads.
                    Me.m_AssignAreaThicknessOverwritesView = Create__Instance__(Me.m_AssignAreaThicknessOverwritesView)
                    ' The same object now held in m_AssignAreaThicknessOverwritesView.
                    Return Me.m_AssignAreaThicknessOverwritesView
                End Get
                Set(ByVal value As AssignAreaThicknessOverwritesView)
                    If value IsNot Me.m_AssignAreaThicknessOverwritesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the window so that a later read builds a new
                        ' AssignAreaThicknessOverwritesView with a fresh constructor run.
                        Me.Dispose__Instance__(Of AssignAreaThicknessOverwritesView)(Me.m_AssignAreaThicknessOverwritesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cached AssignCableMassView. A direct assignment to this public field replaces the
            ''' cache without the setter's Nothing-only rule.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCableMassView As AssignCableMassView
            ''' <summary>
            ''' Returns the an instance of the AssignCableMassView window.
            ''' </summary>
            Public Property AssignCableMassView() As AssignCableMassView
                Get
                    ' Create__Instance__ sees a non-Nothing field and returns it at once, so
                    ' construction and the type guard run only on the first read.
                    Me.m_AssignCableMassView = Create__Instance__(Me.m_AssignCableMassView)
                    Return Me.m_AssignCableMassView
                End Get
                Set(ByVal value As AssignCableMassView)
                    If value IsNot Me.m_AssignCableMassView Then
                        If value IsNot Nothing Then
                            ' This ArgumentException enforces that the cache is filled only by the
                            ' getter.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignCableMassView)(Me.m_AssignCableMassView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCableMaterialOverwritesView As AssignCableMaterialOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignCableMaterialOverwritesView window.
            ''' </summary>
            Public Property AssignCableMaterialOverwritesView() As AssignCableMaterialOverwritesView
                Get
                    Me.m_AssignCableMaterialOverwritesView = Create__Instance__(Me.m_AssignCableMaterialOverwritesView)
                    ' Callers receive the cached AssignCableMaterialOverwritesView reference
                    ' itself.
                    Return Me.m_AssignCableMaterialOverwritesView
                End Get
                Set(ByVal value As AssignCableMaterialOverwritesView)
                    ' A value identical by reference to the cached window, including Nothing when
                    ' the field is already empty, needs no action.
                    If value IsNot Me.m_AssignCableMaterialOverwritesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Passing the field ByRef is what empties it. After this, the next getter
                        ' call constructs the window again.
                        Me.Dispose__Instance__(Of AssignCableMaterialOverwritesView)(Me.m_AssignCableMaterialOverwritesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Empty until the window is requested through the AssignCableMaterialTemperatureView
            ''' property.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCableMaterialTemperatureView As AssignCableMaterialTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignCableMaterialTemperatureView window.
            ''' </summary>
            Public Property AssignCableMaterialTemperatureView() As AssignCableMaterialTemperatureView
                Get
                    ' If construction fails, the exception propagates out of this getter and the
                    ' field keeps Nothing, because the assignment never completes.
                    Me.m_AssignCableMaterialTemperatureView = Create__Instance__(Me.m_AssignCableMaterialTemperatureView)
                    Return Me.m_AssignCableMaterialTemperatureView
                End Get
                Set(ByVal value As AssignCableMaterialTemperatureView)
                    If value IsNot Me.m_AssignCableMaterialTemperatureView Then
                        If value IsNot Nothing Then
                            ' Non-Nothing replacements are refused here, before any release
                            ' happens.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignCableMaterialTemperatureView)(Me.m_AssignCableMaterialTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCableOutputStationsView As AssignCableOutputStationsView
            ''' <summary>
            ''' Returns the an instance of the AssignCableOutputStationsView window.
            ''' </summary>
            Public Property AssignCableOutputStationsView() As AssignCableOutputStationsView
                Get
                    ' The first access constructs AssignCableOutputStationsView. Every later
                    ' access just returns the field through Create__Instance__.
                    Me.m_AssignCableOutputStationsView = Create__Instance__(Me.m_AssignCableOutputStationsView)
                    Return Me.m_AssignCableOutputStationsView
                End Get
                Set(ByVal value As AssignCableOutputStationsView)
                    ' Clearing is the only state change a setter can make; this test filters out
                    ' assignments that would change nothing.
                    If value IsNot Me.m_AssignCableOutputStationsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Drops the cached AssignCableOutputStationsView. The window object is not
                        ' closed by this call.
                        Me.Dispose__Instance__(Of AssignCableOutputStationsView)(Me.m_AssignCableOutputStationsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Per-MyWindows cache of AssignCablePropertiesView, hidden from the editor by
            ''' EditorBrowsable(Never) even though it is public.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCablePropertiesView As AssignCablePropertiesView
            ''' <summary>
            ''' Returns the an instance of the AssignCablePropertiesView window.
            ''' </summary>
            Public Property AssignCablePropertiesView() As AssignCablePropertiesView
                Get
                    Me.m_AssignCablePropertiesView = Create__Instance__(Me.m_AssignCablePropertiesView)
                    ' The same AssignCablePropertiesView is returned by every read until it is
                    ' released.
                    Return Me.m_AssignCablePropertiesView
                End Get
                Set(ByVal value As AssignCablePropertiesView)
                    If value IsNot Me.m_AssignCablePropertiesView Then
                        If value IsNot Nothing Then
                            ' Thrown without modifying m_AssignCablePropertiesView.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignCablePropertiesView)(Me.m_AssignCablePropertiesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCablePropertyModifiersView As AssignCablePropertyModifiersView
            ''' <summary>
            ''' Returns the an instance of the AssignCablePropertyModifiersView window.
            ''' </summary>
            Public Property AssignCablePropertyModifiersView() As AssignCablePropertyModifiersView
                Get
                    ' Constructs AssignCablePropertyModifiersView only when the field is Nothing;
                    ' otherwise the cached window comes back.
                    Me.m_AssignCablePropertyModifiersView = Create__Instance__(Me.m_AssignCablePropertyModifiersView)
                    Return Me.m_AssignCablePropertyModifiersView
                End Get
                Set(ByVal value As AssignCablePropertyModifiersView)
                    ' An identical reference, or Nothing while the field is empty, skips the whole
                    ' block.
                    If value IsNot Me.m_AssignCablePropertyModifiersView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Empties the AssignCablePropertyModifiersView cache, so the next read
                        ' creates a new window.
                        Me.Dispose__Instance__(Of AssignCablePropertyModifiersView)(Me.m_AssignCablePropertyModifiersView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Stays Nothing until the AssignCableReverseConnectivityView property is read. Reading
            ''' this field is how other code can check for an existing window without creating one.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignCableReverseConnectivityView As AssignCableReverseConnectivityView
            ''' <summary>
            ''' Returns the an instance of the AssignCableReverseConnectivityView window.
            ''' </summary>
            Public Property AssignCableReverseConnectivityView() As AssignCableReverseConnectivityView
                Get
                    ' The getter and Create__Instance__ together give the lazy, create-once
                    ' behaviour; no construction happens while a window is cached.
                    Me.m_AssignCableReverseConnectivityView = Create__Instance__(Me.m_AssignCableReverseConnectivityView)
                    Return Me.m_AssignCableReverseConnectivityView
                End Get
                Set(ByVal value As AssignCableReverseConnectivityView)
                    If value IsNot Me.m_AssignCableReverseConnectivityView Then
                        If value IsNot Nothing Then
                            ' Refuses every non-Nothing value except the cached one, so the window
                            ' in this slot is always one the getter built, unless the field was
                            ' assigned directly.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignCableReverseConnectivityView)(Me.m_AssignCableReverseConnectivityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameAutomaticFrameMeshView As AssignFrameAutomaticFrameMeshView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameAutomaticFrameMeshView window.
            ''' </summary>
            Public Property AssignFrameAutomaticFrameMeshView() As AssignFrameAutomaticFrameMeshView
                Get
                    Me.m_AssignFrameAutomaticFrameMeshView = Create__Instance__(Me.m_AssignFrameAutomaticFrameMeshView)
                    ' Hands back the cached AssignFrameAutomaticFrameMeshView, so repeated reads
                    ' share state such as the window's position and contents.
                    Return Me.m_AssignFrameAutomaticFrameMeshView
                End Get
                Set(ByVal value As AssignFrameAutomaticFrameMeshView)
                    ' Reference test, not an Equals call. Two distinct windows are always treated
                    ' as different here.
                    If value IsNot Me.m_AssignFrameAutomaticFrameMeshView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clearing here lets the next read of AssignFrameAutomaticFrameMeshView
                        ' start from a freshly constructed window.
                        Me.Dispose__Instance__(Of AssignFrameAutomaticFrameMeshView)(Me.m_AssignFrameAutomaticFrameMeshView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds the AssignFrameEndLengthOffsetsView instance that this MyWindows gives out, or
            ''' Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameEndLengthOffsetsView As AssignFrameEndLengthOffsetsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameEndLengthOffsetsView window.
            ''' </summary>
            Public Property AssignFrameEndLengthOffsetsView() As AssignFrameEndLengthOffsetsView
                Get
                    ' Passing Nothing to Create__Instance__ on the first read triggers
                    ' construction; passing the cached window on later reads returns it untouched.
                    Me.m_AssignFrameEndLengthOffsetsView = Create__Instance__(Me.m_AssignFrameEndLengthOffsetsView)
                    Return Me.m_AssignFrameEndLengthOffsetsView
                End Get
                Set(ByVal value As AssignFrameEndLengthOffsetsView)
                    If value IsNot Me.m_AssignFrameEndLengthOffsetsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException: a different AssignFrameEndLengthOffsetsView
                            ' cannot be swapped in through the property.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameEndLengthOffsetsView)(Me.m_AssignFrameEndLengthOffsetsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameEndSkewsView As AssignFrameEndSkewsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameEndSkewsView window.
            ''' </summary>
            Public Property AssignFrameEndSkewsView() As AssignFrameEndSkewsView
                Get
                    Me.m_AssignFrameEndSkewsView = Create__Instance__(Me.m_AssignFrameEndSkewsView)
                    ' Returns the window stored by the line above; it is never Nothing at this
                    ' point unless construction threw.
                    Return Me.m_AssignFrameEndSkewsView
                End Get
                Set(ByVal value As AssignFrameEndSkewsView)
                    ' If the caller assigns the current AssignFrameEndSkewsView, nothing is
                    ' released and no exception is raised.
                    If value IsNot Me.m_AssignFrameEndSkewsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_AssignFrameEndSkewsView to Nothing through the ByRef parameter
                        ' of Dispose__Instance__.
                        Me.Dispose__Instance__(Of AssignFrameEndSkewsView)(Me.m_AssignFrameEndSkewsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Separate from m_AssignFrameHingesView below; each window type keeps its own cached
            ''' instance.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameHingeOverwritesView As AssignFrameHingeOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameHingeOverwritesView window.
            ''' </summary>
            Public Property AssignFrameHingeOverwritesView() As AssignFrameHingeOverwritesView
                Get
                    ' Builds AssignFrameHingeOverwritesView on demand. If its constructor reaches
                    ' this property again, the construction guard throws instead.
                    Me.m_AssignFrameHingeOverwritesView = Create__Instance__(Me.m_AssignFrameHingeOverwritesView)
                    Return Me.m_AssignFrameHingeOverwritesView
                End Get
                Set(ByVal value As AssignFrameHingeOverwritesView)
                    If value IsNot Me.m_AssignFrameHingeOverwritesView Then
                        If value IsNot Nothing Then
                            ' Throws for any non-Nothing value that is not the cached window; the
                            ' cache is unchanged.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameHingeOverwritesView)(Me.m_AssignFrameHingeOverwritesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameHingesView As AssignFrameHingesView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameHingesView window.
            ''' </summary>
            Public Property AssignFrameHingesView() As AssignFrameHingesView
                Get
                    Me.m_AssignFrameHingesView = Create__Instance__(Me.m_AssignFrameHingesView)
                    ' The returned AssignFrameHingesView is the one held by this MyWindows, shared
                    ' by every caller of this property.
                    Return Me.m_AssignFrameHingesView
                End Get
                Set(ByVal value As AssignFrameHingesView)
                    ' Skips the release when the assigned value is the object already cached.
                    If value IsNot Me.m_AssignFrameHingesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Only the reference held here is cleared; the window object may still
                        ' exist if a caller holds it.
                        Me.Dispose__Instance__(Of AssignFrameHingesView)(Me.m_AssignFrameHingesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until the first request for AssignFrameInsertionPointView; assigning the
            ''' field directly bypasses the setter's checks.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameInsertionPointView As AssignFrameInsertionPointView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameInsertionPointView window.
            ''' </summary>
            Public Property AssignFrameInsertionPointView() As AssignFrameInsertionPointView
                Get
                    ' Create-once pattern: a non-Nothing field passes straight through, and a
                    ' Nothing field leads to New AssignFrameInsertionPointView().
                    Me.m_AssignFrameInsertionPointView = Create__Instance__(Me.m_AssignFrameInsertionPointView)
                    Return Me.m_AssignFrameInsertionPointView
                End Get
                Set(ByVal value As AssignFrameInsertionPointView)
                    If value IsNot Me.m_AssignFrameInsertionPointView Then
                        If value IsNot Nothing Then
                            ' A non-Nothing argument that differs from the cached window stops
                            ' here with ArgumentException.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameInsertionPointView)(Me.m_AssignFrameInsertionPointView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameLoadTransferOptionsView As AssignFrameLoadTransferOptionsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameLoadTransferOptionsView window.
            ''' </summary>
            Public Property AssignFrameLoadTransferOptionsView() As AssignFrameLoadTransferOptionsView
                Get
                    Me.m_AssignFrameLoadTransferOptionsView = Create__Instance__(Me.m_AssignFrameLoadTransferOptionsView)
                    ' Both the first read and later reads return the same
                    ' AssignFrameLoadTransferOptionsView reference.
                    Return Me.m_AssignFrameLoadTransferOptionsView
                End Get
                Set(ByVal value As AssignFrameLoadTransferOptionsView)
                    ' Entering this block means the value differs from the cache; the next test
                    ' decides whether that is allowed.
                    If value IsNot Me.m_AssignFrameLoadTransferOptionsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the reference so the following read constructs a new
                        ' AssignFrameLoadTransferOptionsView.
                        Me.Dispose__Instance__(Of AssignFrameLoadTransferOptionsView)(Me.m_AssignFrameLoadTransferOptionsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Public cache of AssignFrameLocalAxesView, with EditorBrowsable(Never) keeping it out
            ''' of IntelliSense.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameLocalAxesView As AssignFrameLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameLocalAxesView window.
            ''' </summary>
            Public Property AssignFrameLocalAxesView() As AssignFrameLocalAxesView
                Get
                    ' When the field is already set, Create__Instance__ returns it and the
                    ' construction-guard table is not touched.
                    Me.m_AssignFrameLocalAxesView = Create__Instance__(Me.m_AssignFrameLocalAxesView)
                    Return Me.m_AssignFrameLocalAxesView
                End Get
                Set(ByVal value As AssignFrameLocalAxesView)
                    If value IsNot Me.m_AssignFrameLocalAxesView Then
                        If value IsNot Nothing Then
                            ' Refuses replacement values and leaves m_AssignFrameLocalAxesView as
                            ' it was.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameLocalAxesView)(Me.m_AssignFrameLocalAxesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameMassView As AssignFrameMassView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameMassView window.
            ''' </summary>
            Public Property AssignFrameMassView() As AssignFrameMassView
                Get
                    Me.m_AssignFrameMassView = Create__Instance__(Me.m_AssignFrameMassView)
                    ' Returns the cached AssignFrameMassView, so changes made to it persist across
                    ' reads.
                    Return Me.m_AssignFrameMassView
                End Get
                Set(ByVal value As AssignFrameMassView)
                    ' Both assigning the same window and assigning Nothing to an empty cache are
                    ' no-ops.
                    If value IsNot Me.m_AssignFrameMassView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the cache for AssignFrameMassView.
                        Me.Dispose__Instance__(Of AssignFrameMassView)(Me.m_AssignFrameMassView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignFrameMaterialOverwritesView, starting at Nothing when MyWindows is
            ''' constructed.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameMaterialOverwritesView As AssignFrameMaterialOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameMaterialOverwritesView window.
            ''' </summary>
            Public Property AssignFrameMaterialOverwritesView() As AssignFrameMaterialOverwritesView
                Get
                    ' First read builds the window under the per-thread guard; later reads reuse
                    ' it.
                    Me.m_AssignFrameMaterialOverwritesView = Create__Instance__(Me.m_AssignFrameMaterialOverwritesView)
                    Return Me.m_AssignFrameMaterialOverwritesView
                End Get
                Set(ByVal value As AssignFrameMaterialOverwritesView)
                    If value IsNot Me.m_AssignFrameMaterialOverwritesView Then
                        If value IsNot Nothing Then
                            ' Only Nothing may replace a different value here; this line handles
                            ' everything else.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameMaterialOverwritesView)(Me.m_AssignFrameMaterialOverwritesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameMaterialTemperatureView As AssignFrameMaterialTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameMaterialTemperatureView window.
            ''' </summary>
            Public Property AssignFrameMaterialTemperatureView() As AssignFrameMaterialTemperatureView
                Get
                    Me.m_AssignFrameMaterialTemperatureView = Create__Instance__(Me.m_AssignFrameMaterialTemperatureView)
                    ' Yields the same AssignFrameMaterialTemperatureView on each call until it is
                    ' released.
                    Return Me.m_AssignFrameMaterialTemperatureView
                End Get
                Set(ByVal value As AssignFrameMaterialTemperatureView)
                    ' Reference comparison, so a value that merely looks the same but is another
                    ' object still counts as different.
                    If value IsNot Me.m_AssignFrameMaterialTemperatureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' After this, m_AssignFrameMaterialTemperatureView is Nothing and the next
                        ' read constructs again.
                        Me.Dispose__Instance__(Of AssignFrameMaterialTemperatureView)(Me.m_AssignFrameMaterialTemperatureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' One slot per window type; AssignCableOutputStationsView above uses a different
            ''' field.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameOutputStationsView As AssignFrameOutputStationsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameOutputStationsView window.
            ''' </summary>
            Public Property AssignFrameOutputStationsView() As AssignFrameOutputStationsView
                Get
                    ' Lazy construction of AssignFrameOutputStationsView, with the result stored
                    ' back for reuse.
                    Me.m_AssignFrameOutputStationsView = Create__Instance__(Me.m_AssignFrameOutputStationsView)
                    Return Me.m_AssignFrameOutputStationsView
                End Get
                Set(ByVal value As AssignFrameOutputStationsView)
                    If value IsNot Me.m_AssignFrameOutputStationsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException when the assigned window is not the cached one.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameOutputStationsView)(Me.m_AssignFrameOutputStationsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFramePDeltaForceView As AssignFramePDeltaForceView
            ''' <summary>
            ''' Returns the an instance of the AssignFramePDeltaForceView window.
            ''' </summary>
            Public Property AssignFramePDeltaForceView() As AssignFramePDeltaForceView
                Get
                    Me.m_AssignFramePDeltaForceView = Create__Instance__(Me.m_AssignFramePDeltaForceView)
                    ' Returns the object just stored in m_AssignFramePDeltaForceView.
                    Return Me.m_AssignFramePDeltaForceView
                End Get
                Set(ByVal value As AssignFramePDeltaForceView)
                    ' A value identical to the cached AssignFramePDeltaForceView skips the release
                    ' entirely.
                    If value IsNot Me.m_AssignFramePDeltaForceView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Drops the reference; the old window is not closed by this call.
                        Me.Dispose__Instance__(Of AssignFramePDeltaForceView)(Me.m_AssignFramePDeltaForceView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignFramePropertyModifiersView is first read; the field is public
            ''' but hidden from the editor.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFramePropertyModifiersView As AssignFramePropertyModifiersView
            ''' <summary>
            ''' Returns the an instance of the AssignFramePropertyModifiersView window.
            ''' </summary>
            Public Property AssignFramePropertyModifiersView() As AssignFramePropertyModifiersView
                Get
                    ' Constructs on first access only; the per-thread table blocks a re-entrant
                    ' construction of the same type.
                    Me.m_AssignFramePropertyModifiersView = Create__Instance__(Me.m_AssignFramePropertyModifiersView)
                    Return Me.m_AssignFramePropertyModifiersView
                End Get
                Set(ByVal value As AssignFramePropertyModifiersView)
                    If value IsNot Me.m_AssignFramePropertyModifiersView Then
                        If value IsNot Nothing Then
                            ' Any non-Nothing value other than the cached window is refused before
                            ' the cache changes.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFramePropertyModifiersView)(Me.m_AssignFramePropertyModifiersView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameRatingResistancesView As AssignFrameRatingResistancesView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameRatingResistancesView window.
            ''' </summary>
            Public Property AssignFrameRatingResistancesView() As AssignFrameRatingResistancesView
                Get
                    Me.m_AssignFrameRatingResistancesView = Create__Instance__(Me.m_AssignFrameRatingResistancesView)
                    ' Same AssignFrameRatingResistancesView on every read, so callers share the
                    ' one window.
                    Return Me.m_AssignFrameRatingResistancesView
                End Get
                Set(ByVal value As AssignFrameRatingResistancesView)
                    ' Identity check that lets the setter accept the current window or
                    ' Nothing-on-empty without effect.
                    If value IsNot Me.m_AssignFrameRatingResistancesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignFrameRatingResistancesView through the ByRef call.
                        Me.Dispose__Instance__(Of AssignFrameRatingResistancesView)(Me.m_AssignFrameRatingResistancesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Separate slot from m_AssignAreaRebarRatioForCreepView; the two window types are
            ''' cached independently.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameRebarRatioForCreepView As AssignFrameRebarRatioForCreepView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameRebarRatioForCreepView window.
            ''' </summary>
            Public Property AssignFrameRebarRatioForCreepView() As AssignFrameRebarRatioForCreepView
                Get
                    ' Builds AssignFrameRebarRatioForCreepView the first time and stores it here.
                    Me.m_AssignFrameRebarRatioForCreepView = Create__Instance__(Me.m_AssignFrameRebarRatioForCreepView)
                    Return Me.m_AssignFrameRebarRatioForCreepView
                End Get
                Set(ByVal value As AssignFrameRebarRatioForCreepView)
                    If value IsNot Me.m_AssignFrameRebarRatioForCreepView Then
                        If value IsNot Nothing Then
                            ' Throws for a different non-Nothing window; the existing cache is
                            ' preserved.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameRebarRatioForCreepView)(Me.m_AssignFrameRebarRatioForCreepView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameReleasesPartialFixityView As AssignFrameReleasesPartialFixityView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameReleasesPartialFixityView window.
            ''' </summary>
            Public Property AssignFrameReleasesPartialFixityView() As AssignFrameReleasesPartialFixityView
                Get
                    Me.m_AssignFrameReleasesPartialFixityView = Create__Instance__(Me.m_AssignFrameReleasesPartialFixityView)
                    ' Returns the cached AssignFrameReleasesPartialFixityView reference.
                    Return Me.m_AssignFrameReleasesPartialFixityView
                End Get
                Set(ByVal value As AssignFrameReleasesPartialFixityView)
                    ' Only a value that differs from the cache continues to the Nothing-only test
                    ' below.
                    If value IsNot Me.m_AssignFrameReleasesPartialFixityView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' After release, the next property read creates a new
                        ' AssignFrameReleasesPartialFixityView.
                        Me.Dispose__Instance__(Of AssignFrameReleasesPartialFixityView)(Me.m_AssignFrameReleasesPartialFixityView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache of AssignFrameReverseConnectivityView, distinct from the cable variant's field
            ''' above.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameReverseConnectivityView As AssignFrameReverseConnectivityView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameReverseConnectivityView window.
            ''' </summary>
            Public Property AssignFrameReverseConnectivityView() As AssignFrameReverseConnectivityView
                Get
                    ' A Nothing field leads to construction; any other value is passed through
                    ' unchanged.
                    Me.m_AssignFrameReverseConnectivityView = Create__Instance__(Me.m_AssignFrameReverseConnectivityView)
                    Return Me.m_AssignFrameReverseConnectivityView
                End Get
                Set(ByVal value As AssignFrameReverseConnectivityView)
                    If value IsNot Me.m_AssignFrameReverseConnectivityView Then
                        If value IsNot Nothing Then
                            ' Refuses replacement by another AssignFrameReverseConnectivityView
                            ' instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameReverseConnectivityView)(Me.m_AssignFrameReverseConnectivityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameSectionsView As AssignFrameSectionsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameSectionsView window.
            ''' </summary>
            Public Property AssignFrameSectionsView() As AssignFrameSectionsView
                Get
                    Me.m_AssignFrameSectionsView = Create__Instance__(Me.m_AssignFrameSectionsView)
                    ' Returns the single AssignFrameSectionsView that this MyWindows gives out.
                    Return Me.m_AssignFrameSectionsView
                End Get
                Set(ByVal value As AssignFrameSectionsView)
                    ' Skips the block when the caller assigns the same window that is cached.
                    If value IsNot Me.m_AssignFrameSectionsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets the field to Nothing so that the next read constructs again.
                        Me.Dispose__Instance__(Of AssignFrameSectionsView)(Me.m_AssignFrameSectionsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignFrameSpringsView once built, or Nothing before then and after release.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameSpringsView As AssignFrameSpringsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameSpringsView window.
            ''' </summary>
            Public Property AssignFrameSpringsView() As AssignFrameSpringsView
                Get
                    ' Create__Instance__ constructs AssignFrameSpringsView only if this field is
                    ' Nothing.
                    Me.m_AssignFrameSpringsView = Create__Instance__(Me.m_AssignFrameSpringsView)
                    Return Me.m_AssignFrameSpringsView
                End Get
                Set(ByVal value As AssignFrameSpringsView)
                    If value IsNot Me.m_AssignFrameSpringsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for any other non-Nothing value; the cache stays
                            ' as it was.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignFrameSpringsView)(Me.m_AssignFrameSpringsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignFrameTensionCompressionLimitsView As AssignFrameTensionCompressionLimitsView
            ''' <summary>
            ''' Returns the an instance of the AssignFrameTensionCompressionLimitsView window.
            ''' </summary>
            Public Property AssignFrameTensionCompressionLimitsView() As AssignFrameTensionCompressionLimitsView
                Get
                    Me.m_AssignFrameTensionCompressionLimitsView = Create__Instance__(Me.m_AssignFrameTensionCompressionLimitsView)
                    ' Repeat reads return the same AssignFrameTensionCompressionLimitsView object.
                    Return Me.m_AssignFrameTensionCompressionLimitsView
                End Get
                Set(ByVal value As AssignFrameTensionCompressionLimitsView)
                    ' A reference match with the cache, or Nothing on an empty cache, needs no
                    ' change.
                    If value IsNot Me.m_AssignFrameTensionCompressionLimitsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the AssignFrameTensionCompressionLimitsView cache.
                        Me.Dispose__Instance__(Of AssignFrameTensionCompressionLimitsView)(Me.m_AssignFrameTensionCompressionLimitsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cached AssignGroupView; the re-entrancy example on the guard in Create__Instance__
            ''' traces this field.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignGroupView As AssignGroupView
            ''' <summary>
            ''' Returns the an instance of the AssignGroupView window.
            ''' </summary>
            Public Property AssignGroupView() As AssignGroupView
                Get
                    ' First read finds Nothing and constructs AssignGroupView; later reads return
                    ' the cached object.
                    Me.m_AssignGroupView = Create__Instance__(Me.m_AssignGroupView)
                    Return Me.m_AssignGroupView
                End Get
                Set(ByVal value As AssignGroupView)
                    If value IsNot Me.m_AssignGroupView Then
                        If value IsNot Nothing Then
                            ' Refuses to replace the cached AssignGroupView with another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignGroupView)(Me.m_AssignGroupView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointConstraintsView As AssignJointConstraintsView
            ''' <summary>
            ''' Returns the an instance of the AssignJointConstraintsView window.
            ''' </summary>
            Public Property AssignJointConstraintsView() As AssignJointConstraintsView
                Get
                    Me.m_AssignJointConstraintsView = Create__Instance__(Me.m_AssignJointConstraintsView)
                    ' The returned AssignJointConstraintsView is the one stored in the field
                    ' above.
                    Return Me.m_AssignJointConstraintsView
                End Get
                Set(ByVal value As AssignJointConstraintsView)
                    ' Identity test before deciding between throwing and releasing.
                    If value IsNot Me.m_AssignJointConstraintsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached AssignJointConstraintsView reference.
                        Me.Dispose__Instance__(Of AssignJointConstraintsView)(Me.m_AssignJointConstraintsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignJointLocalAxesView is requested, and again after it is set to
            ''' Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointLocalAxesView As AssignJointLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignJointLocalAxesView window.
            ''' </summary>
            Public Property AssignJointLocalAxesView() As AssignJointLocalAxesView
                Get
                    ' Lazily builds the window; the assignment makes the next read a simple cache
                    ' hit.
                    Me.m_AssignJointLocalAxesView = Create__Instance__(Me.m_AssignJointLocalAxesView)
                    Return Me.m_AssignJointLocalAxesView
                End Get
                Set(ByVal value As AssignJointLocalAxesView)
                    If value IsNot Me.m_AssignJointLocalAxesView Then
                        If value IsNot Nothing Then
                            ' Throws when a different non-Nothing window is assigned.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignJointLocalAxesView)(Me.m_AssignJointLocalAxesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointMassesView As AssignJointMassesView
            ''' <summary>
            ''' Returns the an instance of the AssignJointMassesView window.
            ''' </summary>
            Public Property AssignJointMassesView() As AssignJointMassesView
                Get
                    Me.m_AssignJointMassesView = Create__Instance__(Me.m_AssignJointMassesView)
                    ' Returns the same AssignJointMassesView object on each read.
                    Return Me.m_AssignJointMassesView
                End Get
                Set(ByVal value As AssignJointMassesView)
                    ' Assigning the current AssignJointMassesView leaves everything unchanged.
                    If value IsNot Me.m_AssignJointMassesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignJointMassesView; the next read builds a new window.
                        Me.Dispose__Instance__(Of AssignJointMassesView)(Me.m_AssignJointMassesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache slot for AssignJointMergeNumbersView in this MyWindows instance.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointMergeNumbersView As AssignJointMergeNumbersView
            ''' <summary>
            ''' Returns the an instance of the AssignJointMergeNumbersView window.
            ''' </summary>
            Public Property AssignJointMergeNumbersView() As AssignJointMergeNumbersView
                Get
                    ' Construction happens once, when the field is first found Nothing.
                    Me.m_AssignJointMergeNumbersView = Create__Instance__(Me.m_AssignJointMergeNumbersView)
                    Return Me.m_AssignJointMergeNumbersView
                End Get
                Set(ByVal value As AssignJointMergeNumbersView)
                    If value IsNot Me.m_AssignJointMergeNumbersView Then
                        If value IsNot Nothing Then
                            ' Non-Nothing replacements are refused with ArgumentException.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignJointMergeNumbersView)(Me.m_AssignJointMergeNumbersView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointPanelZonesView As AssignJointPanelZonesView
            ''' <summary>
            ''' Returns the an instance of the AssignJointPanelZonesView window.
            ''' </summary>
            Public Property AssignJointPanelZonesView() As AssignJointPanelZonesView
                Get
                    Me.m_AssignJointPanelZonesView = Create__Instance__(Me.m_AssignJointPanelZonesView)
                    ' Returns the cached AssignJointPanelZonesView.
                    Return Me.m_AssignJointPanelZonesView
                End Get
                Set(ByVal value As AssignJointPanelZonesView)
                    ' Reference comparison with the cached window decides whether anything
                    ' happens.
                    If value IsNot Me.m_AssignJointPanelZonesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Empties the AssignJointPanelZonesView cache.
                        Me.Dispose__Instance__(Of AssignJointPanelZonesView)(Me.m_AssignJointPanelZonesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds the AssignJointPatternView instance or Nothing; direct writes skip the
            ''' setter's rule.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointPatternView As AssignJointPatternView
            ''' <summary>
            ''' Returns the an instance of the AssignJointPatternView window.
            ''' </summary>
            Public Property AssignJointPatternView() As AssignJointPatternView
                Get
                    ' Builds AssignJointPatternView on first access, guarded against re-entrant
                    ' construction.
                    Me.m_AssignJointPatternView = Create__Instance__(Me.m_AssignJointPatternView)
                    Return Me.m_AssignJointPatternView
                End Get
                Set(ByVal value As AssignJointPatternView)
                    If value IsNot Me.m_AssignJointPatternView Then
                        If value IsNot Nothing Then
                            ' Refuses any other AssignJointPatternView object.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignJointPatternView)(Me.m_AssignJointPatternView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointRestraintsView As AssignJointRestraintsView
            ''' <summary>
            ''' Returns the an instance of the AssignJointRestraintsView window.
            ''' </summary>
            Public Property AssignJointRestraintsView() As AssignJointRestraintsView
                Get
                    Me.m_AssignJointRestraintsView = Create__Instance__(Me.m_AssignJointRestraintsView)
                    ' Same AssignJointRestraintsView reference for every caller until released.
                    Return Me.m_AssignJointRestraintsView
                End Get
                Set(ByVal value As AssignJointRestraintsView)
                    ' No-op when the value equals the cached window by reference.
                    If value IsNot Me.m_AssignJointRestraintsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets the field so that the next read constructs a new
                        ' AssignJointRestraintsView.
                        Me.Dispose__Instance__(Of AssignJointRestraintsView)(Me.m_AssignJointRestraintsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Separate from m_AssignJointSpringsView below; the coupled and plain windows are
            ''' cached independently.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointSpringsCoupledView As AssignJointSpringsCoupledView
            ''' <summary>
            ''' Returns the an instance of the AssignJointSpringsCoupledView window.
            ''' </summary>
            Public Property AssignJointSpringsCoupledView() As AssignJointSpringsCoupledView
                Get
                    ' Lazily creates AssignJointSpringsCoupledView and stores it for reuse.
                    Me.m_AssignJointSpringsCoupledView = Create__Instance__(Me.m_AssignJointSpringsCoupledView)
                    Return Me.m_AssignJointSpringsCoupledView
                End Get
                Set(ByVal value As AssignJointSpringsCoupledView)
                    If value IsNot Me.m_AssignJointSpringsCoupledView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a non-Nothing value that is not the cached
                            ' window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignJointSpringsCoupledView)(Me.m_AssignJointSpringsCoupledView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignJointSpringsView As AssignJointSpringsView
            ''' <summary>
            ''' Returns the an instance of the AssignJointSpringsView window.
            ''' </summary>
            Public Property AssignJointSpringsView() As AssignJointSpringsView
                Get
                    Me.m_AssignJointSpringsView = Create__Instance__(Me.m_AssignJointSpringsView)
                    ' Returns the cached AssignJointSpringsView.
                    Return Me.m_AssignJointSpringsView
                End Get
                Set(ByVal value As AssignJointSpringsView)
                    ' Only a changed value proceeds to the Nothing-only check.
                    If value IsNot Me.m_AssignJointSpringsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignJointSpringsView by reference.
                        Me.Dispose__Instance__(Of AssignJointSpringsView)(Me.m_AssignJointSpringsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLinkFDPropertiesView, Nothing until first use.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLinkFDPropertiesView As AssignLinkFDPropertiesView
            ''' <summary>
            ''' Returns the an instance of the AssignLinkFDPropertiesView window.
            ''' </summary>
            Public Property AssignLinkFDPropertiesView() As AssignLinkFDPropertiesView
                Get
                    ' Constructs the window on the first read and keeps it here afterwards.
                    Me.m_AssignLinkFDPropertiesView = Create__Instance__(Me.m_AssignLinkFDPropertiesView)
                    Return Me.m_AssignLinkFDPropertiesView
                End Get
                Set(ByVal value As AssignLinkFDPropertiesView)
                    If value IsNot Me.m_AssignLinkFDPropertiesView Then
                        If value IsNot Nothing Then
                            ' Refuses replacement by another instance; the cache is untouched.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLinkFDPropertiesView)(Me.m_AssignLinkFDPropertiesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLinkLocalAxesView As AssignLinkLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignLinkLocalAxesView window.
            ''' </summary>
            Public Property AssignLinkLocalAxesView() As AssignLinkLocalAxesView
                Get
                    Me.m_AssignLinkLocalAxesView = Create__Instance__(Me.m_AssignLinkLocalAxesView)
                    ' The same AssignLinkLocalAxesView comes back on each read.
                    Return Me.m_AssignLinkLocalAxesView
                End Get
                Set(ByVal value As AssignLinkLocalAxesView)
                    ' Accepting the current value silently lets callers assign the property
                    ' without special cases.
                    If value IsNot Me.m_AssignLinkLocalAxesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Drops the cached reference for AssignLinkLocalAxesView.
                        Me.Dispose__Instance__(Of AssignLinkLocalAxesView)(Me.m_AssignLinkLocalAxesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' One cached AssignLinkPropertiesView per MyWindows object.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLinkPropertiesView As AssignLinkPropertiesView
            ''' <summary>
            ''' Returns the an instance of the AssignLinkPropertiesView window.
            ''' </summary>
            Public Property AssignLinkPropertiesView() As AssignLinkPropertiesView
                Get
                    ' First access constructs; later accesses return the field unchanged.
                    Me.m_AssignLinkPropertiesView = Create__Instance__(Me.m_AssignLinkPropertiesView)
                    Return Me.m_AssignLinkPropertiesView
                End Get
                Set(ByVal value As AssignLinkPropertiesView)
                    If value IsNot Me.m_AssignLinkPropertiesView Then
                        If value IsNot Nothing Then
                            ' Throws for any non-Nothing value that differs from the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLinkPropertiesView)(Me.m_AssignLinkPropertiesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLinkPropertyModifiersView As AssignLinkPropertyModifiersView
            ''' <summary>
            ''' Returns the an instance of the AssignLinkPropertyModifiersView window.
            ''' </summary>
            Public Property AssignLinkPropertyModifiersView() As AssignLinkPropertyModifiersView
                Get
                    Me.m_AssignLinkPropertyModifiersView = Create__Instance__(Me.m_AssignLinkPropertyModifiersView)
                    ' Returns the stored AssignLinkPropertyModifiersView.
                    Return Me.m_AssignLinkPropertyModifiersView
                End Get
                Set(ByVal value As AssignLinkPropertyModifiersView)
                    ' Reference identity with the cache means no action.
                    If value IsNot Me.m_AssignLinkPropertyModifiersView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' After clearing, the next read builds a fresh
                        ' AssignLinkPropertyModifiersView.
                        Me.Dispose__Instance__(Of AssignLinkPropertyModifiersView)(Me.m_AssignLinkPropertyModifiersView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsAreaGravityView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaGravityView As AssignLoadsAreaGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaGravityView window.
            ''' </summary>
            Public Property AssignLoadsAreaGravityView() As AssignLoadsAreaGravityView
                Get
                    ' Creates the window on demand; the per-thread guard rejects re-entrant
                    ' creation.
                    Me.m_AssignLoadsAreaGravityView = Create__Instance__(Me.m_AssignLoadsAreaGravityView)
                    Return Me.m_AssignLoadsAreaGravityView
                End Get
                Set(ByVal value As AssignLoadsAreaGravityView)
                    If value IsNot Me.m_AssignLoadsAreaGravityView Then
                        If value IsNot Nothing Then
                            ' Only Nothing may replace a different value; this line rejects
                            ' everything else.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsAreaGravityView)(Me.m_AssignLoadsAreaGravityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaPorePressureView As AssignLoadsAreaPorePressureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaPorePressureView window.
            ''' </summary>
            Public Property AssignLoadsAreaPorePressureView() As AssignLoadsAreaPorePressureView
                Get
                    Me.m_AssignLoadsAreaPorePressureView = Create__Instance__(Me.m_AssignLoadsAreaPorePressureView)
                    ' Returns the cached AssignLoadsAreaPorePressureView object.
                    Return Me.m_AssignLoadsAreaPorePressureView
                End Get
                Set(ByVal value As AssignLoadsAreaPorePressureView)
                    ' Skips when the value is the cached object, or is Nothing while the cache is
                    ' empty.
                    If value IsNot Me.m_AssignLoadsAreaPorePressureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the AssignLoadsAreaPorePressureView cache.
                        Me.Dispose__Instance__(Of AssignLoadsAreaPorePressureView)(Me.m_AssignLoadsAreaPorePressureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLoadsAreaRotateView; public but hidden from the editor.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaRotateView As AssignLoadsAreaRotateView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaRotateView window.
            ''' </summary>
            Public Property AssignLoadsAreaRotateView() As AssignLoadsAreaRotateView
                Get
                    ' Builds AssignLoadsAreaRotateView once and reuses it after that.
                    Me.m_AssignLoadsAreaRotateView = Create__Instance__(Me.m_AssignLoadsAreaRotateView)
                    Return Me.m_AssignLoadsAreaRotateView
                End Get
                Set(ByVal value As AssignLoadsAreaRotateView)
                    If value IsNot Me.m_AssignLoadsAreaRotateView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows before any change is made.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsAreaRotateView)(Me.m_AssignLoadsAreaRotateView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaStrainView As AssignLoadsAreaStrainView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaStrainView window.
            ''' </summary>
            Public Property AssignLoadsAreaStrainView() As AssignLoadsAreaStrainView
                Get
                    Me.m_AssignLoadsAreaStrainView = Create__Instance__(Me.m_AssignLoadsAreaStrainView)
                    ' The same AssignLoadsAreaStrainView reference each time.
                    Return Me.m_AssignLoadsAreaStrainView
                End Get
                Set(ByVal value As AssignLoadsAreaStrainView)
                    ' A reference match with the cache skips the block.
                    If value IsNot Me.m_AssignLoadsAreaStrainView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the reference; the window object is not closed here.
                        Me.Dispose__Instance__(Of AssignLoadsAreaStrainView)(Me.m_AssignLoadsAreaStrainView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsAreaSurfacePressureView after first use, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaSurfacePressureView As AssignLoadsAreaSurfacePressureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaSurfacePressureView window.
            ''' </summary>
            Public Property AssignLoadsAreaSurfacePressureView() As AssignLoadsAreaSurfacePressureView
                Get
                    ' Lazy creation through Create__Instance__, stored back into the field.
                    Me.m_AssignLoadsAreaSurfacePressureView = Create__Instance__(Me.m_AssignLoadsAreaSurfacePressureView)
                    Return Me.m_AssignLoadsAreaSurfacePressureView
                End Get
                Set(ByVal value As AssignLoadsAreaSurfacePressureView)
                    If value IsNot Me.m_AssignLoadsAreaSurfacePressureView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsAreaSurfacePressureView)(Me.m_AssignLoadsAreaSurfacePressureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaTemperatureView As AssignLoadsAreaTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaTemperatureView window.
            ''' </summary>
            Public Property AssignLoadsAreaTemperatureView() As AssignLoadsAreaTemperatureView
                Get
                    Me.m_AssignLoadsAreaTemperatureView = Create__Instance__(Me.m_AssignLoadsAreaTemperatureView)
                    ' Returns the cached AssignLoadsAreaTemperatureView.
                    Return Me.m_AssignLoadsAreaTemperatureView
                End Get
                Set(ByVal value As AssignLoadsAreaTemperatureView)
                    ' Unchanged assignments pass through without effect.
                    If value IsNot Me.m_AssignLoadsAreaTemperatureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignLoadsAreaTemperatureView.
                        Me.Dispose__Instance__(Of AssignLoadsAreaTemperatureView)(Me.m_AssignLoadsAreaTemperatureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Distinct from m_AssignLoadsAreaUniformView below; each type has its own cache.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaUniformToFramesView As AssignLoadsAreaUniformToFramesView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaUniformToFramesView window.
            ''' </summary>
            Public Property AssignLoadsAreaUniformToFramesView() As AssignLoadsAreaUniformToFramesView
                Get
                    ' Constructs AssignLoadsAreaUniformToFramesView when the field is Nothing.
                    Me.m_AssignLoadsAreaUniformToFramesView = Create__Instance__(Me.m_AssignLoadsAreaUniformToFramesView)
                    Return Me.m_AssignLoadsAreaUniformToFramesView
                End Get
                Set(ByVal value As AssignLoadsAreaUniformToFramesView)
                    If value IsNot Me.m_AssignLoadsAreaUniformToFramesView Then
                        If value IsNot Nothing Then
                            ' Refuses any replacement except Nothing.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsAreaUniformToFramesView)(Me.m_AssignLoadsAreaUniformToFramesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaUniformView As AssignLoadsAreaUniformView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaUniformView window.
            ''' </summary>
            Public Property AssignLoadsAreaUniformView() As AssignLoadsAreaUniformView
                Get
                    Me.m_AssignLoadsAreaUniformView = Create__Instance__(Me.m_AssignLoadsAreaUniformView)
                    ' Same AssignLoadsAreaUniformView for repeated reads.
                    Return Me.m_AssignLoadsAreaUniformView
                End Get
                Set(ByVal value As AssignLoadsAreaUniformView)
                    ' Identity test against the cached window.
                    If value IsNot Me.m_AssignLoadsAreaUniformView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' After this call the next read constructs a new
                        ' AssignLoadsAreaUniformView.
                        Me.Dispose__Instance__(Of AssignLoadsAreaUniformView)(Me.m_AssignLoadsAreaUniformView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsAreaWindCoefficientsView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsAreaWindCoefficientsView As AssignLoadsAreaWindCoefficientsView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsAreaWindCoefficientsView window.
            ''' </summary>
            Public Property AssignLoadsAreaWindCoefficientsView() As AssignLoadsAreaWindCoefficientsView
                Get
                    ' Creates once and then returns the cached window on every later read.
                    Me.m_AssignLoadsAreaWindCoefficientsView = Create__Instance__(Me.m_AssignLoadsAreaWindCoefficientsView)
                    Return Me.m_AssignLoadsAreaWindCoefficientsView
                End Get
                Set(ByVal value As AssignLoadsAreaWindCoefficientsView)
                    If value IsNot Me.m_AssignLoadsAreaWindCoefficientsView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cached window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsAreaWindCoefficientsView)(Me.m_AssignLoadsAreaWindCoefficientsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableDeformationView As AssignLoadsCableDeformationView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableDeformationView window.
            ''' </summary>
            Public Property AssignLoadsCableDeformationView() As AssignLoadsCableDeformationView
                Get
                    Me.m_AssignLoadsCableDeformationView = Create__Instance__(Me.m_AssignLoadsCableDeformationView)
                    ' Returns the cached AssignLoadsCableDeformationView.
                    Return Me.m_AssignLoadsCableDeformationView
                End Get
                Set(ByVal value As AssignLoadsCableDeformationView)
                    ' The same window, or Nothing on an empty cache, is a no-op.
                    If value IsNot Me.m_AssignLoadsCableDeformationView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the cache for AssignLoadsCableDeformationView.
                        Me.Dispose__Instance__(Of AssignLoadsCableDeformationView)(Me.m_AssignLoadsCableDeformationView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache slot for AssignLoadsCableDistributedView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableDistributedView As AssignLoadsCableDistributedView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableDistributedView window.
            ''' </summary>
            Public Property AssignLoadsCableDistributedView() As AssignLoadsCableDistributedView
                Get
                    ' The first read constructs the window under the per-thread guard.
                    Me.m_AssignLoadsCableDistributedView = Create__Instance__(Me.m_AssignLoadsCableDistributedView)
                    Return Me.m_AssignLoadsCableDistributedView
                End Get
                Set(ByVal value As AssignLoadsCableDistributedView)
                    If value IsNot Me.m_AssignLoadsCableDistributedView Then
                        If value IsNot Nothing Then
                            ' Rejects any other AssignLoadsCableDistributedView instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsCableDistributedView)(Me.m_AssignLoadsCableDistributedView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableGravityView As AssignLoadsCableGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableGravityView window.
            ''' </summary>
            Public Property AssignLoadsCableGravityView() As AssignLoadsCableGravityView
                Get
                    Me.m_AssignLoadsCableGravityView = Create__Instance__(Me.m_AssignLoadsCableGravityView)
                    ' Returns the same AssignLoadsCableGravityView each time.
                    Return Me.m_AssignLoadsCableGravityView
                End Get
                Set(ByVal value As AssignLoadsCableGravityView)
                    ' Reference comparison decides between doing nothing, throwing, and releasing.
                    If value IsNot Me.m_AssignLoadsCableGravityView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_AssignLoadsCableGravityView to Nothing.
                        Me.Dispose__Instance__(Of AssignLoadsCableGravityView)(Me.m_AssignLoadsCableGravityView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsCableStrainView, or Nothing before first use.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableStrainView As AssignLoadsCableStrainView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableStrainView window.
            ''' </summary>
            Public Property AssignLoadsCableStrainView() As AssignLoadsCableStrainView
                Get
                    ' Lazy construction, stored for reuse.
                    Me.m_AssignLoadsCableStrainView = Create__Instance__(Me.m_AssignLoadsCableStrainView)
                    Return Me.m_AssignLoadsCableStrainView
                End Get
                Set(ByVal value As AssignLoadsCableStrainView)
                    If value IsNot Me.m_AssignLoadsCableStrainView Then
                        If value IsNot Nothing Then
                            ' ArgumentException when a different window is assigned.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsCableStrainView)(Me.m_AssignLoadsCableStrainView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableTargetForceView As AssignLoadsCableTargetForceView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableTargetForceView window.
            ''' </summary>
            Public Property AssignLoadsCableTargetForceView() As AssignLoadsCableTargetForceView
                Get
                    Me.m_AssignLoadsCableTargetForceView = Create__Instance__(Me.m_AssignLoadsCableTargetForceView)
                    ' Returns the cached AssignLoadsCableTargetForceView.
                    Return Me.m_AssignLoadsCableTargetForceView
                End Get
                Set(ByVal value As AssignLoadsCableTargetForceView)
                    ' Skips the block when the value is already the cached window.
                    If value IsNot Me.m_AssignLoadsCableTargetForceView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the AssignLoadsCableTargetForceView reference.
                        Me.Dispose__Instance__(Of AssignLoadsCableTargetForceView)(Me.m_AssignLoadsCableTargetForceView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsCableTemperatureView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsCableTemperatureView As AssignLoadsCableTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsCableTemperatureView window.
            ''' </summary>
            Public Property AssignLoadsCableTemperatureView() As AssignLoadsCableTemperatureView
                Get
                    ' Builds on first access and returns the cached window afterwards.
                    Me.m_AssignLoadsCableTemperatureView = Create__Instance__(Me.m_AssignLoadsCableTemperatureView)
                    Return Me.m_AssignLoadsCableTemperatureView
                End Get
                Set(ByVal value As AssignLoadsCableTemperatureView)
                    If value IsNot Me.m_AssignLoadsCableTemperatureView Then
                        If value IsNot Nothing Then
                            ' Refuses non-Nothing replacements.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsCableTemperatureView)(Me.m_AssignLoadsCableTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameDeformationView As AssignLoadsFrameDeformationView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameDeformationView window.
            ''' </summary>
            Public Property AssignLoadsFrameDeformationView() As AssignLoadsFrameDeformationView
                Get
                    Me.m_AssignLoadsFrameDeformationView = Create__Instance__(Me.m_AssignLoadsFrameDeformationView)
                    ' Same AssignLoadsFrameDeformationView on each read.
                    Return Me.m_AssignLoadsFrameDeformationView
                End Get
                Set(ByVal value As AssignLoadsFrameDeformationView)
                    ' A reference match with the cache means no change.
                    If value IsNot Me.m_AssignLoadsFrameDeformationView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the field; the next read constructs again.
                        Me.Dispose__Instance__(Of AssignLoadsFrameDeformationView)(Me.m_AssignLoadsFrameDeformationView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLoadsFrameDistributedView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameDistributedView As AssignLoadsFrameDistributedView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameDistributedView window.
            ''' </summary>
            Public Property AssignLoadsFrameDistributedView() As AssignLoadsFrameDistributedView
                Get
                    ' Constructs AssignLoadsFrameDistributedView only while the field is Nothing.
                    Me.m_AssignLoadsFrameDistributedView = Create__Instance__(Me.m_AssignLoadsFrameDistributedView)
                    Return Me.m_AssignLoadsFrameDistributedView
                End Get
                Set(ByVal value As AssignLoadsFrameDistributedView)
                    If value IsNot Me.m_AssignLoadsFrameDistributedView Then
                        If value IsNot Nothing Then
                            ' Throws for any other non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsFrameDistributedView)(Me.m_AssignLoadsFrameDistributedView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameFireproofingView As AssignLoadsFrameFireproofingView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameFireproofingView window.
            ''' </summary>
            Public Property AssignLoadsFrameFireproofingView() As AssignLoadsFrameFireproofingView
                Get
                    Me.m_AssignLoadsFrameFireproofingView = Create__Instance__(Me.m_AssignLoadsFrameFireproofingView)
                    ' Returns the cached AssignLoadsFrameFireproofingView.
                    Return Me.m_AssignLoadsFrameFireproofingView
                End Get
                Set(ByVal value As AssignLoadsFrameFireproofingView)
                    ' Unchanged or already-cleared assignments skip the release.
                    If value IsNot Me.m_AssignLoadsFrameFireproofingView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached AssignLoadsFrameFireproofingView reference.
                        Me.Dispose__Instance__(Of AssignLoadsFrameFireproofingView)(Me.m_AssignLoadsFrameFireproofingView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsFrameGravityView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameGravityView As AssignLoadsFrameGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameGravityView window.
            ''' </summary>
            Public Property AssignLoadsFrameGravityView() As AssignLoadsFrameGravityView
                Get
                    ' Lazily constructs and stores the window.
                    Me.m_AssignLoadsFrameGravityView = Create__Instance__(Me.m_AssignLoadsFrameGravityView)
                    Return Me.m_AssignLoadsFrameGravityView
                End Get
                Set(ByVal value As AssignLoadsFrameGravityView)
                    If value IsNot Me.m_AssignLoadsFrameGravityView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement by another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsFrameGravityView)(Me.m_AssignLoadsFrameGravityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFramePointView As AssignLoadsFramePointView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFramePointView window.
            ''' </summary>
            Public Property AssignLoadsFramePointView() As AssignLoadsFramePointView
                Get
                    Me.m_AssignLoadsFramePointView = Create__Instance__(Me.m_AssignLoadsFramePointView)
                    ' Returns the same AssignLoadsFramePointView reference.
                    Return Me.m_AssignLoadsFramePointView
                End Get
                Set(ByVal value As AssignLoadsFramePointView)
                    ' Identity test with the cached window.
                    If value IsNot Me.m_AssignLoadsFramePointView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignLoadsFramePointView.
                        Me.Dispose__Instance__(Of AssignLoadsFramePointView)(Me.m_AssignLoadsFramePointView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsFrameStrainView is first requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameStrainView As AssignLoadsFrameStrainView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameStrainView window.
            ''' </summary>
            Public Property AssignLoadsFrameStrainView() As AssignLoadsFrameStrainView
                Get
                    ' Creates the window on demand, guarded against re-entrant creation on this
                    ' thread.
                    Me.m_AssignLoadsFrameStrainView = Create__Instance__(Me.m_AssignLoadsFrameStrainView)
                    Return Me.m_AssignLoadsFrameStrainView
                End Get
                Set(ByVal value As AssignLoadsFrameStrainView)
                    If value IsNot Me.m_AssignLoadsFrameStrainView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different non-Nothing value.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsFrameStrainView)(Me.m_AssignLoadsFrameStrainView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameTargetForceView As AssignLoadsFrameTargetForceView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameTargetForceView window.
            ''' </summary>
            Public Property AssignLoadsFrameTargetForceView() As AssignLoadsFrameTargetForceView
                Get
                    Me.m_AssignLoadsFrameTargetForceView = Create__Instance__(Me.m_AssignLoadsFrameTargetForceView)
                    ' Returns the cached AssignLoadsFrameTargetForceView.
                    Return Me.m_AssignLoadsFrameTargetForceView
                End Get
                Set(ByVal value As AssignLoadsFrameTargetForceView)
                    ' Skips when the value is identical to the cache.
                    If value IsNot Me.m_AssignLoadsFrameTargetForceView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the reference so that the next read builds anew.
                        Me.Dispose__Instance__(Of AssignLoadsFrameTargetForceView)(Me.m_AssignLoadsFrameTargetForceView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLoadsFrameTemperatureView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameTemperatureView As AssignLoadsFrameTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameTemperatureView window.
            ''' </summary>
            Public Property AssignLoadsFrameTemperatureView() As AssignLoadsFrameTemperatureView
                Get
                    ' Builds once and reuses after that.
                    Me.m_AssignLoadsFrameTemperatureView = Create__Instance__(Me.m_AssignLoadsFrameTemperatureView)
                    Return Me.m_AssignLoadsFrameTemperatureView
                End Get
                Set(ByVal value As AssignLoadsFrameTemperatureView)
                    If value IsNot Me.m_AssignLoadsFrameTemperatureView Then
                        If value IsNot Nothing Then
                            ' Refuses a replacement window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsFrameTemperatureView)(Me.m_AssignLoadsFrameTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameWaveOverwritesView As AssignLoadsFrameWaveOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameWaveOverwritesView window.
            ''' </summary>
            Public Property AssignLoadsFrameWaveOverwritesView() As AssignLoadsFrameWaveOverwritesView
                Get
                    Me.m_AssignLoadsFrameWaveOverwritesView = Create__Instance__(Me.m_AssignLoadsFrameWaveOverwritesView)
                    ' Same AssignLoadsFrameWaveOverwritesView on each read.
                    Return Me.m_AssignLoadsFrameWaveOverwritesView
                End Get
                Set(ByVal value As AssignLoadsFrameWaveOverwritesView)
                    ' A reference match means nothing to do.
                    If value IsNot Me.m_AssignLoadsFrameWaveOverwritesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the AssignLoadsFrameWaveOverwritesView cache.
                        Me.Dispose__Instance__(Of AssignLoadsFrameWaveOverwritesView)(Me.m_AssignLoadsFrameWaveOverwritesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsFrameWindOverwritesView, separate from the wave variant above.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsFrameWindOverwritesView As AssignLoadsFrameWindOverwritesView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsFrameWindOverwritesView window.
            ''' </summary>
            Public Property AssignLoadsFrameWindOverwritesView() As AssignLoadsFrameWindOverwritesView
                Get
                    ' Lazy construction stored back into the field.
                    Me.m_AssignLoadsFrameWindOverwritesView = Create__Instance__(Me.m_AssignLoadsFrameWindOverwritesView)
                    Return Me.m_AssignLoadsFrameWindOverwritesView
                End Get
                Set(ByVal value As AssignLoadsFrameWindOverwritesView)
                    If value IsNot Me.m_AssignLoadsFrameWindOverwritesView Then
                        If value IsNot Nothing Then
                            ' Throws for any non-Nothing value other than the cached window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsFrameWindOverwritesView)(Me.m_AssignLoadsFrameWindOverwritesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsJointForcesView As AssignLoadsJointForcesView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsJointForcesView window.
            ''' </summary>
            Public Property AssignLoadsJointForcesView() As AssignLoadsJointForcesView
                Get
                    Me.m_AssignLoadsJointForcesView = Create__Instance__(Me.m_AssignLoadsJointForcesView)
                    ' Returns the cached AssignLoadsJointForcesView.
                    Return Me.m_AssignLoadsJointForcesView
                End Get
                Set(ByVal value As AssignLoadsJointForcesView)
                    ' Identity test before the Nothing-only check.
                    If value IsNot Me.m_AssignLoadsJointForcesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_AssignLoadsJointForcesView to Nothing.
                        Me.Dispose__Instance__(Of AssignLoadsJointForcesView)(Me.m_AssignLoadsJointForcesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsJointGroundDisplacementsView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsJointGroundDisplacementsView As AssignLoadsJointGroundDisplacementsView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsJointGroundDisplacementsView window.
            ''' </summary>
            Public Property AssignLoadsJointGroundDisplacementsView() As AssignLoadsJointGroundDisplacementsView
                Get
                    ' Constructs the window the first time and caches it.
                    Me.m_AssignLoadsJointGroundDisplacementsView = Create__Instance__(Me.m_AssignLoadsJointGroundDisplacementsView)
                    Return Me.m_AssignLoadsJointGroundDisplacementsView
                End Get
                Set(ByVal value As AssignLoadsJointGroundDisplacementsView)
                    If value IsNot Me.m_AssignLoadsJointGroundDisplacementsView Then
                        If value IsNot Nothing Then
                            ' Rejects a different AssignLoadsJointGroundDisplacementsView
                            ' instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsJointGroundDisplacementsView)(Me.m_AssignLoadsJointGroundDisplacementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsLinkGravityView As AssignLoadsLinkGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsLinkGravityView window.
            ''' </summary>
            Public Property AssignLoadsLinkGravityView() As AssignLoadsLinkGravityView
                Get
                    Me.m_AssignLoadsLinkGravityView = Create__Instance__(Me.m_AssignLoadsLinkGravityView)
                    ' The same AssignLoadsLinkGravityView each time.
                    Return Me.m_AssignLoadsLinkGravityView
                End Get
                Set(ByVal value As AssignLoadsLinkGravityView)
                    ' No-op for the current window or Nothing on an empty cache.
                    If value IsNot Me.m_AssignLoadsLinkGravityView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of AssignLoadsLinkGravityView)(Me.m_AssignLoadsLinkGravityView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLoadsSolidGravityView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsSolidGravityView As AssignLoadsSolidGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsSolidGravityView window.
            ''' </summary>
            Public Property AssignLoadsSolidGravityView() As AssignLoadsSolidGravityView
                Get
                    ' Builds on first access; later reads are cache hits.
                    Me.m_AssignLoadsSolidGravityView = Create__Instance__(Me.m_AssignLoadsSolidGravityView)
                    Return Me.m_AssignLoadsSolidGravityView
                End Get
                Set(ByVal value As AssignLoadsSolidGravityView)
                    If value IsNot Me.m_AssignLoadsSolidGravityView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsSolidGravityView)(Me.m_AssignLoadsSolidGravityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsSolidPorePressureView As AssignLoadsSolidPorePressureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsSolidPorePressureView window.
            ''' </summary>
            Public Property AssignLoadsSolidPorePressureView() As AssignLoadsSolidPorePressureView
                Get
                    Me.m_AssignLoadsSolidPorePressureView = Create__Instance__(Me.m_AssignLoadsSolidPorePressureView)
                    ' Returns the cached AssignLoadsSolidPorePressureView.
                    Return Me.m_AssignLoadsSolidPorePressureView
                End Get
                Set(ByVal value As AssignLoadsSolidPorePressureView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_AssignLoadsSolidPorePressureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignLoadsSolidPorePressureView.
                        Me.Dispose__Instance__(Of AssignLoadsSolidPorePressureView)(Me.m_AssignLoadsSolidPorePressureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsSolidStrainView, or Nothing before use.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsSolidStrainView As AssignLoadsSolidStrainView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsSolidStrainView window.
            ''' </summary>
            Public Property AssignLoadsSolidStrainView() As AssignLoadsSolidStrainView
                Get
                    ' Lazily constructs AssignLoadsSolidStrainView and stores it.
                    Me.m_AssignLoadsSolidStrainView = Create__Instance__(Me.m_AssignLoadsSolidStrainView)
                    Return Me.m_AssignLoadsSolidStrainView
                End Get
                Set(ByVal value As AssignLoadsSolidStrainView)
                    If value IsNot Me.m_AssignLoadsSolidStrainView Then
                        If value IsNot Nothing Then
                            ' Refuses non-Nothing replacements.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsSolidStrainView)(Me.m_AssignLoadsSolidStrainView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsSolidSurfacePressureView As AssignLoadsSolidSurfacePressureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsSolidSurfacePressureView window.
            ''' </summary>
            Public Property AssignLoadsSolidSurfacePressureView() As AssignLoadsSolidSurfacePressureView
                Get
                    Me.m_AssignLoadsSolidSurfacePressureView = Create__Instance__(Me.m_AssignLoadsSolidSurfacePressureView)
                    ' Same AssignLoadsSolidSurfacePressureView on repeated reads.
                    Return Me.m_AssignLoadsSolidSurfacePressureView
                End Get
                Set(ByVal value As AssignLoadsSolidSurfacePressureView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_AssignLoadsSolidSurfacePressureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached window reference.
                        Me.Dispose__Instance__(Of AssignLoadsSolidSurfacePressureView)(Me.m_AssignLoadsSolidSurfacePressureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignLoadsSolidTemperatureView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsSolidTemperatureView As AssignLoadsSolidTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsSolidTemperatureView window.
            ''' </summary>
            Public Property AssignLoadsSolidTemperatureView() As AssignLoadsSolidTemperatureView
                Get
                    ' Creates once, guarded per thread against re-entrant creation.
                    Me.m_AssignLoadsSolidTemperatureView = Create__Instance__(Me.m_AssignLoadsSolidTemperatureView)
                    Return Me.m_AssignLoadsSolidTemperatureView
                End Get
                Set(ByVal value As AssignLoadsSolidTemperatureView)
                    If value IsNot Me.m_AssignLoadsSolidTemperatureView Then
                        If value IsNot Nothing Then
                            ' Throws for a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsSolidTemperatureView)(Me.m_AssignLoadsSolidTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsTendonDeformationView As AssignLoadsTendonDeformationView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsTendonDeformationView window.
            ''' </summary>
            Public Property AssignLoadsTendonDeformationView() As AssignLoadsTendonDeformationView
                Get
                    Me.m_AssignLoadsTendonDeformationView = Create__Instance__(Me.m_AssignLoadsTendonDeformationView)
                    ' Returns the cached AssignLoadsTendonDeformationView.
                    Return Me.m_AssignLoadsTendonDeformationView
                End Get
                Set(ByVal value As AssignLoadsTendonDeformationView)
                    ' An identical reference means no action.
                    If value IsNot Me.m_AssignLoadsTendonDeformationView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the AssignLoadsTendonDeformationView cache.
                        Me.Dispose__Instance__(Of AssignLoadsTendonDeformationView)(Me.m_AssignLoadsTendonDeformationView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignLoadsTendonGravityView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsTendonGravityView As AssignLoadsTendonGravityView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsTendonGravityView window.
            ''' </summary>
            Public Property AssignLoadsTendonGravityView() As AssignLoadsTendonGravityView
                Get
                    ' Builds the window on first access and keeps it.
                    Me.m_AssignLoadsTendonGravityView = Create__Instance__(Me.m_AssignLoadsTendonGravityView)
                    Return Me.m_AssignLoadsTendonGravityView
                End Get
                Set(ByVal value As AssignLoadsTendonGravityView)
                    If value IsNot Me.m_AssignLoadsTendonGravityView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement by another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsTendonGravityView)(Me.m_AssignLoadsTendonGravityView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsTendonStrainView As AssignLoadsTendonStrainView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsTendonStrainView window.
            ''' </summary>
            Public Property AssignLoadsTendonStrainView() As AssignLoadsTendonStrainView
                Get
                    Me.m_AssignLoadsTendonStrainView = Create__Instance__(Me.m_AssignLoadsTendonStrainView)
                    ' Same AssignLoadsTendonStrainView reference each time.
                    Return Me.m_AssignLoadsTendonStrainView
                End Get
                Set(ByVal value As AssignLoadsTendonStrainView)
                    ' Identity test decides whether the setter acts.
                    If value IsNot Me.m_AssignLoadsTendonStrainView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets the field to Nothing.
                        Me.Dispose__Instance__(Of AssignLoadsTendonStrainView)(Me.m_AssignLoadsTendonStrainView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignLoadsTendonStressView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsTendonStressView As AssignLoadsTendonStressView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsTendonStressView window.
            ''' </summary>
            Public Property AssignLoadsTendonStressView() As AssignLoadsTendonStressView
                Get
                    ' Lazy construction, reused on later reads.
                    Me.m_AssignLoadsTendonStressView = Create__Instance__(Me.m_AssignLoadsTendonStressView)
                    Return Me.m_AssignLoadsTendonStressView
                End Get
                Set(ByVal value As AssignLoadsTendonStressView)
                    If value IsNot Me.m_AssignLoadsTendonStressView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for any non-Nothing value other than the cached
                            ' one.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignLoadsTendonStressView)(Me.m_AssignLoadsTendonStressView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignLoadsTendonTemperatureView As AssignLoadsTendonTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignLoadsTendonTemperatureView window.
            ''' </summary>
            Public Property AssignLoadsTendonTemperatureView() As AssignLoadsTendonTemperatureView
                Get
                    Me.m_AssignLoadsTendonTemperatureView = Create__Instance__(Me.m_AssignLoadsTendonTemperatureView)
                    ' Returns the cached AssignLoadsTendonTemperatureView.
                    Return Me.m_AssignLoadsTendonTemperatureView
                End Get
                Set(ByVal value As AssignLoadsTendonTemperatureView)
                    ' Skips when the value is already cached.
                    If value IsNot Me.m_AssignLoadsTendonTemperatureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached AssignLoadsTendonTemperatureView.
                        Me.Dispose__Instance__(Of AssignLoadsTendonTemperatureView)(Me.m_AssignLoadsTendonTemperatureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignSolidAutoMeshView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidAutoMeshView As AssignSolidAutoMeshView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidAutoMeshView window.
            ''' </summary>
            Public Property AssignSolidAutoMeshView() As AssignSolidAutoMeshView
                Get
                    ' Constructs the window once and stores it.
                    Me.m_AssignSolidAutoMeshView = Create__Instance__(Me.m_AssignSolidAutoMeshView)
                    Return Me.m_AssignSolidAutoMeshView
                End Get
                Set(ByVal value As AssignSolidAutoMeshView)
                    If value IsNot Me.m_AssignSolidAutoMeshView Then
                        If value IsNot Nothing Then
                            ' Refuses replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignSolidAutoMeshView)(Me.m_AssignSolidAutoMeshView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidEdgeContraintsView As AssignSolidEdgeContraintsView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidEdgeContraintsView window.
            ''' </summary>
            Public Property AssignSolidEdgeContraintsView() As AssignSolidEdgeContraintsView
                Get
                    Me.m_AssignSolidEdgeContraintsView = Create__Instance__(Me.m_AssignSolidEdgeContraintsView)
                    ' Same AssignSolidEdgeContraintsView on each read; the area variant above has
                    ' a separate cache.
                    Return Me.m_AssignSolidEdgeContraintsView
                End Get
                Set(ByVal value As AssignSolidEdgeContraintsView)
                    ' A reference match with the cache is a no-op.
                    If value IsNot Me.m_AssignSolidEdgeContraintsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_AssignSolidEdgeContraintsView.
                        Me.Dispose__Instance__(Of AssignSolidEdgeContraintsView)(Me.m_AssignSolidEdgeContraintsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignSolidLocalAxesView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidLocalAxesView As AssignSolidLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidLocalAxesView window.
            ''' </summary>
            Public Property AssignSolidLocalAxesView() As AssignSolidLocalAxesView
                Get
                    ' Builds on demand under the per-thread guard.
                    Me.m_AssignSolidLocalAxesView = Create__Instance__(Me.m_AssignSolidLocalAxesView)
                    Return Me.m_AssignSolidLocalAxesView
                End Get
                Set(ByVal value As AssignSolidLocalAxesView)
                    If value IsNot Me.m_AssignSolidLocalAxesView Then
                        If value IsNot Nothing Then
                            ' Throws for a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignSolidLocalAxesView)(Me.m_AssignSolidLocalAxesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidMaterialTemperatureView As AssignSolidMaterialTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidMaterialTemperatureView window.
            ''' </summary>
            Public Property AssignSolidMaterialTemperatureView() As AssignSolidMaterialTemperatureView
                Get
                    Me.m_AssignSolidMaterialTemperatureView = Create__Instance__(Me.m_AssignSolidMaterialTemperatureView)
                    ' Returns the cached AssignSolidMaterialTemperatureView.
                    Return Me.m_AssignSolidMaterialTemperatureView
                End Get
                Set(ByVal value As AssignSolidMaterialTemperatureView)
                    ' Identity test against the cache.
                    If value IsNot Me.m_AssignSolidMaterialTemperatureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the reference so that a later read constructs anew.
                        Me.Dispose__Instance__(Of AssignSolidMaterialTemperatureView)(Me.m_AssignSolidMaterialTemperatureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignSolidPropertiesView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidPropertiesView As AssignSolidPropertiesView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidPropertiesView window.
            ''' </summary>
            Public Property AssignSolidPropertiesView() As AssignSolidPropertiesView
                Get
                    ' Lazily constructs AssignSolidPropertiesView and caches it.
                    Me.m_AssignSolidPropertiesView = Create__Instance__(Me.m_AssignSolidPropertiesView)
                    Return Me.m_AssignSolidPropertiesView
                End Get
                Set(ByVal value As AssignSolidPropertiesView)
                    If value IsNot Me.m_AssignSolidPropertiesView Then
                        If value IsNot Nothing Then
                            ' Rejects another AssignSolidPropertiesView instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignSolidPropertiesView)(Me.m_AssignSolidPropertiesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidSpringsView As AssignSolidSpringsView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidSpringsView window.
            ''' </summary>
            Public Property AssignSolidSpringsView() As AssignSolidSpringsView
                Get
                    Me.m_AssignSolidSpringsView = Create__Instance__(Me.m_AssignSolidSpringsView)
                    ' Same AssignSolidSpringsView reference each time.
                    Return Me.m_AssignSolidSpringsView
                End Get
                Set(ByVal value As AssignSolidSpringsView)
                    ' No-op for the current window.
                    If value IsNot Me.m_AssignSolidSpringsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the AssignSolidSpringsView cache.
                        Me.Dispose__Instance__(Of AssignSolidSpringsView)(Me.m_AssignSolidSpringsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until AssignSolidSwitchFacesView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignSolidSwitchFacesView As AssignSolidSwitchFacesView
            ''' <summary>
            ''' Returns the an instance of the AssignSolidSwitchFacesView window.
            ''' </summary>
            Public Property AssignSolidSwitchFacesView() As AssignSolidSwitchFacesView
                Get
                    ' Creates the window once and reuses it.
                    Me.m_AssignSolidSwitchFacesView = Create__Instance__(Me.m_AssignSolidSwitchFacesView)
                    Return Me.m_AssignSolidSwitchFacesView
                End Get
                Set(ByVal value As AssignSolidSwitchFacesView)
                    If value IsNot Me.m_AssignSolidSwitchFacesView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for replacement values.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignSolidSwitchFacesView)(Me.m_AssignSolidSwitchFacesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignTendonLocalAxesView As AssignTendonLocalAxesView
            ''' <summary>
            ''' Returns the an instance of the AssignTendonLocalAxesView window.
            ''' </summary>
            Public Property AssignTendonLocalAxesView() As AssignTendonLocalAxesView
                Get
                    Me.m_AssignTendonLocalAxesView = Create__Instance__(Me.m_AssignTendonLocalAxesView)
                    ' Returns the cached AssignTendonLocalAxesView.
                    Return Me.m_AssignTendonLocalAxesView
                End Get
                Set(ByVal value As AssignTendonLocalAxesView)
                    ' Reference comparison with the cached window.
                    If value IsNot Me.m_AssignTendonLocalAxesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_AssignTendonLocalAxesView to Nothing.
                        Me.Dispose__Instance__(Of AssignTendonLocalAxesView)(Me.m_AssignTendonLocalAxesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for AssignTendonMaterialTemperatureView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignTendonMaterialTemperatureView As AssignTendonMaterialTemperatureView
            ''' <summary>
            ''' Returns the an instance of the AssignTendonMaterialTemperatureView window.
            ''' </summary>
            Public Property AssignTendonMaterialTemperatureView() As AssignTendonMaterialTemperatureView
                Get
                    ' Builds the window on first access.
                    Me.m_AssignTendonMaterialTemperatureView = Create__Instance__(Me.m_AssignTendonMaterialTemperatureView)
                    Return Me.m_AssignTendonMaterialTemperatureView
                End Get
                Set(ByVal value As AssignTendonMaterialTemperatureView)
                    If value IsNot Me.m_AssignTendonMaterialTemperatureView Then
                        If value IsNot Nothing Then
                            ' Refuses a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignTendonMaterialTemperatureView)(Me.m_AssignTendonMaterialTemperatureView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignTendonPropertiesView As AssignTendonPropertiesView
            ''' <summary>
            ''' Returns the an instance of the AssignTendonPropertiesView window.
            ''' </summary>
            Public Property AssignTendonPropertiesView() As AssignTendonPropertiesView
                Get
                    Me.m_AssignTendonPropertiesView = Create__Instance__(Me.m_AssignTendonPropertiesView)
                    ' Same AssignTendonPropertiesView on each read.
                    Return Me.m_AssignTendonPropertiesView
                End Get
                Set(ByVal value As AssignTendonPropertiesView)
                    ' Skips when the value equals the cache by reference.
                    If value IsNot Me.m_AssignTendonPropertiesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached AssignTendonPropertiesView.
                        Me.Dispose__Instance__(Of AssignTendonPropertiesView)(Me.m_AssignTendonPropertiesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds AssignTendonTensionCompressionLimitsView, separate from the frame variant's
            ''' field.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AssignTendonTensionCompressionLimitsView As AssignTendonTensionCompressionLimitsView
            ''' <summary>
            ''' Returns the an instance of the AssignTendonTensionCompressionLimitsView window.
            ''' </summary>
            Public Property AssignTendonTensionCompressionLimitsView() As AssignTendonTensionCompressionLimitsView
                Get
                    ' Lazy construction, stored back into the field.
                    Me.m_AssignTendonTensionCompressionLimitsView = Create__Instance__(Me.m_AssignTendonTensionCompressionLimitsView)
                    Return Me.m_AssignTendonTensionCompressionLimitsView
                End Get
                Set(ByVal value As AssignTendonTensionCompressionLimitsView)
                    If value IsNot Me.m_AssignTendonTensionCompressionLimitsView Then
                        If value IsNot Nothing Then
                            ' Throws for any other non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of AssignTendonTensionCompressionLimitsView)(Me.m_AssignTendonTensionCompressionLimitsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayAsolidStressesView As DisplayAsolidStressesView
            ''' <summary>
            ''' Returns the an instance of the DisplayAsolidStressesView window.
            ''' </summary>
            Public Property DisplayAsolidStressesView() As DisplayAsolidStressesView
                Get
                    Me.m_DisplayAsolidStressesView = Create__Instance__(Me.m_DisplayAsolidStressesView)
                    ' Returns the cached DisplayAsolidStressesView.
                    Return Me.m_DisplayAsolidStressesView
                End Get
                Set(ByVal value As DisplayAsolidStressesView)
                    ' A reference match means nothing to do.
                    If value IsNot Me.m_DisplayAsolidStressesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_DisplayAsolidStressesView.
                        Me.Dispose__Instance__(Of DisplayAsolidStressesView)(Me.m_DisplayAsolidStressesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayConcreteShellDesignResultsView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayConcreteShellDesignResultsView As DisplayConcreteShellDesignResultsView
            ''' <summary>
            ''' Returns the an instance of the DisplayConcreteShellDesignResultsView window.
            ''' </summary>
            Public Property DisplayConcreteShellDesignResultsView() As DisplayConcreteShellDesignResultsView
                Get
                    ' Constructs once; later reads return the cached window.
                    Me.m_DisplayConcreteShellDesignResultsView = Create__Instance__(Me.m_DisplayConcreteShellDesignResultsView)
                    Return Me.m_DisplayConcreteShellDesignResultsView
                End Get
                Set(ByVal value As DisplayConcreteShellDesignResultsView)
                    If value IsNot Me.m_DisplayConcreteShellDesignResultsView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayConcreteShellDesignResultsView)(Me.m_DisplayConcreteShellDesignResultsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayDeformedShapeView As DisplayDeformedShapeView
            ''' <summary>
            ''' Returns the an instance of the DisplayDeformedShapeView window.
            ''' </summary>
            Public Property DisplayDeformedShapeView() As DisplayDeformedShapeView
                Get
                    Me.m_DisplayDeformedShapeView = Create__Instance__(Me.m_DisplayDeformedShapeView)
                    ' Same DisplayDeformedShapeView each time.
                    Return Me.m_DisplayDeformedShapeView
                End Get
                Set(ByVal value As DisplayDeformedShapeView)
                    ' Identity test before the Nothing-only check.
                    If value IsNot Me.m_DisplayDeformedShapeView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached DisplayDeformedShapeView reference.
                        Me.Dispose__Instance__(Of DisplayDeformedShapeView)(Me.m_DisplayDeformedShapeView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayFrameForcesStressesView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayFrameForcesStressesView As DisplayFrameForcesStressesView
            ''' <summary>
            ''' Returns the an instance of the DisplayFrameForcesStressesView window.
            ''' </summary>
            Public Property DisplayFrameForcesStressesView() As DisplayFrameForcesStressesView
                Get
                    ' Builds on first access under the per-thread guard.
                    Me.m_DisplayFrameForcesStressesView = Create__Instance__(Me.m_DisplayFrameForcesStressesView)
                    Return Me.m_DisplayFrameForcesStressesView
                End Get
                Set(ByVal value As DisplayFrameForcesStressesView)
                    If value IsNot Me.m_DisplayFrameForcesStressesView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayFrameForcesStressesView)(Me.m_DisplayFrameForcesStressesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayJointReactionsView As DisplayJointReactionsView
            ''' <summary>
            ''' Returns the an instance of the DisplayJointReactionsView window.
            ''' </summary>
            Public Property DisplayJointReactionsView() As DisplayJointReactionsView
                Get
                    Me.m_DisplayJointReactionsView = Create__Instance__(Me.m_DisplayJointReactionsView)
                    ' Returns the cached DisplayJointReactionsView.
                    Return Me.m_DisplayJointReactionsView
                End Get
                Set(ByVal value As DisplayJointReactionsView)
                    ' No-op when the value is the cached window.
                    If value IsNot Me.m_DisplayJointReactionsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets the field so that the next read constructs again.
                        Me.Dispose__Instance__(Of DisplayJointReactionsView)(Me.m_DisplayJointReactionsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayLinkForcesView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLinkForcesView As DisplayLinkForcesView
            ''' <summary>
            ''' Returns the an instance of the DisplayLinkForcesView window.
            ''' </summary>
            Public Property DisplayLinkForcesView() As DisplayLinkForcesView
                Get
                    ' Lazily constructs DisplayLinkForcesView.
                    Me.m_DisplayLinkForcesView = Create__Instance__(Me.m_DisplayLinkForcesView)
                    Return Me.m_DisplayLinkForcesView
                End Get
                Set(ByVal value As DisplayLinkForcesView)
                    If value IsNot Me.m_DisplayLinkForcesView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLinkForcesView)(Me.m_DisplayLinkForcesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Element and object variants of these load-assign windows are separate types, each
            ''' with its own cached field.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsAreaElementsView As DisplayLoadAssignsAreaElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsAreaElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsAreaElementsView() As DisplayLoadAssignsAreaElementsView
                Get
                    ' Constructs DisplayLoadAssignsAreaElementsView on first read only.
                    Me.m_DisplayLoadAssignsAreaElementsView = Create__Instance__(Me.m_DisplayLoadAssignsAreaElementsView)
                    Return Me.m_DisplayLoadAssignsAreaElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsAreaElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsAreaElementsView Then
                        If value IsNot Nothing Then
                            ' Throws for a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsAreaElementsView)(Me.m_DisplayLoadAssignsAreaElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsAreaObjectsView As DisplayLoadAssignsAreaObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsAreaObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsAreaObjectsView() As DisplayLoadAssignsAreaObjectsView
                Get
                    Me.m_DisplayLoadAssignsAreaObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsAreaObjectsView)
                    ' Returns the cached DisplayLoadAssignsAreaObjectsView.
                    Return Me.m_DisplayLoadAssignsAreaObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsAreaObjectsView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_DisplayLoadAssignsAreaObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_DisplayLoadAssignsAreaObjectsView.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsAreaObjectsView)(Me.m_DisplayLoadAssignsAreaObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayLoadAssignsCableElementsView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsCableElementsView As DisplayLoadAssignsCableElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsCableElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsCableElementsView() As DisplayLoadAssignsCableElementsView
                Get
                    ' Builds once and caches.
                    Me.m_DisplayLoadAssignsCableElementsView = Create__Instance__(Me.m_DisplayLoadAssignsCableElementsView)
                    Return Me.m_DisplayLoadAssignsCableElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsCableElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsCableElementsView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsCableElementsView)(Me.m_DisplayLoadAssignsCableElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsCableObjectsView As DisplayLoadAssignsCableObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsCableObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsCableObjectsView() As DisplayLoadAssignsCableObjectsView
                Get
                    Me.m_DisplayLoadAssignsCableObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsCableObjectsView)
                    ' Same DisplayLoadAssignsCableObjectsView on repeated reads.
                    Return Me.m_DisplayLoadAssignsCableObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsCableObjectsView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_DisplayLoadAssignsCableObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsCableObjectsView)(Me.m_DisplayLoadAssignsCableObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayLoadAssignsFrameElementsView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsFrameElementsView As DisplayLoadAssignsFrameElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsFrameElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsFrameElementsView() As DisplayLoadAssignsFrameElementsView
                Get
                    ' Lazy construction, reused afterwards.
                    Me.m_DisplayLoadAssignsFrameElementsView = Create__Instance__(Me.m_DisplayLoadAssignsFrameElementsView)
                    Return Me.m_DisplayLoadAssignsFrameElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsFrameElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsFrameElementsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsFrameElementsView)(Me.m_DisplayLoadAssignsFrameElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsFrameObjectsView As DisplayLoadAssignsFrameObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsFrameObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsFrameObjectsView() As DisplayLoadAssignsFrameObjectsView
                Get
                    Me.m_DisplayLoadAssignsFrameObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsFrameObjectsView)
                    ' Returns the cached DisplayLoadAssignsFrameObjectsView.
                    Return Me.m_DisplayLoadAssignsFrameObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsFrameObjectsView)
                    ' An identical reference means no change.
                    If value IsNot Me.m_DisplayLoadAssignsFrameObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the DisplayLoadAssignsFrameObjectsView cache.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsFrameObjectsView)(Me.m_DisplayLoadAssignsFrameObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayLoadAssignsJointElementsView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsJointElementsView As DisplayLoadAssignsJointElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsJointElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsJointElementsView() As DisplayLoadAssignsJointElementsView
                Get
                    ' Constructs the window once.
                    Me.m_DisplayLoadAssignsJointElementsView = Create__Instance__(Me.m_DisplayLoadAssignsJointElementsView)
                    Return Me.m_DisplayLoadAssignsJointElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsJointElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsJointElementsView Then
                        If value IsNot Nothing Then
                            ' Refuses replacement.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsJointElementsView)(Me.m_DisplayLoadAssignsJointElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsJointObjectsView As DisplayLoadAssignsJointObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsJointObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsJointObjectsView() As DisplayLoadAssignsJointObjectsView
                Get
                    Me.m_DisplayLoadAssignsJointObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsJointObjectsView)
                    ' Same DisplayLoadAssignsJointObjectsView each time.
                    Return Me.m_DisplayLoadAssignsJointObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsJointObjectsView)
                    ' Identity test against the cache.
                    If value IsNot Me.m_DisplayLoadAssignsJointObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_DisplayLoadAssignsJointObjectsView.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsJointObjectsView)(Me.m_DisplayLoadAssignsJointObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayLoadAssignsLinkElementsView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsLinkElementsView As DisplayLoadAssignsLinkElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsLinkElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsLinkElementsView() As DisplayLoadAssignsLinkElementsView
                Get
                    ' Builds on demand and caches.
                    Me.m_DisplayLoadAssignsLinkElementsView = Create__Instance__(Me.m_DisplayLoadAssignsLinkElementsView)
                    Return Me.m_DisplayLoadAssignsLinkElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsLinkElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsLinkElementsView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsLinkElementsView)(Me.m_DisplayLoadAssignsLinkElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsLinkObjectsView As DisplayLoadAssignsLinkObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsLinkObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsLinkObjectsView() As DisplayLoadAssignsLinkObjectsView
                Get
                    Me.m_DisplayLoadAssignsLinkObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsLinkObjectsView)
                    ' Returns the cached DisplayLoadAssignsLinkObjectsView.
                    Return Me.m_DisplayLoadAssignsLinkObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsLinkObjectsView)
                    ' No-op for the current window.
                    If value IsNot Me.m_DisplayLoadAssignsLinkObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsLinkObjectsView)(Me.m_DisplayLoadAssignsLinkObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayLoadAssignsSolidElementsView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsSolidElementsView As DisplayLoadAssignsSolidElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsSolidElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsSolidElementsView() As DisplayLoadAssignsSolidElementsView
                Get
                    ' Lazily constructs the window.
                    Me.m_DisplayLoadAssignsSolidElementsView = Create__Instance__(Me.m_DisplayLoadAssignsSolidElementsView)
                    Return Me.m_DisplayLoadAssignsSolidElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsSolidElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsSolidElementsView Then
                        If value IsNot Nothing Then
                            ' Rejects another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsSolidElementsView)(Me.m_DisplayLoadAssignsSolidElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsSolidObjectsView As DisplayLoadAssignsSolidObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsSolidObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsSolidObjectsView() As DisplayLoadAssignsSolidObjectsView
                Get
                    Me.m_DisplayLoadAssignsSolidObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsSolidObjectsView)
                    ' Same DisplayLoadAssignsSolidObjectsView on each read.
                    Return Me.m_DisplayLoadAssignsSolidObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsSolidObjectsView)
                    ' A reference match with the cache skips the block.
                    If value IsNot Me.m_DisplayLoadAssignsSolidObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_DisplayLoadAssignsSolidObjectsView.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsSolidObjectsView)(Me.m_DisplayLoadAssignsSolidObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayLoadAssignsTendonElementsView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsTendonElementsView As DisplayLoadAssignsTendonElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsTendonElementsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsTendonElementsView() As DisplayLoadAssignsTendonElementsView
                Get
                    ' Constructs on first access.
                    Me.m_DisplayLoadAssignsTendonElementsView = Create__Instance__(Me.m_DisplayLoadAssignsTendonElementsView)
                    Return Me.m_DisplayLoadAssignsTendonElementsView
                End Get
                Set(ByVal value As DisplayLoadAssignsTendonElementsView)
                    If value IsNot Me.m_DisplayLoadAssignsTendonElementsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadAssignsTendonElementsView)(Me.m_DisplayLoadAssignsTendonElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadAssignsTendonObjectsView As DisplayLoadAssignsTendonObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadAssignsTendonObjectsView window.
            ''' </summary>
            Public Property DisplayLoadAssignsTendonObjectsView() As DisplayLoadAssignsTendonObjectsView
                Get
                    Me.m_DisplayLoadAssignsTendonObjectsView = Create__Instance__(Me.m_DisplayLoadAssignsTendonObjectsView)
                    ' Returns the cached DisplayLoadAssignsTendonObjectsView.
                    Return Me.m_DisplayLoadAssignsTendonObjectsView
                End Get
                Set(ByVal value As DisplayLoadAssignsTendonObjectsView)
                    ' Identity test decides whether the setter acts.
                    If value IsNot Me.m_DisplayLoadAssignsTendonObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayLoadAssignsTendonObjectsView)(Me.m_DisplayLoadAssignsTendonObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayLoadPatternObjectAssignsView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayLoadPatternObjectAssignsView As DisplayLoadPatternObjectAssignsView
            ''' <summary>
            ''' Returns the an instance of the DisplayLoadPatternObjectAssignsView window.
            ''' </summary>
            Public Property DisplayLoadPatternObjectAssignsView() As DisplayLoadPatternObjectAssignsView
                Get
                    ' Builds once and stores it.
                    Me.m_DisplayLoadPatternObjectAssignsView = Create__Instance__(Me.m_DisplayLoadPatternObjectAssignsView)
                    Return Me.m_DisplayLoadPatternObjectAssignsView
                End Get
                Set(ByVal value As DisplayLoadPatternObjectAssignsView)
                    If value IsNot Me.m_DisplayLoadPatternObjectAssignsView Then
                        If value IsNot Nothing Then
                            ' Throws for a different non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayLoadPatternObjectAssignsView)(Me.m_DisplayLoadPatternObjectAssignsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMemberRatingView As DisplayMemberRatingView
            ''' <summary>
            ''' Returns the an instance of the DisplayMemberRatingView window.
            ''' </summary>
            Public Property DisplayMemberRatingView() As DisplayMemberRatingView
                Get
                    Me.m_DisplayMemberRatingView = Create__Instance__(Me.m_DisplayMemberRatingView)
                    ' Same DisplayMemberRatingView on each read.
                    Return Me.m_DisplayMemberRatingView
                End Get
                Set(ByVal value As DisplayMemberRatingView)
                    ' No-op when the value is already cached.
                    If value IsNot Me.m_DisplayMemberRatingView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the DisplayMemberRatingView cache.
                        Me.Dispose__Instance__(Of DisplayMemberRatingView)(Me.m_DisplayMemberRatingView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayMiscAssignsAreaElementsView, separate from the load-assign variants
            ''' above.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsAreaElementsView As DisplayMiscAssignsAreaElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsAreaElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsAreaElementsView() As DisplayMiscAssignsAreaElementsView
                Get
                    ' Lazy construction under the per-thread guard.
                    Me.m_DisplayMiscAssignsAreaElementsView = Create__Instance__(Me.m_DisplayMiscAssignsAreaElementsView)
                    Return Me.m_DisplayMiscAssignsAreaElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsAreaElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsAreaElementsView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsAreaElementsView)(Me.m_DisplayMiscAssignsAreaElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsAreaObjectsView As DisplayMiscAssignsAreaObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsAreaObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsAreaObjectsView() As DisplayMiscAssignsAreaObjectsView
                Get
                    Me.m_DisplayMiscAssignsAreaObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsAreaObjectsView)
                    ' Returns the cached DisplayMiscAssignsAreaObjectsView.
                    Return Me.m_DisplayMiscAssignsAreaObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsAreaObjectsView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_DisplayMiscAssignsAreaObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_DisplayMiscAssignsAreaObjectsView to Nothing.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsAreaObjectsView)(Me.m_DisplayMiscAssignsAreaObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayMiscAssignsCableElementsView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsCableElementsView As DisplayMiscAssignsCableElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsCableElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsCableElementsView() As DisplayMiscAssignsCableElementsView
                Get
                    ' Constructs once, then reuses.
                    Me.m_DisplayMiscAssignsCableElementsView = Create__Instance__(Me.m_DisplayMiscAssignsCableElementsView)
                    Return Me.m_DisplayMiscAssignsCableElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsCableElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsCableElementsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsCableElementsView)(Me.m_DisplayMiscAssignsCableElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsCableObjectsView As DisplayMiscAssignsCableObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsCableObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsCableObjectsView() As DisplayMiscAssignsCableObjectsView
                Get
                    Me.m_DisplayMiscAssignsCableObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsCableObjectsView)
                    ' Same DisplayMiscAssignsCableObjectsView each time.
                    Return Me.m_DisplayMiscAssignsCableObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsCableObjectsView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_DisplayMiscAssignsCableObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsCableObjectsView)(Me.m_DisplayMiscAssignsCableObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayMiscAssignsFrameElementsView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsFrameElementsView As DisplayMiscAssignsFrameElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsFrameElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsFrameElementsView() As DisplayMiscAssignsFrameElementsView
                Get
                    ' Builds on demand.
                    Me.m_DisplayMiscAssignsFrameElementsView = Create__Instance__(Me.m_DisplayMiscAssignsFrameElementsView)
                    Return Me.m_DisplayMiscAssignsFrameElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsFrameElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsFrameElementsView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsFrameElementsView)(Me.m_DisplayMiscAssignsFrameElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsFrameObjectsView As DisplayMiscAssignsFrameObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsFrameObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsFrameObjectsView() As DisplayMiscAssignsFrameObjectsView
                Get
                    Me.m_DisplayMiscAssignsFrameObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsFrameObjectsView)
                    ' Returns the cached DisplayMiscAssignsFrameObjectsView.
                    Return Me.m_DisplayMiscAssignsFrameObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsFrameObjectsView)
                    ' An identical reference means no action.
                    If value IsNot Me.m_DisplayMiscAssignsFrameObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the DisplayMiscAssignsFrameObjectsView cache.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsFrameObjectsView)(Me.m_DisplayMiscAssignsFrameObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayMiscAssignsJointElementsView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsJointElementsView As DisplayMiscAssignsJointElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsJointElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsJointElementsView() As DisplayMiscAssignsJointElementsView
                Get
                    ' Lazily constructs and stores the window.
                    Me.m_DisplayMiscAssignsJointElementsView = Create__Instance__(Me.m_DisplayMiscAssignsJointElementsView)
                    Return Me.m_DisplayMiscAssignsJointElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsJointElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsJointElementsView Then
                        If value IsNot Nothing Then
                            ' Throws for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsJointElementsView)(Me.m_DisplayMiscAssignsJointElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsJointObjectsView As DisplayMiscAssignsJointObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsJointObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsJointObjectsView() As DisplayMiscAssignsJointObjectsView
                Get
                    Me.m_DisplayMiscAssignsJointObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsJointObjectsView)
                    ' Same DisplayMiscAssignsJointObjectsView on repeated reads.
                    Return Me.m_DisplayMiscAssignsJointObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsJointObjectsView)
                    ' Identity test against the cached window.
                    If value IsNot Me.m_DisplayMiscAssignsJointObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets the field to Nothing.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsJointObjectsView)(Me.m_DisplayMiscAssignsJointObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayMiscAssignsLinkElementsView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsLinkElementsView As DisplayMiscAssignsLinkElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsLinkElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsLinkElementsView() As DisplayMiscAssignsLinkElementsView
                Get
                    ' Constructs on first access only.
                    Me.m_DisplayMiscAssignsLinkElementsView = Create__Instance__(Me.m_DisplayMiscAssignsLinkElementsView)
                    Return Me.m_DisplayMiscAssignsLinkElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsLinkElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsLinkElementsView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsLinkElementsView)(Me.m_DisplayMiscAssignsLinkElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsLinkObjectsView As DisplayMiscAssignsLinkObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsLinkObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsLinkObjectsView() As DisplayMiscAssignsLinkObjectsView
                Get
                    Me.m_DisplayMiscAssignsLinkObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsLinkObjectsView)
                    ' Returns the cached DisplayMiscAssignsLinkObjectsView.
                    Return Me.m_DisplayMiscAssignsLinkObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsLinkObjectsView)
                    ' No-op for the current window.
                    If value IsNot Me.m_DisplayMiscAssignsLinkObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsLinkObjectsView)(Me.m_DisplayMiscAssignsLinkObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayMiscAssignsSolidElementsView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsSolidElementsView As DisplayMiscAssignsSolidElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsSolidElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsSolidElementsView() As DisplayMiscAssignsSolidElementsView
                Get
                    ' Builds once and caches.
                    Me.m_DisplayMiscAssignsSolidElementsView = Create__Instance__(Me.m_DisplayMiscAssignsSolidElementsView)
                    Return Me.m_DisplayMiscAssignsSolidElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsSolidElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsSolidElementsView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsSolidElementsView)(Me.m_DisplayMiscAssignsSolidElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsSolidObjectsView As DisplayMiscAssignsSolidObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsSolidObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsSolidObjectsView() As DisplayMiscAssignsSolidObjectsView
                Get
                    Me.m_DisplayMiscAssignsSolidObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsSolidObjectsView)
                    ' Same DisplayMiscAssignsSolidObjectsView each time.
                    Return Me.m_DisplayMiscAssignsSolidObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsSolidObjectsView)
                    ' A reference match with the cache skips the block.
                    If value IsNot Me.m_DisplayMiscAssignsSolidObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_DisplayMiscAssignsSolidObjectsView.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsSolidObjectsView)(Me.m_DisplayMiscAssignsSolidObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplayMiscAssignsTendonElementsView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsTendonElementsView As DisplayMiscAssignsTendonElementsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsTendonElementsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsTendonElementsView() As DisplayMiscAssignsTendonElementsView
                Get
                    ' Lazy construction, reused afterwards.
                    Me.m_DisplayMiscAssignsTendonElementsView = Create__Instance__(Me.m_DisplayMiscAssignsTendonElementsView)
                    Return Me.m_DisplayMiscAssignsTendonElementsView
                End Get
                Set(ByVal value As DisplayMiscAssignsTendonElementsView)
                    If value IsNot Me.m_DisplayMiscAssignsTendonElementsView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayMiscAssignsTendonElementsView)(Me.m_DisplayMiscAssignsTendonElementsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayMiscAssignsTendonObjectsView As DisplayMiscAssignsTendonObjectsView
            ''' <summary>
            ''' Returns the an instance of the DisplayMiscAssignsTendonObjectsView window.
            ''' </summary>
            Public Property DisplayMiscAssignsTendonObjectsView() As DisplayMiscAssignsTendonObjectsView
                Get
                    Me.m_DisplayMiscAssignsTendonObjectsView = Create__Instance__(Me.m_DisplayMiscAssignsTendonObjectsView)
                    ' Returns the cached DisplayMiscAssignsTendonObjectsView.
                    Return Me.m_DisplayMiscAssignsTendonObjectsView
                End Get
                Set(ByVal value As DisplayMiscAssignsTendonObjectsView)
                    ' Identity test before the Nothing-only check.
                    If value IsNot Me.m_DisplayMiscAssignsTendonObjectsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayMiscAssignsTendonObjectsView)(Me.m_DisplayMiscAssignsTendonObjectsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds DisplayOptionsView, or Nothing before the first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayOptionsView As DisplayOptionsView
            ''' <summary>
            ''' Returns the an instance of the DisplayOptionsView window.
            ''' </summary>
            Public Property DisplayOptionsView() As DisplayOptionsView
                Get
                    ' Constructs DisplayOptionsView once and returns the same object afterwards.
                    Me.m_DisplayOptionsView = Create__Instance__(Me.m_DisplayOptionsView)
                    Return Me.m_DisplayOptionsView
                End Get
                Set(ByVal value As DisplayOptionsView)
                    If value IsNot Me.m_DisplayOptionsView Then
                        If value IsNot Nothing Then
                            ' Throws for any other non-Nothing window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayOptionsView)(Me.m_DisplayOptionsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayPlaneStressesView As DisplayPlaneStressesView
            ''' <summary>
            ''' Returns the an instance of the DisplayPlaneStressesView window.
            ''' </summary>
            Public Property DisplayPlaneStressesView() As DisplayPlaneStressesView
                Get
                    Me.m_DisplayPlaneStressesView = Create__Instance__(Me.m_DisplayPlaneStressesView)
                    ' Same DisplayPlaneStressesView on each read.
                    Return Me.m_DisplayPlaneStressesView
                End Get
                Set(ByVal value As DisplayPlaneStressesView)
                    ' No-op when the value is the cached window.
                    If value IsNot Me.m_DisplayPlaneStressesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the DisplayPlaneStressesView cache.
                        Me.Dispose__Instance__(Of DisplayPlaneStressesView)(Me.m_DisplayPlaneStressesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until DisplayShellStressesView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayShellStressesView As DisplayShellStressesView
            ''' <summary>
            ''' Returns the an instance of the DisplayShellStressesView window.
            ''' </summary>
            Public Property DisplayShellStressesView() As DisplayShellStressesView
                Get
                    ' Builds on demand under the per-thread guard.
                    Me.m_DisplayShellStressesView = Create__Instance__(Me.m_DisplayShellStressesView)
                    Return Me.m_DisplayShellStressesView
                End Get
                Set(ByVal value As DisplayShellStressesView)
                    If value IsNot Me.m_DisplayShellStressesView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplayShellStressesView)(Me.m_DisplayShellStressesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplaySoilPressureView As DisplaySoilPressureView
            ''' <summary>
            ''' Returns the an instance of the DisplaySoilPressureView window.
            ''' </summary>
            Public Property DisplaySoilPressureView() As DisplaySoilPressureView
                Get
                    Me.m_DisplaySoilPressureView = Create__Instance__(Me.m_DisplaySoilPressureView)
                    ' Returns the cached DisplaySoilPressureView.
                    Return Me.m_DisplaySoilPressureView
                End Get
                Set(ByVal value As DisplaySoilPressureView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_DisplaySoilPressureView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_DisplaySoilPressureView to Nothing.
                        Me.Dispose__Instance__(Of DisplaySoilPressureView)(Me.m_DisplaySoilPressureView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for DisplaySolidStressesView, distinct from DisplayAsolidStressesView above.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplaySolidStressesView As DisplaySolidStressesView
            ''' <summary>
            ''' Returns the an instance of the DisplaySolidStressesView window.
            ''' </summary>
            Public Property DisplaySolidStressesView() As DisplaySolidStressesView
                Get
                    ' Lazily constructs the window.
                    Me.m_DisplaySolidStressesView = Create__Instance__(Me.m_DisplaySolidStressesView)
                    Return Me.m_DisplaySolidStressesView
                End Get
                Set(ByVal value As DisplaySolidStressesView)
                    If value IsNot Me.m_DisplaySolidStressesView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of DisplaySolidStressesView)(Me.m_DisplaySolidStressesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_DisplayVirtualWorkView As DisplayVirtualWorkView
            ''' <summary>
            ''' Returns the an instance of the DisplayVirtualWorkView window.
            ''' </summary>
            Public Property DisplayVirtualWorkView() As DisplayVirtualWorkView
                Get
                    Me.m_DisplayVirtualWorkView = Create__Instance__(Me.m_DisplayVirtualWorkView)
                    ' Same DisplayVirtualWorkView each time.
                    Return Me.m_DisplayVirtualWorkView
                End Get
                Set(ByVal value As DisplayVirtualWorkView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_DisplayVirtualWorkView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of DisplayVirtualWorkView)(Me.m_DisplayVirtualWorkView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds EditAreaDivideView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditAreaDivideView As EditAreaDivideView
            ''' <summary>
            ''' Returns the an instance of the EditAreaDivideView window.
            ''' </summary>
            Public Property EditAreaDivideView() As EditAreaDivideView
                Get
                    ' Constructs once and stores it.
                    Me.m_EditAreaDivideView = Create__Instance__(Me.m_EditAreaDivideView)
                    Return Me.m_EditAreaDivideView
                End Get
                Set(ByVal value As EditAreaDivideView)
                    If value IsNot Me.m_EditAreaDivideView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of EditAreaDivideView)(Me.m_EditAreaDivideView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditAreaExpandShrinkView As EditAreaExpandShrinkView
            ''' <summary>
            ''' Returns the an instance of the EditAreaExpandShrinkView window.
            ''' </summary>
            Public Property EditAreaExpandShrinkView() As EditAreaExpandShrinkView
                Get
                    Me.m_EditAreaExpandShrinkView = Create__Instance__(Me.m_EditAreaExpandShrinkView)
                    ' Returns the cached EditAreaExpandShrinkView.
                    Return Me.m_EditAreaExpandShrinkView
                End Get
                Set(ByVal value As EditAreaExpandShrinkView)
                    ' An identical reference means no change.
                    If value IsNot Me.m_EditAreaExpandShrinkView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_EditAreaExpandShrinkView.
                        Me.Dispose__Instance__(Of EditAreaExpandShrinkView)(Me.m_EditAreaExpandShrinkView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until EditFrameDivideView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditFrameDivideView As EditFrameDivideView
            ''' <summary>
            ''' Returns the an instance of the EditFrameDivideView window.
            ''' </summary>
            Public Property EditFrameDivideView() As EditFrameDivideView
                Get
                    ' Builds on first access.
                    Me.m_EditFrameDivideView = Create__Instance__(Me.m_EditFrameDivideView)
                    Return Me.m_EditFrameDivideView
                End Get
                Set(ByVal value As EditFrameDivideView)
                    If value IsNot Me.m_EditFrameDivideView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of EditFrameDivideView)(Me.m_EditFrameDivideView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditFrameTrimExtendView As EditFrameTrimExtendView
            ''' <summary>
            ''' Returns the an instance of the EditFrameTrimExtendView window.
            ''' </summary>
            Public Property EditFrameTrimExtendView() As EditFrameTrimExtendView
                Get
                    Me.m_EditFrameTrimExtendView = Create__Instance__(Me.m_EditFrameTrimExtendView)
                    ' Same EditFrameTrimExtendView on repeated reads.
                    Return Me.m_EditFrameTrimExtendView
                End Get
                Set(ByVal value As EditFrameTrimExtendView)
                    ' Identity test against the cache.
                    If value IsNot Me.m_EditFrameTrimExtendView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of EditFrameTrimExtendView)(Me.m_EditFrameTrimExtendView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for EditMergeDuplicatesView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditMergeDuplicatesView As EditMergeDuplicatesView
            ''' <summary>
            ''' Returns the an instance of the EditMergeDuplicatesView window.
            ''' </summary>
            Public Property EditMergeDuplicatesView() As EditMergeDuplicatesView
                Get
                    ' Lazy construction, reused on later reads.
                    Me.m_EditMergeDuplicatesView = Create__Instance__(Me.m_EditMergeDuplicatesView)
                    Return Me.m_EditMergeDuplicatesView
                End Get
                Set(ByVal value As EditMergeDuplicatesView)
                    If value IsNot Me.m_EditMergeDuplicatesView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of EditMergeDuplicatesView)(Me.m_EditMergeDuplicatesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditMoveView As EditMoveView
            ''' <summary>
            ''' Returns the an instance of the EditMoveView window.
            ''' </summary>
            Public Property EditMoveView() As EditMoveView
                Get
                    Me.m_EditMoveView = Create__Instance__(Me.m_EditMoveView)
                    ' Returns the cached EditMoveView.
                    Return Me.m_EditMoveView
                End Get
                Set(ByVal value As EditMoveView)
                    ' No-op for the current window.
                    If value IsNot Me.m_EditMoveView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_EditMoveView to Nothing.
                        Me.Dispose__Instance__(Of EditMoveView)(Me.m_EditMoveView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds EditPointAddGridLineView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditPointAddGridLineView As EditPointAddGridLineView
            ''' <summary>
            ''' Returns the an instance of the EditPointAddGridLineView window.
            ''' </summary>
            Public Property EditPointAddGridLineView() As EditPointAddGridLineView
                Get
                    ' Constructs once under the per-thread guard.
                    Me.m_EditPointAddGridLineView = Create__Instance__(Me.m_EditPointAddGridLineView)
                    Return Me.m_EditPointAddGridLineView
                End Get
                Set(ByVal value As EditPointAddGridLineView)
                    If value IsNot Me.m_EditPointAddGridLineView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of EditPointAddGridLineView)(Me.m_EditPointAddGridLineView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditPointAlignView As EditPointAlignView
            ''' <summary>
            ''' Returns the an instance of the EditPointAlignView window.
            ''' </summary>
            Public Property EditPointAlignView() As EditPointAlignView
                Get
                    Me.m_EditPointAlignView = Create__Instance__(Me.m_EditPointAlignView)
                    ' Same EditPointAlignView each time.
                    Return Me.m_EditPointAlignView
                End Get
                Set(ByVal value As EditPointAlignView)
                    ' A reference match skips the block.
                    If value IsNot Me.m_EditPointAlignView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the EditPointAlignView cache.
                        Me.Dispose__Instance__(Of EditPointAlignView)(Me.m_EditPointAlignView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until EditPointMergeView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditPointMergeView As EditPointMergeView
            ''' <summary>
            ''' Returns the an instance of the EditPointMergeView window.
            ''' </summary>
            Public Property EditPointMergeView() As EditPointMergeView
                Get
                    ' Builds on demand.
                    Me.m_EditPointMergeView = Create__Instance__(Me.m_EditPointMergeView)
                    Return Me.m_EditPointMergeView
                End Get
                Set(ByVal value As EditPointMergeView)
                    If value IsNot Me.m_EditPointMergeView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of EditPointMergeView)(Me.m_EditPointMergeView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_EditSolidDivideView As EditSolidDivideView
            ''' <summary>
            ''' Returns the an instance of the EditSolidDivideView window.
            ''' </summary>
            Public Property EditSolidDivideView() As EditSolidDivideView
                Get
                    Me.m_EditSolidDivideView = Create__Instance__(Me.m_EditSolidDivideView)
                    ' Returns the cached EditSolidDivideView.
                    Return Me.m_EditSolidDivideView
                End Get
                Set(ByVal value As EditSolidDivideView)
                    ' Identity test decides whether the setter acts.
                    If value IsNot Me.m_EditSolidDivideView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of EditSolidDivideView)(Me.m_EditSolidDivideView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' FrameSectionTendonLoadsView and FrameSectionTendonLoadView below are different types
            ''' with separate cached fields.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_FrameSectionTendonLoadsView As FrameSectionTendonLoadsView
            ''' <summary>
            ''' Returns the an instance of the FrameSectionTendonLoadsView window.
            ''' </summary>
            Public Property FrameSectionTendonLoadsView() As FrameSectionTendonLoadsView
                Get
                    ' Constructs FrameSectionTendonLoadsView on the first read only.
                    Me.m_FrameSectionTendonLoadsView = Create__Instance__(Me.m_FrameSectionTendonLoadsView)
                    Return Me.m_FrameSectionTendonLoadsView
                End Get
                Set(ByVal value As FrameSectionTendonLoadsView)
                    If value IsNot Me.m_FrameSectionTendonLoadsView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of FrameSectionTendonLoadsView)(Me.m_FrameSectionTendonLoadsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_FrameSectionTendonLoadView As FrameSectionTendonLoadView
            ''' <summary>
            ''' Returns the an instance of the FrameSectionTendonLoadView window.
            ''' </summary>
            Public Property FrameSectionTendonLoadView() As FrameSectionTendonLoadView
                Get
                    Me.m_FrameSectionTendonLoadView = Create__Instance__(Me.m_FrameSectionTendonLoadView)
                    ' Returns the cached FrameSectionTendonLoadView, not the plural variant above.
                    Return Me.m_FrameSectionTendonLoadView
                End Get
                Set(ByVal value As FrameSectionTendonLoadView)
                    ' No-op when the value is the cached window.
                    If value IsNot Me.m_FrameSectionTendonLoadView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_FrameSectionTendonLoadView.
                        Me.Dispose__Instance__(Of FrameSectionTendonLoadView)(Me.m_FrameSectionTendonLoadView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for HorizontalLayoutLineQuickStartView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_HorizontalLayoutLineQuickStartView As HorizontalLayoutLineQuickStartView
            ''' <summary>
            ''' Returns the an instance of the HorizontalLayoutLineQuickStartView window.
            ''' </summary>
            Public Property HorizontalLayoutLineQuickStartView() As HorizontalLayoutLineQuickStartView
                Get
                    ' Lazily constructs the window.
                    Me.m_HorizontalLayoutLineQuickStartView = Create__Instance__(Me.m_HorizontalLayoutLineQuickStartView)
                    Return Me.m_HorizontalLayoutLineQuickStartView
                End Get
                Set(ByVal value As HorizontalLayoutLineQuickStartView)
                    If value IsNot Me.m_HorizontalLayoutLineQuickStartView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of HorizontalLayoutLineQuickStartView)(Me.m_HorizontalLayoutLineQuickStartView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_LayoutLineDataView As LayoutLineDataView
            ''' <summary>
            ''' Returns the an instance of the LayoutLineDataView window.
            ''' </summary>
            Public Property LayoutLineDataView() As LayoutLineDataView
                Get
                    Me.m_LayoutLineDataView = Create__Instance__(Me.m_LayoutLineDataView)
                    ' Same LayoutLineDataView on each read.
                    Return Me.m_LayoutLineDataView
                End Get
                Set(ByVal value As LayoutLineDataView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_LayoutLineDataView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of LayoutLineDataView)(Me.m_LayoutLineDataView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds LayoutLineHorizontalLayoutDataView once built.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_LayoutLineHorizontalLayoutDataView As LayoutLineHorizontalLayoutDataView
            ''' <summary>
            ''' Returns the an instance of the LayoutLineHorizontalLayoutDataView window.
            ''' </summary>
            Public Property LayoutLineHorizontalLayoutDataView() As LayoutLineHorizontalLayoutDataView
                Get
                    ' Constructs once and reuses.
                    Me.m_LayoutLineHorizontalLayoutDataView = Create__Instance__(Me.m_LayoutLineHorizontalLayoutDataView)
                    Return Me.m_LayoutLineHorizontalLayoutDataView
                End Get
                Set(ByVal value As LayoutLineHorizontalLayoutDataView)
                    If value IsNot Me.m_LayoutLineHorizontalLayoutDataView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of LayoutLineHorizontalLayoutDataView)(Me.m_LayoutLineHorizontalLayoutDataView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_LayoutLineShiftView As LayoutLineShiftView
            ''' <summary>
            ''' Returns the an instance of the LayoutLineShiftView window.
            ''' </summary>
            Public Property LayoutLineShiftView() As LayoutLineShiftView
                Get
                    Me.m_LayoutLineShiftView = Create__Instance__(Me.m_LayoutLineShiftView)
                    ' Returns the cached LayoutLineShiftView.
                    Return Me.m_LayoutLineShiftView
                End Get
                Set(ByVal value As LayoutLineShiftView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_LayoutLineShiftView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_LayoutLineShiftView to Nothing.
                        Me.Dispose__Instance__(Of LayoutLineShiftView)(Me.m_LayoutLineShiftView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until LayoutLinesView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_LayoutLinesView As LayoutLinesView
            ''' <summary>
            ''' Returns the an instance of the LayoutLinesView window.
            ''' </summary>
            Public Property LayoutLinesView() As LayoutLinesView
                Get
                    ' Builds on demand under the per-thread guard.
                    Me.m_LayoutLinesView = Create__Instance__(Me.m_LayoutLinesView)
                    Return Me.m_LayoutLinesView
                End Get
                Set(ByVal value As LayoutLinesView)
                    If value IsNot Me.m_LayoutLinesView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of LayoutLinesView)(Me.m_LayoutLinesView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_LayoutPreferencesView As LayoutPreferencesView
            ''' <summary>
            ''' Returns the an instance of the LayoutPreferencesView window.
            ''' </summary>
            Public Property LayoutPreferencesView() As LayoutPreferencesView
                Get
                    Me.m_LayoutPreferencesView = Create__Instance__(Me.m_LayoutPreferencesView)
                    ' Same LayoutPreferencesView each time.
                    Return Me.m_LayoutPreferencesView
                End Get
                Set(ByVal value As LayoutPreferencesView)
                    ' An identical reference means no action.
                    If value IsNot Me.m_LayoutPreferencesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the LayoutPreferencesView cache.
                        Me.Dispose__Instance__(Of LayoutPreferencesView)(Me.m_LayoutPreferencesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for SelectAssignmentJointSupportView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SelectAssignmentJointSupportView As SelectAssignmentJointSupportView
            ''' <summary>
            ''' Returns the an instance of the SelectAssignmentJointSupportView window.
            ''' </summary>
            Public Property SelectAssignmentJointSupportView() As SelectAssignmentJointSupportView
                Get
                    ' Lazy construction, stored for reuse.
                    Me.m_SelectAssignmentJointSupportView = Create__Instance__(Me.m_SelectAssignmentJointSupportView)
                    Return Me.m_SelectAssignmentJointSupportView
                End Get
                Set(ByVal value As SelectAssignmentJointSupportView)
                    If value IsNot Me.m_SelectAssignmentJointSupportView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of SelectAssignmentJointSupportView)(Me.m_SelectAssignmentJointSupportView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SelectCoordinateRangeView As SelectCoordinateRangeView
            ''' <summary>
            ''' Returns the an instance of the SelectCoordinateRangeView window.
            ''' </summary>
            Public Property SelectCoordinateRangeView() As SelectCoordinateRangeView
                Get
                    Me.m_SelectCoordinateRangeView = Create__Instance__(Me.m_SelectCoordinateRangeView)
                    ' Returns the cached SelectCoordinateRangeView.
                    Return Me.m_SelectCoordinateRangeView
                End Get
                Set(ByVal value As SelectCoordinateRangeView)
                    ' Identity test against the cache.
                    If value IsNot Me.m_SelectCoordinateRangeView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of SelectCoordinateRangeView)(Me.m_SelectCoordinateRangeView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds SelectLabelsView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SelectLabelsView As SelectLabelsView
            ''' <summary>
            ''' Returns the an instance of the SelectLabelsView window.
            ''' </summary>
            Public Property SelectLabelsView() As SelectLabelsView
                Get
                    ' Constructs once.
                    Me.m_SelectLabelsView = Create__Instance__(Me.m_SelectLabelsView)
                    Return Me.m_SelectLabelsView
                End Get
                Set(ByVal value As SelectLabelsView)
                    If value IsNot Me.m_SelectLabelsView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of SelectLabelsView)(Me.m_SelectLabelsView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SelectLinesParallelToView As SelectLinesParallelToView
            ''' <summary>
            ''' Returns the an instance of the SelectLinesParallelToView window.
            ''' </summary>
            Public Property SelectLinesParallelToView() As SelectLinesParallelToView
                Get
                    Me.m_SelectLinesParallelToView = Create__Instance__(Me.m_SelectLinesParallelToView)
                    ' Same SelectLinesParallelToView on repeated reads.
                    Return Me.m_SelectLinesParallelToView
                End Get
                Set(ByVal value As SelectLinesParallelToView)
                    ' No-op for the current window.
                    If value IsNot Me.m_SelectLinesParallelToView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_SelectLinesParallelToView.
                        Me.Dispose__Instance__(Of SelectLinesParallelToView)(Me.m_SelectLinesParallelToView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until SelectPropertyView is first read.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SelectPropertyView As SelectPropertyView
            ''' <summary>
            ''' Returns the an instance of the SelectPropertyView window.
            ''' </summary>
            Public Property SelectPropertyView() As SelectPropertyView
                Get
                    ' Builds on first access.
                    Me.m_SelectPropertyView = Create__Instance__(Me.m_SelectPropertyView)
                    Return Me.m_SelectPropertyView
                End Get
                Set(ByVal value As SelectPropertyView)
                    If value IsNot Me.m_SelectPropertyView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of SelectPropertyView)(Me.m_SelectPropertyView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_Set2DViewView As Set2DViewView
            ''' <summary>
            ''' Returns the an instance of the Set2DViewView window.
            ''' </summary>
            Public Property Set2DViewView() As Set2DViewView
                Get
                    Me.m_Set2DViewView = Create__Instance__(Me.m_Set2DViewView)
                    ' Returns the cached Set2DViewView.
                    Return Me.m_Set2DViewView
                End Get
                Set(ByVal value As Set2DViewView)
                    ' A reference match skips the block.
                    If value IsNot Me.m_Set2DViewView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of Set2DViewView)(Me.m_Set2DViewView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for Set3DViewView, separate from the Set2DViewView slot above.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_Set3DViewView As Set3DViewView
            ''' <summary>
            ''' Returns the an instance of the Set3DViewView window.
            ''' </summary>
            Public Property Set3DViewView() As Set3DViewView
                Get
                    ' Lazily constructs the window.
                    Me.m_Set3DViewView = Create__Instance__(Me.m_Set3DViewView)
                    Return Me.m_Set3DViewView
                End Get
                Set(ByVal value As Set3DViewView)
                    If value IsNot Me.m_Set3DViewView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of Set3DViewView)(Me.m_Set3DViewView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SetLimitsView As SetLimitsView
            ''' <summary>
            ''' Returns the an instance of the SetLimitsView window.
            ''' </summary>
            Public Property SetLimitsView() As SetLimitsView
                Get
                    Me.m_SetLimitsView = Create__Instance__(Me.m_SetLimitsView)
                    ' Same SetLimitsView each time.
                    Return Me.m_SetLimitsView
                End Get
                Set(ByVal value As SetLimitsView)
                    ' Identity test decides whether the setter acts.
                    If value IsNot Me.m_SetLimitsView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Resets m_SetLimitsView to Nothing.
                        Me.Dispose__Instance__(Of SetLimitsView)(Me.m_SetLimitsView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds SolidPropertiesTabularView once built; SolidPropertiesView below has its own
            ''' field.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SolidPropertiesTabularView As SolidPropertiesTabularView
            ''' <summary>
            ''' Returns the an instance of the SolidPropertiesTabularView window.
            ''' </summary>
            Public Property SolidPropertiesTabularView() As SolidPropertiesTabularView
                Get
                    ' Constructs once and caches.
                    Me.m_SolidPropertiesTabularView = Create__Instance__(Me.m_SolidPropertiesTabularView)
                    Return Me.m_SolidPropertiesTabularView
                End Get
                Set(ByVal value As SolidPropertiesTabularView)
                    If value IsNot Me.m_SolidPropertiesTabularView Then
                        If value IsNot Nothing Then
                            ' Throws for a non-Nothing value other than the cache.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of SolidPropertiesTabularView)(Me.m_SolidPropertiesTabularView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SolidPropertiesView As SolidPropertiesView
            ''' <summary>
            ''' Returns the an instance of the SolidPropertiesView window.
            ''' </summary>
            Public Property SolidPropertiesView() As SolidPropertiesView
                Get
                    Me.m_SolidPropertiesView = Create__Instance__(Me.m_SolidPropertiesView)
                    ' Returns the cached SolidPropertiesView.
                    Return Me.m_SolidPropertiesView
                End Get
                Set(ByVal value As SolidPropertiesView)
                    ' No-op when the value is the cached window.
                    If value IsNot Me.m_SolidPropertiesView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears the SolidPropertiesView cache.
                        Me.Dispose__Instance__(Of SolidPropertiesView)(Me.m_SolidPropertiesView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until SolidPropertyDataView is requested.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SolidPropertyDataView As SolidPropertyDataView
            ''' <summary>
            ''' Returns the an instance of the SolidPropertyDataView window.
            ''' </summary>
            Public Property SolidPropertyDataView() As SolidPropertyDataView
                Get
                    ' Builds on demand under the per-thread guard.
                    Me.m_SolidPropertyDataView = Create__Instance__(Me.m_SolidPropertyDataView)
                    Return Me.m_SolidPropertyDataView
                End Get
                Set(ByVal value As SolidPropertyDataView)
                    If value IsNot Me.m_SolidPropertyDataView Then
                        If value IsNot Nothing Then
                            ' Rejects replacement windows.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of SolidPropertyDataView)(Me.m_SolidPropertyDataView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_TendonLayoutDataPrecastBoxView As TendonLayoutDataPrecastBoxView
            ''' <summary>
            ''' Returns the an instance of the TendonLayoutDataPrecastBoxView window.
            ''' </summary>
            Public Property TendonLayoutDataPrecastBoxView() As TendonLayoutDataPrecastBoxView
                Get
                    Me.m_TendonLayoutDataPrecastBoxView = Create__Instance__(Me.m_TendonLayoutDataPrecastBoxView)
                    ' Same TendonLayoutDataPrecastBoxView on each read.
                    Return Me.m_TendonLayoutDataPrecastBoxView
                End Get
                Set(ByVal value As TendonLayoutDataPrecastBoxView)
                    ' Reference comparison with the cache.
                    If value IsNot Me.m_TendonLayoutDataPrecastBoxView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of TendonLayoutDataPrecastBoxView)(Me.m_TendonLayoutDataPrecastBoxView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Cache for TendonLayoutDataSuperTView.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_TendonLayoutDataSuperTView As TendonLayoutDataSuperTView
            ''' <summary>
            ''' Returns the an instance of the TendonLayoutDataSuperTView window.
            ''' </summary>
            Public Property TendonLayoutDataSuperTView() As TendonLayoutDataSuperTView
                Get
                    ' Lazy construction, reused afterwards.
                    Me.m_TendonLayoutDataSuperTView = Create__Instance__(Me.m_TendonLayoutDataSuperTView)
                    Return Me.m_TendonLayoutDataSuperTView
                End Get
                Set(ByVal value As TendonLayoutDataSuperTView)
                    If value IsNot Me.m_TendonLayoutDataSuperTView Then
                        If value IsNot Nothing Then
                            ' ArgumentException for a different window.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of TendonLayoutDataSuperTView)(Me.m_TendonLayoutDataSuperTView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_TendonLayoutDataView As TendonLayoutDataView
            ''' <summary>
            ''' Returns the an instance of the TendonLayoutDataView window.
            ''' </summary>
            Public Property TendonLayoutDataView() As TendonLayoutDataView
                Get
                    Me.m_TendonLayoutDataView = Create__Instance__(Me.m_TendonLayoutDataView)
                    ' Returns the cached TendonLayoutDataView.
                    Return Me.m_TendonLayoutDataView
                End Get
                Set(ByVal value As TendonLayoutDataView)
                    ' Skips when the value matches the cache.
                    If value IsNot Me.m_TendonLayoutDataView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_TendonLayoutDataView.
                        Me.Dispose__Instance__(Of TendonLayoutDataView)(Me.m_TendonLayoutDataView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Holds TendonPickDataView, or Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_TendonPickDataView As TendonPickDataView
            ''' <summary>
            ''' Returns the an instance of the TendonPickDataView window.
            ''' </summary>
            Public Property TendonPickDataView() As TendonPickDataView
                Get
                    ' Constructs once and stores it.
                    Me.m_TendonPickDataView = Create__Instance__(Me.m_TendonPickDataView)
                    Return Me.m_TendonPickDataView
                End Get
                Set(ByVal value As TendonPickDataView)
                    If value IsNot Me.m_TendonPickDataView Then
                        If value IsNot Nothing Then
                            ' Refuses another instance.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of TendonPickDataView)(Me.m_TendonPickDataView)
                    End If
                End Set
            End Property

            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_VerticalLayoutDataView As VerticalLayoutDataView
            ''' <summary>
            ''' Returns the an instance of the VerticalLayoutDataView window.
            ''' </summary>
            Public Property VerticalLayoutDataView() As VerticalLayoutDataView
                Get
                    Me.m_VerticalLayoutDataView = Create__Instance__(Me.m_VerticalLayoutDataView)
                    ' Same VerticalLayoutDataView each time.
                    Return Me.m_VerticalLayoutDataView
                End Get
                Set(ByVal value As VerticalLayoutDataView)
                    ' An identical reference means no change.
                    If value IsNot Me.m_VerticalLayoutDataView Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Releases the cached reference.
                        Me.Dispose__Instance__(Of VerticalLayoutDataView)(Me.m_VerticalLayoutDataView)
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Nothing until VerticalLayoutQuickStartView is first read, and again after it is
            ''' released by setting the property to Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_VerticalLayoutQuickStartView As VerticalLayoutQuickStartView
            ''' <summary>
            ''' Returns the an instance of the VerticalLayoutQuickStartView window.
            ''' </summary>
            Public Property VerticalLayoutQuickStartView() As VerticalLayoutQuickStartView
                Get
                    ' Builds VerticalLayoutQuickStartView on first access; later reads return the
                    ' cached window.
                    Me.m_VerticalLayoutQuickStartView = Create__Instance__(Me.m_VerticalLayoutQuickStartView)
                    Return Me.m_VerticalLayoutQuickStartView
                End Get
                Set(ByVal value As VerticalLayoutQuickStartView)
                    If value IsNot Me.m_VerticalLayoutQuickStartView Then
                        If value IsNot Nothing Then
                            ' Throws for any non-Nothing value other than the cached window,
                            ' leaving the cache as it was.
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' Clears m_VerticalLayoutQuickStartView, so the next read constructs a new
                        ' window.
                        Me.Dispose__Instance__(Of VerticalLayoutQuickStartView)(Me.m_VerticalLayoutQuickStartView)
                    End If
                End Set
            End Property

        End Class

    End Module
End Namespace
#End If
