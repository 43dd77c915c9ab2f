' A list of MyParameter objects built on CollectionBase; its Add accepts only that type.
Imports Fennoren.DShopaid
Namespace Global.Fennoren
Public Class MyParameterCollection
    Inherits Collections.CollectionBase

    ''' <summary>
    ''' Appends in call order and does not check for duplicate names or Nothing.
    ''' </summary>
    Public Sub Add(ByVal Parameter As MyParameter)
        Me.InnerList.Add(Parameter)
    End Sub

End Class
End Namespace
