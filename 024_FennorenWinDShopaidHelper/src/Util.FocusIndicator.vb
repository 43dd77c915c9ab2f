Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic

Imports wsHelpOut = Fennoren.Win.ShopaidExceptions.HelpOut
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.WsExceptions

Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Drawing.Text


Imports Fennoren.Win.Shopaid
Imports Fennoren.win.DShopaid

Imports ws = Fennoren

Imports WsCreditCardValidator4Plutus


Partial Public Class Util


 ''' <summary>
    ''' Changes the indicator color for the spread
    ''' </summary>
    ''' <param name="Spread">Spreadsheet to change the indicator for</param>

    Public Shared Sub SetFocusIndicator(ByVal Spread As FarPoint.Win.Spread.FpSpread)
        ' Each call builds a new renderer that replaces the previous one; Spread must not be
        ' Nothing or the assignment throws.
        Dim objIndicator As New FarPoint.Win.Spread.SolidFocusIndicatorRenderer(Color.Red, 1)
        Spread.FocusRenderer = objIndicator
    End Sub
    ''' <summary>
    ''' reset the indicator color for the spread
    ''' </summary>
    ''' <param name="Spread"> Spreadsheet to change the indicator for</param>

    Public Shared Sub ReSetFocusIndicator(ByVal Spread As FarPoint.Win.Spread.FpSpread)
        ' Replaces any renderer set before, including the red one from SetFocusIndicator; a
        ' transparent color hides the marker instead of restoring a default.
        Dim objIndicator As New FarPoint.Win.Spread.SolidFocusIndicatorRenderer(Color.Transparent, 2)
        Spread.FocusRenderer = objIndicator
    End Sub
    
   
End Class
