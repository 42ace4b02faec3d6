''' <summary>
''' Classifies logged lines by source and as message or action.
''' </summary>
Public Enum IrcMessageStyle As Integer
    MessageFromForeignPartner = 0
    MessageFromSelf = 1
    MessageFromServer = 2
    ActionFromForeignPartner = 3
    ActionFromSelf = 4
End Enum
