Imports System.Xml
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data
Imports Fennoren
''' <summary>
''' SQL Server binding of Genericfreescheme. Both constructors put a SqlCommand in the base
''' ActionCommand and set ConnectionType to MSSQL. The class also adds FreeSchemes lookups that run
''' on a connection passed in by the caller, not on the loaded record.
''' </summary>
<Serializable()> _
Public Class FreeScheme
    Inherits Genericfreescheme

#Region " Constructors "
    ''' <summary>
    ''' Creates an unloaded instance tied to the connection and the optional transaction; no query
    ''' runs until a loading call is made.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the row matching Condition during construction. It fails with
    ''' FreeSchemeNotFoundException when no row matches and FreeSchemeOverflowException when several
    ''' match, so an object that is returned was filled from exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override below runs its own query and does not read
            ' its Reader argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch expFreeSchemeNotFound As FreeSchemeNotFoundException
            Throw expFreeSchemeNotFound
        Catch expFreeSchemeOverflow As FreeSchemeOverflowException
            Throw expFreeSchemeOverflow
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
#End Region

#Region " Methods "

#Region " M - SetFieldValuesToFieldMembers "

    ''' <summary>
    ''' Table and Condition are joined into the SQL text as they are, so Condition must be a
    ''' complete T-SQL WHERE expression, for example a key comparison built by the caller.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SelectCommand As SqlCommand
        Dim SelectStatement As String
        Dim DBReader As SqlDataReader
        Try
            ' With IsLockRequired, UPDLOCK takes update locks on the rows read and keeps them
            ' until the enclosing transaction ends, so another session asking for the same lock
            ' waits for commit or rollback.
            If MyBase.IsLockRequired Then
                SelectStatement = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SelectStatement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            SelectCommand = New SqlCommand(SelectStatement, CType(MyBase.Connection, SqlConnection))
            ' SqlClient rejects a command on a connection with a pending transaction unless the
            ' command is enlisted in it. When the base Transaction is Nothing, the read runs
            ' outside any transaction.
            SelectCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
            DBReader = SelectCommand.ExecuteReader()
            If DBReader.HasRows Then
                DBReader.Read()
                ' The base class copies the columns of the current row into the field members, so
                ' the reader must already sit on the first row here.
                MyBase.SetFieldValuesToFieldMembers(DBReader)
                ' A successful second Read means Condition is not unique. The first row has
                ' already been copied into the members, but overflow is still raised.
                If DBReader.Read = True Then
                    DBReader.Close()
                    SelectCommand.Dispose()
                    Throw New FreeSchemeOverflowException(MyBase.Condition)
                End If
                DBReader.Close()
                SelectCommand.Dispose()
            Else
                DBReader.Close()
                SelectCommand.Dispose()
                Throw New FreeSchemeNotFoundException(MyBase.Condition)
            End If
        Catch expFreeSchemeNotFound As FreeSchemeNotFoundException
            Throw expFreeSchemeNotFound
        Catch expFreeSchemeOverflow As FreeSchemeOverflowException
            Throw expFreeSchemeOverflow
        Catch exp As Exception
            Throw exp
        Finally
            ' Covers failures before the explicit cleanup above, such as an error from
            ' ExecuteReader or from the base copy. The IsClosed check skips a reader that the
            ' normal path already closed.
            If DBReader IsNot Nothing AndAlso Not DBReader.IsClosed Then DBReader.Close()
            If SelectCommand IsNot Nothing Then SelectCommand.Dispose()
        End Try
    End Sub
#End Region

#Region " M - CheckScheme "

    ''' <summary>
    ''' Returns the SchemeCode of a non-deleted scheme that matches every argument, or 0 when no row
    ''' matches or the code is NULL. When several rows match, the first row the server returns is
    ''' used.
    ''' </summary>
    Public Function CheckScheme(ByVal TempCon As IDbConnection, ByVal Pcode As Long, ByVal BCode As Long, ByVal Fsf As Double, ByVal DiscType As Int16, ByVal DiscValue As Double, ByVal FreePCode As Long) As Long
        Dim Cmd As SqlCommand
        Dim DBReader As SqlDataReader
        Dim ReturnValue As Long
        Try
            Cmd = New SqlCommand

            With Cmd
                .Connection = CType(TempCon, SqlConnection)
                ' NULL DiscountType and DiscountValue compare as 0. FSF is cast to two decimals on
                ' the server so that it lines up with the rounded @Fsf parameter.
                .CommandText = "Select SchemeCode From FreeSchemes where ProductCode=@Pcode and BatchCode=@BCode  and IsDeleted=0 and cast(FSF as numeric(9,2))=@Fsf and isnull(Discounttype,0)=@DiscType and isnull(Discountvalue,0)=@DiscValue and FreeProductCode=@FreePCode"
                .Parameters.Add("@Pcode", SqlDbType.BigInt).Value = Pcode
                .Parameters.Add("@BCode", SqlDbType.BigInt).Value = BCode
                ' Rounds to two places with midpoint away from zero, to match the server-side
                ' cast. For example, 2.345 becomes 2.35 and 2.344 becomes 2.34.
                .Parameters.Add("@Fsf", SqlDbType.Decimal).Value = Math.Round(CDec(Fsf), 2, MidpointRounding.AwayFromZero)
                .Parameters.Add("@DiscType", SqlDbType.SmallInt).Value = DiscType
                ' DiscValue is not rounded, so it must equal the stored DiscountValue exactly.
                .Parameters.Add("@DiscValue", SqlDbType.Decimal).Value = CDec(DiscValue)
                .Parameters.Add("@FreePCode", SqlDbType.BigInt).Value = FreePCode
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the query wait without limit.
                .CommandTimeout = 0
            End With
            DBReader = Cmd.ExecuteReader
            If DBReader.Read Then
                If Not IsDBNull(DBReader(0)) Then
                    ReturnValue = CLng(DBReader(0))
                End If
            End If
            DBReader.Close()
            Return ReturnValue
        Catch e As Exception
            Throw e
        End Try

    End Function

