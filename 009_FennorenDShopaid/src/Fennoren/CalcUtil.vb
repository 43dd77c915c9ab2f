' Declares a CalcUtil class in the Fennoren namespace that has no members.
Imports Fennoren.DShopaid
Namespace Global.Fennoren
Public Class CalcUtil


End Class
End Namespace
