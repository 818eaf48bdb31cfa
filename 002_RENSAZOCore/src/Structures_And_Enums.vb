Public Enum DataType
    User
    Vendor
    Factory
End Enum 'DATA_TYPE
'Type of message
'Essentually it identifies wheter the message should be ingored ErrorMessage or WarningMessage, or Conformed for user input
''' <summary>
''' importanance of a notify
''' </summary>
''' <remarks>Used to define how important a message is on display</remarks>
Public Enum MessageType As Byte
    ErrorMessage
    WarningMessage
    ConfirmedMessage
    Message
End Enum
''' <summary>
''' What the notify is reporting on
''' </summary>
''' <remarks></remarks>
Public Enum NotifyID As Byte
    FanSpeed
    LiquidTemp
    PumpSpeed
    Other
End Enum

''' <summary>
''' How important a notification is.  0 = crucial, 2 = lowest
''' </summary>
''' <remarks></remarks>
Public Enum NotifyPriority As Byte
    High = 0
    Medium = 1
    Low = 2
End Enum
