Imports System.Xml
Imports System.Xml.XPath
Imports Fennoren.DShopaid.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32

Namespace Data4Sql

#Region "AddOn 'Multiple Payments' 'GraphSettings4Module'"
#Region "GraphSettings4Module"
<Serializable()> _
Public Class GraphSettings4Module
    Inherits Fennoren.DShopaid.Data.GenericGraphSettings4Module


#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As GraphSettings4ModuleNotFoundException
            Throw ex
        Catch ex As GraphSettings4ModuleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New GraphSettings4ModuleOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New GraphSettings4ModuleNotFoundException(Condition)
            End If
        Catch ex As GraphSettings4ModuleNotFoundException
            Throw ex
        Catch ex As GraphSettings4ModuleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region

#Region "AddOn SchemeMaintenance 'FreeScheme'"
#Region "New Free Scheme"
<Serializable()> _
Public Class FreeScheme
    Inherits Fennoren.DShopaid.Data.GenericFreeScheme


    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As FreeSchemeNotFoundException
            Throw ex
        Catch ex As FreeSchemeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|23-Aug-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|23-Aug-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New FreeSchemeOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New FreeSchemeNotFoundException(Condition)
            End If
        Catch ex As FreeSchemeNotFoundException
            Throw ex
        Catch ex As FreeSchemeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "CheckScheme"

    Public Function CheckScheme(ByVal TempCon As IDbConnection, ByVal Pcode As Long, ByVal BCode As Long, ByVal Fsf As Double, ByVal DiscType As Int16, ByVal DiscValue As Double, ByVal FreePCode As Long) As Long
        'Function to check if similar free scheme exist

        Try
            Dim sqlCmd As New SqlCommand
            With sqlCmd
                .Connection = TempCon
                .CommandText = "Select SchemeCode From FreeSchemes where ProductCode=" & Pcode & " and BatchCode=" & BCode & "  and IsDeleted=0 and cast(FSF as numeric(9,2))=" & Fsf.ToString("F2", System.Globalization.CultureInfo.InvariantCulture) & " and Discounttype=" & DiscType & " and Discountvalue=" & DiscValue.ToString(System.Globalization.CultureInfo.InvariantCulture) & " and FreeProductCode=" & FreePCode
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim DR As SqlDataReader
            Dim i As Long
            DR = sqlCmd.ExecuteReader

            If DR.Read() Then
                If Not IsDBNull(DR(0)) Then
                    i = CLng(DR(0))
                End If
            End If
            DR.Close()

            Return (i)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region
#Region "GetLastSchemeCode"

    Public Shared Function GetLastSchemeCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        'Function to get max schemecode from table

        Try
            Dim sqlCmd As New SqlCommand
            With sqlCmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Max(Schemecode) from FreeSchemes with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Dim i As Int32
            Dim DR As SqlDataReader
            DR = sqlCmd.ExecuteReader
            If DR.Read() Then
                If Not IsDBNull(DR(0)) Then
                    i = CType(DR(0), Int32)

                End If
            End If
            DR.Close()
            Return (i)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
  
#End Region

#Region "Get FreeScheme XML"

    Public Shared Function GetFreeSchemeXML(ByVal PCode As Integer, ByVal Con As SqlConnection) As String

        Dim XmlDoc As New XmlDocument
        Dim XmlElem As XmlElement
        Dim i As Int16

        Try
            Dim SqlStr As String
            Dim SqlCmd As New SqlCommand
            Dim SqlAdp As New SqlDataAdapter
            Dim DS As New DataSet

            '10000 START - 22nd Oct 2000
            SqlStr = "select Description, OrderQuantity,FreeQuantity,DiscountType,DiscountValue from FreeSchemes where Productcode=" & PCode & " and isValid=1 order by orderquantity"
            '10000 END - 22nd Oct 2000

            SqlCmd = New SqlCommand(SqlStr, Con)

            SqlAdp.SelectCommand = SqlCmd
            SqlAdp.Fill(DS)

            Dim RowLen As Integer = DS.Tables(0).Rows.Count


            If RowLen > 0 Then
                XmlDoc.LoadXml("<FreeSchemes/>")

                For i = 0 To RowLen - 1
                    XmlElem = XmlDoc.CreateElement("FreeScheme")
                    If DS.Tables(0).Rows(i).Item(3) = 0 Then
                        XmlElem.SetAttribute("DiscountAmount", DS.Tables(0).Rows(i).Item(4))
                    Else
                        XmlElem.SetAttribute("DiscountPercentage", DS.Tables(0).Rows(i).Item(4))
                    End If

                    XmlElem.SetAttribute("FreeProduct", DS.Tables(0).Rows(i).Item(0))
                    XmlElem.SetAttribute("Qty", DS.Tables(0).Rows(i).Item(1))
                    XmlElem.SetAttribute("FreeQuantity", DS.Tables(0).Rows(i).Item(2))

                    XmlDoc.DocumentElement.AppendChild(XmlElem)

                Next
                Return XmlDoc.OuterXml
            Else
                '10000 START - 20th Oct 2000
                Return "-No Category -"
                '10000 END - 20th Oct 2000
            End If


        Catch Ex As Exception
            Throw Ex
        End Try

    End Function
#End Region

End Class
#End Region

#End Region

