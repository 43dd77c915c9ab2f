Imports Fennoren.DShopaid
Namespace Global.Fennoren
''' <summary>
''' Has no members, so it holds no state and does nothing.
''' </summary>
Public Class CalcUtil
End Class
End Namespace
