''' <summary>
''' Role: 
''' -This class also contains a NotifyObj class which defines the type of notification, it identifies the type of error, and a string for the notification. 
''' -This class contains a NotifyMgmt class which is used to queue or dequeue notify objects.
''' </summary>
''' <remarks></remarks>
Public Class NotifyObj
    'Stores notfy objects
    Public Message As String
    Public Type As MessageType
    Public Priority As NotifyPriority
    Public ID As NotifyID

    ''' <summary>
    ''' Creates a notification object to be presended to a user
    ''' </summary>
    ''' <param name="message">Message to display to user</param>
    ''' <param name="type">Tyep of notification</param>
    ''' <param name="id">What the notification is reporting on</param>
    ''' <remarks>Notificaiton are queued in the notificaiton class</remarks>
    Public Sub New(ByVal message As String, ByVal type As MessageType, ByVal id As NotifyID)
        Me.Message = message
        Me.Type = type
        Me.ID = id
        Me.Priority = NotifyPriority.Low
    End Sub

    ''' <summary>
    ''' Creates and alarm object to be queued.
    ''' </summary>
    ''' <param name="message">Message to display to user</param>
    ''' <param name="type">Type of notifcation</param>
    ''' <param name="id">What the notification is reporting on</param>
    ''' <param name="priority">How important the notification is.  0 being most important, 2 being lowest</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String, ByVal type As MessageType, ByVal id As NotifyID, ByVal priority As Byte)
        Me.New(message, type, id)
        Me.Priority = CType(priority, NotifyPriority)
    End Sub

End Class


Public Class NotifyMgmt
    'Manages notifications. Stores them in a que and sends notificaitons to the ui.
    Public NotifyQueue As New Queue
    Private IsChanged As Boolean = False


    ''' <summary>
    ''' Adds notifications to notificaiton que
    ''' </summary>
    ''' <param name="queueObj">Object to add</param>
    ''' <remarks></remarks>
    Public Sub AddNotification(ByVal queueObj As NotifyObj)

        'Only one notification of each type can be entered at a time.
        'Make sure that the notification type has been entered into the que one at a time, or that the notifcation is actually enterable
        Select Case queueObj.ID
            Case NotifyID.Other
                NotifyQueue.Enqueue(queueObj)
            Case Else
                If Not FindObj(queueObj.ID) Then
                    NotifyQueue.Enqueue(queueObj)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Gets a lis of alarms that are curently present in the notification que
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindObj(ByVal id As NotifyID)
        Dim queueObj As NotifyObj
        'By default the object is not in the que. It is assumed that te values only change once and they should change
        Dim isPresent As Boolean = False


        For Each queueObj In NotifyQueue
            If queueObj.ID = id Then
                isPresent = True
                Exit For
            End If
        Next
        Return isPresent
    End Function

    ''' <summary>
    ''' Gets the next notificaiton in the que
    ''' </summary>
    ''' <returns>returns a notify objects</returns>
    ''' <remarks></remarks>
    Public Function GetNotification() As NotifyObj
        'First in first out
        If NotifyQueue.Count > 0 Then
            Return CType(NotifyQueue.Dequeue, NotifyObj)
        Else
            Return Nothing
        End If
    End Function
End Class