#Region "AddOn Setting Password 'Group'"
#Region "Group"
<Serializable()> _
Public Class Group
    Inherits Fennoren.DShopaid.Data.GenericGroup


#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As GroupNotFoundException
            Throw ex
        Catch ex As GroupOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New GroupOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New GroupNotFoundException(Condition)
            End If
        Catch ex As GroupNotFoundException
            Throw ex
        Catch ex As GroupOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region


#Region "AddOn 'Billing Performance Improvement' 'H_IndentInformation'"
#Region "H_IndentInformation"
<Serializable()> _
Public Class H_IndentInformation
    Inherits Fennoren.DShopaid.Data.GenericH_IndentInformation

#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As H_IndentInformationNotFoundException
            Throw ex
        Catch ex As H_IndentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New H_IndentInformationOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New H_IndentInformationNotFoundException(Condition)
            End If
        Catch ex As H_IndentInformationNotFoundException
            Throw ex
        Catch ex As H_IndentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "FXCop Coding standard"
    Public Shared Shadows Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Try
            Dim SqlCmd As New SqlCommand
            With SqlCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From H_IndentInformation where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0

            End With
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()

        Catch Ex As Exception
            'Throw the exception back to calling function
            Throw Ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region

#Region "AddOn 'Billing Performance Improvement' 'H_PurchaseTrans'"
#Region "H_PurchaseTrans"
<Serializable()> _
Public Class H_PurchaseTrans
    Inherits Fennoren.DShopaid.Data.GenericH_Purchasetrans

#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As H_PurchaseTransNotFoundException
            Throw ex
        Catch ex As H_PurchaseTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New H_PurchaseTransOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New H_PurchaseTransNotFoundException(Condition)
            End If
        Catch ex As H_PurchaseTransNotFoundException
            Throw ex
        Catch ex As H_PurchaseTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "FXCop Coding standard"
    Public Shared Shadows Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Try
            Dim SqlCmd As New SqlCommand
            With SqlCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From H_PurchaseTrans where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0

            End With
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()

        Catch Ex As Exception
            'Throw the exception back to calling function
            Throw Ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region

#Region "AddOn 'Billing Performance Improvement' 'H_ProductSaleInformation'"
#Region "H_ProductSaleInformation"
<Serializable()> _
Public Class H_ProductSaleInformation
    Inherits Fennoren.DShopaid.Data.GenericH_ProductSaleInformation

#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As H_ProductSaleInformationNotFoundException
            Throw ex
        Catch ex As H_ProductSaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New H_ProductSaleInformationOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New H_ProductSaleInformationNotFoundException(Condition)
            End If
        Catch ex As H_ProductSaleInformationNotFoundException
            Throw ex
        Catch ex As H_ProductSaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "FXCop Coding standard"
    Public Shared Shadows Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Try
            Dim SqlCmd As New SqlCommand
            With SqlCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From H_ProductSaleInformation where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0

            End With
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()

        Catch Ex As Exception
            'Throw the exception back to calling function
            Throw Ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region

#Region "AddOn 'Billing Performance Improvement' 'H_BillPayment'"
#Region "H_BillPayment"
<Serializable()> _
Public Class H_BillPayment
    Inherits Fennoren.DShopaid.Data.GenericH_BillPayment


#Region "Constructor"
    '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Set DB Connection Type To SQL Server

        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer

    End Sub

    '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
    '9468|Access Error Coding|07-Oct-10|Start|Add LockRequired Parameter on every function call.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Call base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        '9468|Access Error Coding|07-Oct-10|End|Add LockRequired Parameter on every function call.
        'Set DB Connection Type To SQL Server
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As H_BillPaymentNotFoundException
            Throw ex
        Catch ex As H_BillPaymentOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStatement As String
            Dim Sqlcmd As SqlCommand

            'Create Sql Statement
            SqlStatement = "SELECT * FROM " + Table + " WHERE " + Condition
            Sqlcmd = New SqlCommand(SqlStatement, Connection)
            '9468|Access Error Coding|07-Oct-10|Start|Add Transaction Object on every function call.
            Sqlcmd.Transaction = Transaction
            '9468|Access Error Coding|07-Oct-10|End|Add Transaction Object on every function call.
            Dim SqlReader As SqlDataReader = Sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                SqlReader.Read()
                'Call base class function to set values in all field members
                MyBase.SetFieldValuesToFieldMembers(SqlReader)

                If SqlReader.Read() Then
                    'Records are more than one - return error code 200102
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                    Throw New H_BillPaymentOverflowException(Condition)
                Else
                    SqlReader.Close()
                    Sqlcmd.Dispose()
                End If
            Else
                'No records are found - return error code 200101
                SqlReader.Close()
                Sqlcmd.Dispose()
                Throw New H_BillPaymentNotFoundException(Condition)
            End If
        Catch ex As H_BillPaymentNotFoundException
            Throw ex
        Catch ex As H_BillPaymentOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "FXCop Coding standard"
    Public Shared Shadows Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Try
            Dim SqlCmd As New SqlCommand
            With SqlCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From H_BillPayment where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0

            End With
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()

        Catch Ex As Exception
            'Throw the exception back to calling function
            Throw Ex
        End Try
    End Sub
#End Region

End Class
#End Region

#End Region

End Namespace
