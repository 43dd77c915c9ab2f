' Represents one row of the PrintGroupSettings table as a serializable abstract object built on
' GenericWrapper. Column values are cached in private fields, which SetFieldValuesToFieldMembers
' fills from an IDataReader and the property getters return. Each setter stores the new value and
' records the column in DirtyFields and in AssignmentParams under "@param_" plus the column name,
' both kept by GenericWrapper. SetProperties and GetProperties do the same work in bulk through a
' Hashtable whose keys are property names that may contain spaces.
Imports System.Data

<Serializable()> Public MustInherit Class GenericPrintGroupSetting
    Inherits GenericWrapper


#Region "Fields and Properties"

    ''' <summary>
    ''' The cached column values keep their type defaults (0 or Nothing) until a setter or
    ''' SetFieldValuesToFieldMembers fills them. A NULL column leaves them unchanged.
    ''' </summary>
    Private m_PrintGroupNo As Integer

    Private m_PrintGroupName As String

    Private m_PrintMode As Integer

    Private m_DocumentId As Integer

    Private m_SettingNo As Integer

    Private m_OrderId As Integer

    ''' <summary>
    ''' All six properties follow the same pattern. When IsAffected is True, both reading and
    ''' writing throw NoCurrentPrintGroupSettingException, so no cached value can be used in that
    ''' state.
    ''' </summary>
    Public Property PrintGroupNo() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintGroupNo
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column cannot take both an expression and a plain value. If
                ' "@param_PrintGroupNo" already exists in ExpressionParams, the setter throws
                ' before it changes anything.
                If ExpressionParams.ContainsKey("@param_PrintGroupNo") Then _
                    Throw New ExpressionFoundException("PrintGroupNo")
                m_PrintGroupNo = Value
                ' The column name is both the key and the value, so setting the same property
                ' twice still leaves one DirtyFields entry.
                DirtyFields("PrintGroupNo") = "PrintGroupNo"
                ' The last value assigned overwrites any earlier one under the same parameter
                ' name.
                AssignmentParams("@param_PrintGroupNo") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

    Public Property PrintGroupName() As String
        Get
            If Not IsAffected Then
                Return m_PrintGroupName
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintGroupName") Then _
                    Throw New ExpressionFoundException("PrintGroupName")
                m_PrintGroupName = Value
                DirtyFields("PrintGroupName") = "PrintGroupName"
                AssignmentParams("@param_PrintGroupName") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

    Public Property PrintMode() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintMode
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintMode") Then _
                    Throw New ExpressionFoundException("PrintMode")
                m_PrintMode = Value
                DirtyFields("PrintMode") = "PrintMode"
                AssignmentParams("@param_PrintMode") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

    Public Property DocumentId() As Integer
        Get
            If Not IsAffected Then
                Return m_DocumentId
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DocumentId") Then _
                    Throw New ExpressionFoundException("DocumentId")
                m_DocumentId = Value
                DirtyFields("DocumentId") = "DocumentId"
                AssignmentParams("@param_DocumentId") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

    Public Property SettingNo() As Integer
        Get
            If Not IsAffected Then
                Return m_SettingNo
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SettingNo") Then _
                    Throw New ExpressionFoundException("SettingNo")
                m_SettingNo = Value
                DirtyFields("SettingNo") = "SettingNo"
                AssignmentParams("@param_SettingNo") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

    Public Property OrderId() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderId
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderId") Then _
                    Throw New ExpressionFoundException("OrderId")
                m_OrderId = Value
                DirtyFields("OrderId") = "OrderId"
                AssignmentParams("@param_OrderId") = Value
            Else
                Throw New NoCurrentPrintGroupSettingException()
            End If
        End Set
    End Property

#End Region

#Region "Initializations"

    ''' <summary>
    ''' Builds an instance with no row condition. TABLE is assigned only after the base constructor
    ''' has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.TABLE = "PrintGroupSettings"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to GenericWrapper. IsLockRequired
    ''' defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.TABLE = "PrintGroupSettings"
    End Sub

#End Region

#Region "SetFieldValuesToFieldMembers"

    ''' <summary>
    ''' Each column is looked up by name. A column that is missing from the result set makes
    ''' GetOrdinal throw, and a value that cannot be converted makes CType throw
    ''' InvalidCastException. It is Overridable so a subclass can read more columns. It writes only
    ''' the m_ fields, so DirtyFields and AssignmentParams are not touched.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintGroupNo")) Then m_PrintGroupNo = CType(Reader.GetValue(Reader.GetOrdinal("PrintGroupNo")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintGroupName")) Then m_PrintGroupName = CType(Reader.GetValue(Reader.GetOrdinal("PrintGroupName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintMode")) Then m_PrintMode = CType(Reader.GetValue(Reader.GetOrdinal("PrintMode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentId")) Then m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettingNo")) Then m_SettingNo = CType(Reader.GetValue(Reader.GetOrdinal("SettingNo")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderId")) Then m_OrderId = CType(Reader.GetValue(Reader.GetOrdinal("OrderId")), Integer)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "Common Functions"

    ''' <summary>
    ''' Marks every key in PropertyTable as dirty and queues its value as an assignment parameter.
    ''' The m_ fields are left unchanged, so getters keep returning the old values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys()
                Me.DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' Unlike the property setters, this does not update the m_ fields or check
                ' IsAffected and ExpressionParams. DirtyFields and the parameter name both drop the
                ' key's spaces, e.g. "Print Mode" gives DirtyFields("PrintMode") and
                ' "@param_PrintMode".
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next Key
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The caller supplies the keys, and each value in PropertyTable is replaced with the current
    ''' value of the property with the same name. Reads go through the getters, so IsAffected being
    ''' True makes this throw too.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Dim MyInfo As System.Reflection.PropertyInfo
        Dim MyType As System.Type
        Dim TempTable As New Hashtable

        Try
            MyType = Me.GetType()

            ' The keys are copied into TempTable first because changing PropertyTable.Item while
            ' enumerating PropertyTable.Keys invalidates the enumerator and throws
            ' InvalidOperationException.
            For Each Key In PropertyTable.Keys
                TempTable.Add(Key, PropertyTable.Item(Key))
            Next Key

            For Each Key In TempTable.Keys
                ' Spaces are removed before the lookup, so "Print Group No" finds PrintGroupNo.
                ' GetProperty matches case-sensitively and finds public properties only.
                MyInfo = MyType.GetProperty(Replace(Key, " ", ""))

                If Not MyInfo Is Nothing Then
                    PropertyTable.Item(Key) = MyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop with this exception. Keys handled earlier have
                    ' already been overwritten, so the table comes back only partly updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PrintGroupSetting", Replace(Key, " ", ""), "PrintGroupSetting")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class
