''' <summary>
''' The maker's exception: carries the kind of failure (eType) or the HRESULT that the code threw.
''' </summary>
Partial Public Class cException
    Inherits ApplicationException

    ''' <summary>Kinds of failure named by the callers (several versions name the same kind differently).</summary>
    Public Enum eType
        ''' <summary>
        ''' eSuccess is fixed at 0 and every later member counts up by one in declaration order, so
        ''' inserting or moving a member changes the number of each member after it.
        ''' </summary>
        eSuccess = 0
        Internal
        NotExpected
        ' null arguments / objects
        ARGUMENT_IS_NOTHING
        ArgumentNull
        ArgumentNullError
        ArgumentNullException
        eArgumentNull_Error
        eArguementNothing
        eNullArgument
        eNullObjectError
        eNullReference
        eStreamNull
        EmptyArgument
        IsNothing
        NothingObject
        Null
        NullArg
        NullArgument
        NullArgumentPassedToFunction
        NullData
        NullError
        NullParameter
        NullPointer
        NullPointerError
        NullReference
        NullStream
        NullStreamError
        ParameterIsNull
        BadNullValue
        kNullThisPointer
        WriterIsNothing
        StreamNotInstantiated
        Structure_OpenStreamRequired
        WrongOrNULLstreamInputArgument
        ' bad arguments
        Argument
        ArgumentException
        ArgumentInvalid
        BadArgument
        BadInput
        InvalidArguments
        ParameterError
        InvalidInputData
        NullAddress
        ' versions
        BadVersion
        CanNotReadThisVersion
        ClassVersionMismatch
        eFile_Version_Error
        eNewerFileVersionFound
        eVersionNotSupported
        eVersionOutOfDateError
        FileVersion
        IncompatibleClassVersion
        IncorrectFileVersion
        InvalidCaseObjectVersion
        InvalidFileVersion
        InvalidStreamVersion
        InvalidVersion
        kVersionNeedsUpdating
        ReadIncompatibleVersion
        ReadVersionNotValid
        SerializeReadVersionWrong
        StreamReadVersionFail
        Structure_UnknownVersion
        UnexpectedVersion
        UnknownVersion
        UnknownVersionRead
        UnsupportedClassVersion
        UnsupportedFileVersion
        Version
        VersionError
        VersionException
        VersionNotSupported
        WrongVersion
        WrongVersionException
        XML_CLASS_VERSION_ERROR
        ' stream and file contents
        BadFileContents
        BadFileFormat
        BadFormat
        CanNotRead
        CorruptFile
        Corrupted
        eInvalidStreamData
        eSerialization
        eStreamReadWriteFormatError
        FileContentsError
        InvalidFormat
        InvalidStream
        ReadingFromStream
        Stream
        StreamInvalid
        StreamObjectNotValid
        StreamReadWriteError
        xBadFileRead
        xDataException
        XMLStreamLoadError
        XMLStreamNoObject
        ' state
        IsNotInitialized
        NotInitialized
    End Enum

    ''' <summary>
    ''' Each constructor sets m_Type and m_HResult exactly once. ErrorType exposes m_Type, and
    ''' m_HResult is copied into the base HResult so that handlers reading Exception.HResult see the
    ''' same code.
    ''' </summary>
    Private ReadOnly m_Type As eType
    Private ReadOnly m_HResult As Integer

    Public Sub New(ByVal inType As eType)
        ' The message is the member's name, so eType.BadArgument gives the message "BadArgument".
        MyBase.New(inType.ToString())
        m_Type = inType
        ' Typed failures carry no code of their own, so they report the generic E_FAIL.
        m_HResult = HResults.E_FAIL
        Me.HResult = m_HResult
    End Sub

    Public Sub New(ByVal inType As eType, ByVal message As String)
        ' The caller's message replaces the member name, while the type still records the kind of
        ' failure.
        MyBase.New(message)
        m_Type = inType
        m_HResult = HResults.E_FAIL
        Me.HResult = m_HResult
    End Sub

    ''' <summary>Thrown with an HRESULT (see <see cref="HResults"/>).</summary>
    Public Sub New(ByVal inHResult As Integer)
        ' Describe supplies the message, so E_POINTER gives "Invalid pointer (E_POINTER)."
        ' ErrorType is Internal here, the same as for the message-only constructor, so only
        ' HResult tells the two apart.
        MyBase.New(HResults.Describe(inHResult))
        m_Type = eType.Internal
        m_HResult = inHResult
        Me.HResult = inHResult
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
        ' A plain message has no kind, so it gets Internal with E_FAIL.
        m_Type = eType.Internal
        m_HResult = HResults.E_FAIL
        Me.HResult = m_HResult
    End Sub

    Public ReadOnly Property ErrorType As eType
        Get
            Return m_Type
        End Get
    End Property
End Class

''' <summary>COM-style result codes that the code throws through cException.</summary>
Partial Public NotInheritable Class HResults
    ''' <summary>
    ''' VB reads these hex literals as Integer bit patterns, so both are negative and compare equal
    ''' to Exception.HResult values.
    ''' </summary>
    Public Const E_POINTER As Integer = &H80004003
    Public Const E_FAIL As Integer = &H80004005

    Friend Shared Function Describe(ByVal hr As Integer) As String
        Select Case hr
            Case E_POINTER : Return "Invalid pointer (E_POINTER)."
            Case E_FAIL : Return "Unspecified failure (E_FAIL)."
            ' Codes outside the two named ones print their full 32-bit pattern as eight hex
            ' digits. For example, 5 gives "HRESULT 0x00000005" and -1 gives "HRESULT 0xFFFFFFFF".
            Case Else : Return "HRESULT 0x" & hr.ToString("X8")
        End Select
    End Function
End Class
