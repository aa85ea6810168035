''' <summary>
''' An exception that carries an export error code and an error type, which defaults to Error,
''' together with a message kept apart from the base message. The message comes from the inner
''' exception, or from the text passed in.
''' </summary>
Public Class TestStepException
    Inherits Exception

    Private mErrorCode As EnumExportErrorCode
    Private mErrorType As EnumExportErrorType = EnumExportErrorType.Error
    Private mInnerExceptionMessage As String = ""

    Public Sub New(ErrorCode As EnumExportErrorCode, InnerException As Exception)
        ' The error code's name becomes the exception message, while the inner exception's text is
        ' stored separately.
        MyBase.New(ErrorCode.ToString, InnerException)
        If InnerException IsNot Nothing Then
            mInnerExceptionMessage = InnerException.Message
        End If
        mErrorCode = ErrorCode
    End Sub

    Public Sub New(ErrorCode As EnumExportErrorCode, Message As String)
        ' The same text serves both as the base message and as InnerExceptionMessage, and the
        ' error type stays at its default.
        MyBase.New(Message)
        mInnerExceptionMessage = Message
        mErrorCode = ErrorCode
    End Sub

    Public Sub New(ErrorCode As EnumExportErrorCode, InnerException As Exception, ErrorType As EnumExportErrorType)
        MyBase.New(ErrorCode.ToString, InnerException)
        If InnerException IsNot Nothing Then
            mInnerExceptionMessage = InnerException.Message
        End If
        mErrorCode = ErrorCode
        mErrorType = ErrorType
    End Sub

    Public ReadOnly Property ErrorType As EnumExportErrorType
        Get
            Return mErrorType
        End Get
    End Property

    Public ReadOnly Property ErrorCode As EnumExportErrorCode
        Get
            Return mErrorCode
        End Get
    End Property

    ''' <summary>
    ''' Declared without a type, so callers receive an Object holding the string.
    ''' </summary>
    Public ReadOnly Property InnerExceptionMessage
        Get
            Return mInnerExceptionMessage
        End Get
    End Property

End Class
