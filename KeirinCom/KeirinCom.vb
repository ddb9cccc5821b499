''' <summary>
''' Defines four exception types with one shared shape: each passes the long message to the base
''' Exception and keeps a separate short message, read back through shortMessage(). The types differ
''' only in name, so callers can tell cases apart by which type they catch, not by any data carried.
''' </summary>
Public Class KeirinBetNonSkipException
    ' Exception
    Inherits Exception
    '======================================================================
    Private _ShortMessage As String = ""
    Public Sub New(ByVal shortMessage As String, message As String)
        MyBase.New(message)
        _ShortMessage = shortMessage
    End Sub
    Public Function shortMessage() As String
        Return _ShortMessage
    End Function
End Class
Public Class KeirinBetRetryException
    ' Exception
    Inherits Exception
    '======================================================================
    Private _ShortMessage As String = ""
    ''' <summary>
    ''' The field initializer runs first, then this assignment overwrites it, so passing Nothing
    ''' makes shortMessage() return Nothing, not an empty string.
    ''' </summary>
    Public Sub New(ByVal shortMessage As String, message As String)
        MyBase.New(message)
        _ShortMessage = shortMessage
    End Sub
    Public Function shortMessage() As String
        Return _ShortMessage
    End Function
End Class
Public Class KeirinBetSkipException
    ' Exception
    Inherits Exception
    '======================================================================
    Private _ShortMessage As String = ""
    Public Sub New(ByVal shortMessage As String, message As String)
        MyBase.New(message)
        _ShortMessage = shortMessage
    End Sub
    ''' <summary>
    ''' Returns only the short text; Message still holds the second constructor argument.
    ''' </summary>
    Public Function shortMessage() As String
        Return _ShortMessage
    End Function
End Class
Public Class KeirinBetStopException
    ' Exception
    Inherits Exception
    '======================================================================
    Private _ShortMessage As String = ""
    ''' <summary>
    ''' The argument order is short text first, long text second.
    ''' </summary>
    Public Sub New(ByVal shortMessage As String, message As String)
        MyBase.New(message)
        _ShortMessage = shortMessage
    End Sub
    Public Function shortMessage() As String
        Return _ShortMessage
    End Function
End Class
