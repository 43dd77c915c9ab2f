Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient

<Serializable()> _
Public Class STrans
    Inherits GenericSTrans

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As STransNotFoundException
            Throw ex
        Catch ex As STransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New STransOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New STransNotFoundException(MyBase.condition)
            End If

        Catch ex As STransNotFoundException
            Throw ex
        Catch ex As STransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

End Class

<Serializable()> _
Public Class Strength
    Inherits GenericStrength

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StrengthNotFoundException
            Throw ex
        Catch ex As StrengthOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New StrengthOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New StrengthNotFoundException(MyBase.condition)
            End If

        Catch ex As StrengthNotFoundException
            Throw ex
        Catch ex As StrengthOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

End Class

<Serializable()> _
Public Class StylistSkillSetServiceLink
    Inherits GenericStylistSkillSetServiceLink

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StylistSkillSetServiceLinkNotFoundException
            Throw ex
        Catch ex As StylistSkillSetServiceLinkOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New StylistSkillSetServiceLinkOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New StylistSkillSetServiceLinkNotFoundException(MyBase.condition)
            End If

        Catch ex As StylistSkillSetServiceLinkNotFoundException
            Throw ex
        Catch ex As StylistSkillSetServiceLinkOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

End Class

<Serializable()> _
Public Class SubCategory
    Inherits GenericSubCategory

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SubCategoryNotFoundException
            Throw ex
        Catch ex As SubCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New SubCategoryOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New SubCategoryNotFoundException(MyBase.condition)
            End If

        Catch ex As SubCategoryNotFoundException
            Throw ex
        Catch ex As SubCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

End Class

<Serializable()> _
Public Class SubClass
    Inherits GenericSubClass

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SubClassNotFoundException
            Throw ex
        Catch ex As SubClassOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New SubClassOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New SubClassNotFoundException(MyBase.condition)
            End If

        Catch ex As SubClassNotFoundException
            Throw ex
        Catch ex As SubClassOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

End Class

<Serializable()> _
Public Class Supplier
    Inherits GenericSupplier

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierNotFoundException
            Throw ex
        Catch ex As SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New SupplierOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New SupplierNotFoundException(MyBase.condition)
            End If

        Catch ex As SupplierNotFoundException
            Throw ex
        Catch ex As SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

    Public Overloads Shared Function CreateSupplierTrans(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Object
        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String

        Try

            sSQL = "Insert into SupplierTrans (MonthofStatistics,SupplierCode) "
            sSQL &= "Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',SupplierCode from Suppliers"

            ccc = New SqlClient.SqlCommand()

            With ccc
                .Connection = TempCon

                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If

                .CommandText = sSQL
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            ccc.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Function

End Class

<Serializable()> _
Public Class SupplierAckDetail
    Inherits GenericSupplierAckDetail

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.SQLClient

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierAckDetailNotFoundException
            Throw ex
        Catch ex As SupplierAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim ccc As SqlClient.SqlCommand
        Dim sSQL As String
        Dim o As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ccc = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ccc.Transaction = MyBase.Transaction
            o = ccc.ExecuteReader

            If o.HasRows Then
                o.Read()

                MyBase.SetFieldValuesToFieldMembers(o)

                If o.Read Then
                    o.Close()
                    ccc.Dispose()
                    Throw New SupplierAckDetailOverflowException(MyBase.Condition)
                Else
                    o.Close()
                    ccc.Dispose()
                End If
            Else
                o.Close()
                ccc.Dispose()
                Throw New SupplierAckDetailNotFoundException(MyBase.condition)
            End If

        Catch ex As SupplierAckDetailNotFoundException
            Throw ex
        Catch ex As SupplierAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not o Is Nothing AndAlso Not o.IsClosed Then
                o.Close()
            End If
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Sub

    Public Overloads Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim ccc As SqlClient.SqlCommand

        Try

            ccc = New SqlClient.SqlCommand()

            With ccc
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                If Criteria Is Nothing Then
                    .CommandText = "Truncate Table SupplierAckDetail"
                Else
                    .CommandText = "delete from SupplierAckDetail where " & Criteria
                End If
            End With

            Return ccc.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not ccc Is Nothing Then
                ccc.Dispose()
            End If
        End Try

    End Function

End Class
