' Enumerations naming a trigger's timing, before or after, and the delete, update or insert
' operation firing it.
Namespace Database.Base
Public Enum TriggerEvent
    Delete = 0
    Update = 1
    Insert = 2
End Enum
Public Enum TriggerType
    After = 0
    Before = 1
End Enum
End Namespace
