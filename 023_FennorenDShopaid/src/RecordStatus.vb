Namespace Enums
    ''' <summary>Status of a record such as a sales order header or line (024 Util sets Active).</summary>
    Public Enum RecordStatus
        Active = 1
    End Enum
End Namespace
