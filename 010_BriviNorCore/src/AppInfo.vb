''' <summary>
''' Identity of this library as an external-entity source: the factory (ExEnt_Foundations) reports
''' it as its name, version and GUID, and every entity it makes carries the GUID as SourceGUID.
''' </summary>
Public Class AppInfo

    Public Const GUID As String = "6f1c2d3e-8a4b-4c5d-9e6f-0a1b2c3d4e5f"

    Public Shared ReadOnly Property ProgramTitle As String
        Get
            Return "Bridge Foundations"
        End Get
    End Property

    Public Shared ReadOnly Property ProgramDescription As String
        Get
            Return "Bridge foundation templates: isolated and combined footings, pile groups, batter piles, pile piers and shafts."
        End Get
    End Property

    Public Shared ReadOnly Property ProgramVersion As String
        Get
            Return GetType(AppInfo).Assembly.GetName().Version.ToString()
        End Get
    End Property

    Public Shared ReadOnly Property ProgramTitleAndBuild As String
        Get
            Return ProgramTitle & " " & ProgramVersion
        End Get
    End Property

    ''' <summary>
    ''' Per-user folder of the library's own files (licence host and level files, logs).
    ''' </summary>
    Public Shared ReadOnly Property LocalApplicationDataPath As String
        Get
            Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BriviNor", "Core")
        End Get
    End Property

End Class

''' <summary>
''' One-time set-up of the library's shared state (xApp: display settings and options) before the
''' factory makes or edits an entity.
''' </summary>
Public Class AppHandler

    Public Shared ReadOnly Property IsInitialized As Boolean
        Get
            Return xApp.DisplaySettings IsNot Nothing
        End Get
    End Property

    Public Shared Sub InitializeApplication()
        If IsInitialized Then Return
        xApp.Initialize()
    End Sub

End Class
