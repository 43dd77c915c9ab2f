' Paints a Spread text cell with a vertical gradient background, then draws the cell's text over
' it. The gradient runs from TopColor at the top edge to BottomColor at the bottom, and these
' default to ControlLightLight and ControlDark. The text uses the cell appearance's font and fore
' colour.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType.DataValidationResult
Friend Class GradientTextCellType
    Inherits TextCellType
    Private TopColorValue As Color = _
    SystemColors.ControlLightLight
    Private BottomColorValue As Color = _
        SystemColors.ControlDark

#Region "MessageBox"
    Private DevExMessageBox As XtraMessageBox
#End Region

    Public Property TopColor() As Color
        Get
            Return TopColorValue
        End Get
        Set(ByVal Value As Color)
            TopColorValue = Value
        End Set
    End Property

    Public Property BottomColor() As Color
        Get
            Return BottomColorValue
        End Get
        Set(ByVal Value As Color)
            BottomColorValue = Value
        End Set
    End Property
    Public Overrides Sub PaintCell(ByVal g As Graphics, _
        ByVal r As Rectangle, _
        ByVal appearance As FarPoint.Win.Spread.Appearance, _
        ByVal value As Object, _
        ByVal isSelected As Boolean, _
        ByVal isLocked As Boolean, _
        ByVal zoomFactor As Single)

        Dim myBrush As Brush

        ' The brush is built on the cell rectangle itself, so the full gradient spans exactly the
        ' cell's height whatever its size.
        myBrush = New LinearGradientBrush(r, TopColorValue,
            BottomColorValue, LinearGradientMode.Vertical)

        Dim foreBrush As Brush = New SolidBrush(appearance.ForeColor)

        Try
            g.FillRectangle(myBrush, r)

            ' Only String values get text. For numbers or Nothing, only the gradient is painted.
            If TypeOf value Is String Then
                g.DrawString(CType(value, String), appearance.Font, foreBrush, New RectangleF(r.X, r.Y, r.Width, r.Height))
            End If
        Catch ex As Exception
            ' A drawing error is reported in a message box instead of being raised to the grid.
            DevExMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "DShopiad", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Both brushes are disposed in Finally, so their GDI+ handles are released even when
            ' filling or drawing throws.
            myBrush.Dispose()
            foreBrush.Dispose()
        End Try
    End Sub
End Class
