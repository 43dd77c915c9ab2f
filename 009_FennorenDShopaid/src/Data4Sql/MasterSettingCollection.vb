' Typed wrapper over CollectionBase that holds MasterSetting objects: callers read them by
' zero-based index, while Add is Friend so only this assembly can fill it.
Namespace Global.Fennoren.DShopaid.Data4Sql
<System.Serializable()> Public Class MasterSettingCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub


    Default Public ReadOnly Property Item(ByVal Index As Integer) As MasterSetting
        Get
            Return List.Item(Index)
        End Get

    End Property


    Friend Sub Add(ByVal objMasterSetting As MasterSetting)
        List.Add(objMasterSetting)
    End Sub
End Class
End Namespace