#End Region

#Region "M - Get Last Scheme Code"


    ''' <summary>
    ''' Returns the highest SchemeCode in FreeSchemes, or 0 when the table is empty, because MAX
    ''' then yields NULL and ReturnValue keeps its default.
    ''' </summary>
    Public Shared Function GetLastSchemeCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Int64
        Dim Cmd As SqlCommand
        Dim DBReader As SqlDataReader
        Dim ReturnValue As Integer
        Try
            Cmd = New SqlCommand

            With Cmd
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                ' UPDLOCK keeps update locks on what the read touches until TempTrans ends.
                ' Another caller running this query in its own transaction therefore waits until
                ' then.
                .CommandText = "Select Max(Schemecode) from FreeSchemes with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            DBReader = Cmd.ExecuteReader
            If DBReader.Read Then
                If Not IsDBNull(DBReader(0)) Then
                    ReturnValue = CInt(DBReader(0))
                End If
            End If
            DBReader.Close()
            Return ReturnValue
        Catch e As Exception
            Throw e
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Builds an XML list of the valid schemes for a product, with one FreeScheme element per row
    ''' in ascending OrderQuantity. With no rows it returns the plain text "-No Category -" instead
    ''' of XML, so callers must test for that before parsing.
    ''' </summary>
    Public Overloads Shared Function GetFreeSchemeXML(ByVal PCode As Int32, ByVal Con As SqlClient.SqlConnection) As String
        Dim sda As SqlDataAdapter
        Dim Sqlcmd As SqlCommand
        Dim ds As DataSet
        Dim XMLDOC As New XmlDocument

        Dim root As XmlElement
        Try


            Dim lngCount As Int32
            Dim intCount As Int16
            Dim Temp As String

            Sqlcmd = New SqlCommand
            ds = New DataSet
            Dim Query As String = "select Description, OrderQuantity,FreeQuantity,isnull(DiscountType,0) as DiscountType,isnull(DiscountValue,0) as DiscountValue from FreeSchemes where Productcode=@PCode and isValid=1 order by orderquantity"
            sda = New SqlDataAdapter
            Sqlcmd = New SqlCommand(Query, Con)
            Sqlcmd.Parameters.Add("@PCode", SqlDbType.Int).Value = PCode
            sda.SelectCommand = Sqlcmd
            ' SqlDataAdapter.Fill opens Con if it is closed and closes it again afterwards, so the
            ' connection may be passed in either state.
            sda.Fill(ds)
            lngCount = ds.Tables(0).Rows.Count()
            If lngCount > 0 Then
                XMLDOC.LoadXml("<FreeSchemes/>")
                For intCount = 0 To (lngCount - 1)

                    root = XMLDOC.CreateElement("FreeScheme")
                    ' Column 3 is DiscountType, with NULL read as 0. Type 0 writes the value as
                    ' DiscountAmount and any other type writes it as DiscountPercentage, so each
                    ' element carries only one of the two.
                    If ds.Tables(0).Rows(intCount).Item(3) = 0 Then
                        root.SetAttribute("DiscountAmount", ds.Tables(0).Rows(intCount).Item(4))
                    Else
                        root.SetAttribute("DiscountPercentage", ds.Tables(0).Rows(intCount).Item(4))
                    End If
                    ' Example: a row with Description X, OrderQuantity 10, FreeQuantity 1,
                    ' DiscountType 1 and DiscountValue 5 gives a FreeScheme element with
                    ' DiscountPercentage 5, FreeProduct X, Qty 10 and FreeQuantity 1.
                    root.SetAttribute("FreeProduct", ds.Tables(0).Rows(intCount).Item(0))
                    root.SetAttribute("Qty", ds.Tables(0).Rows(intCount).Item(1))
                    root.SetAttribute("FreeQuantity", ds.Tables(0).Rows(intCount).Item(2))
                    XMLDOC.DocumentElement.AppendChild(root)
                Next
                Temp = XMLDOC.OuterXml
            Else
                Temp = "-No Category -"
            End If

            Return Temp

        Catch Ex As Exception
            Throw Ex
        End Try

    End Function
#End Region

End Class
