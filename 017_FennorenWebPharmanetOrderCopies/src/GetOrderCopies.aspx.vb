Imports Fennoren.Web.PharmaNet

Partial Class GetOrderCopies
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Set in Page_Load from the session's connection; the three data objects below share it and
    ''' are rebuilt on each request.
    ''' </summary>
    Private Con As System.Data.Common.DbConnection
    ''' <summary>
    ''' The whole response body; it stays Nothing, so nothing is written, when flag is not 1 to 4.
    ''' </summary>
    Private Result As String
    Private POH As PNet.Data4Sql.PNetOrderHeader
    Private POD As PNet.Data4Sql.PNetOrderDetail
    Private PNMOH As PNet.Data4Sql.PNetNonMembersOrderHeader

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' flag picks the query: 1 is order headers per customer, 2 is one order's details, 3
            ' is headers per supplier, and 4 is details by supplier code.
            Dim flag As Integer = CInt(Request.QueryString("flag"))
            ' Val reads the leading number and yields 0 when there is none, so "12abc" gives 12
            ' and a missing value gives 0 instead of an error.
            Dim OrderNumber As Integer = CInt(Val(Request.QueryString("OrderNumber")))

            Con = Helper.GetConnectionFromSession
            POH = New PNet.Data4Sql.PNetOrderHeader(Con)
            POD = New PNet.Data4Sql.PNetOrderDetail(Con)
            PNMOH = New PNet.Data4Sql.PNetNonMembersOrderHeader(Con)

            If flag = 1 Then
                Dim FDate As Date = CDate(Request.QueryString("fromDate"))
                Dim TDate As Date = CDate(Request.QueryString("toDate"))
                Dim ChkAll As String = Request.QueryString("chkAll")

                Dim CustomerCode As String = Request.QueryString("CustomerCode")
                Dim CustType As String = Request.QueryString("CustType")

                ' The match is exact and case-sensitive; any other CustType takes the non-member
                ' query, which ignores CustomerCode and chkAll.
                If CustType = "Members" Then
                    Result = POH.GetCustomer4OrdHead(CustomerCode, Session("UniversalCustomerCode"), FDate, TDate, ChkAll)
                Else
                    Result = PNMOH.GetCustomer4NonMembersOrdHead(Session("UniversalCustomerCode"), FDate, TDate)
                End If

            ElseIf flag = 2 Then
                Result = POD.GetProduct4OrdDetail(Session("UniversalCustomerCode"), OrderNumber)

            ElseIf flag = 3 Then
                Dim FDate As Date = CDate(Request.QueryString("fromDate"))
                Dim TDate As Date = CDate(Request.QueryString("toDate"))
                Dim ChkAll As String = Request.QueryString("chkAll")
                Dim SupCode As String = Request.QueryString("SupplierCode")
                Result = POH.GetSupplier4OrdHead(Session("UniversalCustomerCode"), SupCode, FDate, TDate, ChkAll)

            ElseIf flag = 4 Then
                Dim SupCode As String = Request.QueryString("SupCode")
                ' Single quotes in both codes are doubled before they go inside quoted literals,
                ' so O'Neil becomes O''Neil; OrderNumber is an Integer and is added without
                ' quotes.
                POH = New PNet.Data4Sql.PNetOrderHeader("SupplierCode='" & Replace(SupCode, "'", "''") & "' AND OrderNumber=" & OrderNumber & " AND RetailerCode='" & Replace(Session("UniversalCustomerCode"), "'", "''") & "'", Con)
                Result = POD.GetProduct4OrdDetail(SupCode, OrderNumber)

            End If

        Catch ex As Exception
            ' A bad date or flag, or any other failure above, is sent back as styled error text
            ' instead of an error page.
            Result = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Styled)

        End Try
        Response.Write(Result)
        ' Stops the page here so the caller receives only Result, without the page's own markup.
        Response.End()

    End Sub

End Class
