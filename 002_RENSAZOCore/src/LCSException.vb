''' <summary>
''' Application exceptions for all classes in RENSAZO.Core
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class LCSException
    Inherits ApplicationException

    ''' <summary>
    ''' Date and time that the exception occured
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ErrorTimeStamp() As DateTime

    ''' <summary>
    ''' Cause of execption
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CauseOfError() As String

    ''' <summary>
    ''' Creates a new instance of LCSException
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of LCSException
    ''' </summary>
    ''' <param name="message">Error message</param>
    ''' <param name="cause">cause for exception</param>
    ''' <param name="time">Time stamp</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String, ByVal cause As String, ByVal time As DateTime)
        MyBase.New(message)
        CauseOfError = cause
        ErrorTimeStamp = time
    End Sub
End Class
