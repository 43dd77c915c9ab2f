' Base page that gives derived pages shared helpers: settings read from appSettings, a clock
' shifted by a per-session minute offset, a connection kept in session state and opened on demand,
' day/month date text conversions, and a session check. GetDateTime and GetConnectionFromSession
' need earlier code to have stored "TimeDiff" and "connection" in the session.
Imports System.Web.UI
Imports System.Data
Imports System.Configuration


Public Class UtilPage
    Inherits System.Web.UI.Page
    Friend Function GetConnectionString() As String
        Return ConfigurationManager.AppSettings("ConnectionString")
    End Function

    Friend Function GetWSalConnectionString(ByVal Key As String) As String
        Return ConfigurationManager.AppSettings(Key)
    End Function


    Friend Function GetDataPath()
        Return ConfigurationManager.AppSettings("DataPath")
    End Function

    Friend Function GetDateTime() As Date
        Dim Diff As String
        Dim D As Date
        Try
            ' The offset is a signed minute count: the sign picks the direction and Val parses the
            ' rest, so "+330" gives Now plus 5 hours 30 minutes.
            Diff = Session("TimeDiff")
            If Diff = "" Then Throw New ApplicationException("TimeDiff Setting is not available in Session")
            Dim S As String = Left(Diff, 1)
            If S = "+" Then
                Diff = Replace(Diff, "+", "")
                D = DateAdd(DateInterval.Minute, Val(Diff), Now)
            ElseIf S = "-" Then
                Diff = Replace(Diff, "-", "")
                D = DateAdd(DateInterval.Minute, Val(Diff) * -1, Now)
            End If
            Return D
        Catch ex As Exception
            ' Any failure, including an empty setting, surfaces as this one message without the
            ' inner exception.
            Throw New ApplicationException("Could not get Current DateTime")
        End Try
    End Function

    Friend Function GetTimeDiff() As String
        Try
            Return ConfigurationManager.AppSettings("TimeDiff")
        Catch ex As Exception
            Throw New ApplicationException("Could not get TimeDiff Setting")
        End Try
    End Function

    Private Con As IDbConnection
    Friend Function GetConnectionFromSession()
        Con = Session("connection")
        ' The connection is opened only when it is not already open, so repeated calls reuse the
        ' same connection.
        If Con.State <> ConnectionState.Open Then Con.Open()
        Return Con
    End Function


    Shared Function GetDate(ByVal D As Date) As String
        Return D.Day & "/" & D.Month & "/" & D.Year
    End Function

    Shared Function DateFormat(ByVal D As String) As String
        Dim strDate() As String
        Dim Dt As String
        If Not (D = "" Or False) Then
            strDate = D.Split("/")
            ' Swaps the first two parts and keeps four characters of the third, turning
            ' day/month/year text with a trailing time into month/day/year with no time.
            Dt = strDate(1) & "/" & strDate(0) & "/" & Left(strDate(2), 4)
        End If
        Return Dt
    End Function

    Public Sub GetSession()

        Dim Page As String
        Dim Web As String = ConfigurationManager.AppSettings("Website")
        ' With no distributor code, the Website setting picks the index page that a written script
        ' loads into the parent frame. Any other Website value writes only the expiry text.
        If Session("DistCode") = Nothing Then


            Response.Write("Session Expired")
            If Web = "Ixtavia" Then
                Page = "../DistributorPages/Index_Ixtavia.aspx"
                Response.Write("<Script>window.open('../DistributorPages/Index_Ixtavia.aspx', '_parent');</Script>")
            ElseIf Web = "ZalveRa" Then
                Page = "../DistributorPages/Index_ZalveRa.aspx"
                Response.Write("<Script>window.open('../DistributorPages/Index_ZalveRa.aspx', '_parent');</Script>")
            ElseIf Web = "Zenvelio" Then
                Page = "../DistributorPages/Index_Zenvelio.aspx"
                Response.Write("<Script>window.open('../DistributorPages/Index_Zenvelio.aspx', '_parent');</Script>")
            End If

        End If
    End Sub


End Class
