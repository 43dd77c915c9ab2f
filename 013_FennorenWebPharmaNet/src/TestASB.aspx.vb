''' <summary>
''' On each load, sets the hidden supplier code field to a fixed code.
''' </summary>
Public Class TestASB
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        hdnSupplierCode.Value = "W0046"

    End Sub

End Class
