' Wraps one row of the DrugManufacturers table the same way as the drug row. Private fields are
' loaded from an IDataReader, and seven properties have setters that record the column in
' DirtyFields and its value under an "@param_" key in AssignmentParams. Hashtable-based
' SetProperties and GetProperties handle bulk writes and reads. While IsAffected is True, each
' property accessor and SetProperties throw NoCurrentDrugManufacturerException. SetProperties here
' also refuses any key already present in ExpressionParams.
Imports System.Data
Imports Fennoren.Remoting
Imports System.Data.SqlClient
Imports Fennoren

' Class representing datarow of DrugManufacturers table

<Serializable()> _
Public MustInherit Class GenericDrugManufacturer
    Inherits GenericWrapper

    'Fields declaration part
    Private m_ManufacturerCode As Integer
    ''' <summary>
    ''' The string fields stay Nothing, and the dates stay DateTime.MinValue, until a loaded
    ''' non-null column or a setter sets them.
    ''' </summary>
    Private m_ManufacturerName As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean



    ''' <summary>
    ''' ManufacturerCode follows the same guard, expression check and bookkeeping as every other
    ''' property in this class. A read or write while IsAffected is True throws
    ''' NoCurrentDrugManufacturerException.
    ''' </summary>
    Public Property ManufacturerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A key such as "@param_ManufacturerCode" already present in ExpressionParams
                ' blocks the assignment with ExpressionFoundException, leaving the field and both
                ' collections unchanged.
                If ExpressionParams.ContainsKey("@param_" & "ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = Value
                    DirtyFields.Item("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams.Item("@param_" & "ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ManufacturerName() As String
        Get
            If Not IsAffected Then
                Return m_ManufacturerName
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ManufacturerName") Then
                    Throw New ExpressionFoundException("ManufacturerName")
                Else
                    m_ManufacturerName = Value
                    DirtyFields.Item("ManufacturerName") = "ManufacturerName"
                    AssignmentParams.Item("@param_" & "ManufacturerName") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_" & "CreationDate") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_" & "ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_" & "CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_" & "ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams.Item("@param_" & "isActive") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets Table to "DrugManufacturers" after the base constructor has run. The table name is
    ''' plural, unlike the class name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "DrugManufacturers"
    End Sub
    ''' <summary>
    ''' Hands Condition, Transaction and IsLockRequired to the base constructor unchanged, then sets
    ''' the same table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "DrugManufacturers"
    End Sub

    ''' <summary>
    ''' Loads the seven columns from the current reader row. Every name must exist in the result set
    ''' or GetOrdinal throws, and null columns leave their fields as they were.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then m_ManufacturerCode = CInt(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerName")) Then m_ManufacturerName = CStr(Reader.GetValue(Reader.GetOrdinal("ManufacturerName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            ' Loaded values are not written to DirtyFields or AssignmentParams, because the fields
            ' are set directly rather than through the setters.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk form of the setters. Like them, it checks IsAffected first and then tests each key
    ''' against ExpressionParams before recording it. The m_ fields are not changed.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            If IsAffected Then Throw New NoCurrentDrugManufacturerException
            For Each PropertyName In PropertyTable.Keys
                ' The check happens per key inside the loop, so keys handled before a blocked one
                ' are already recorded in DirtyFields and AssignmentParams when
                ' ExpressionFoundException is thrown.
                If ExpressionParams.ContainsKey("@param_" & Replace(PropertyName.ToString, " ", "")) Then Throw New ExpressionFoundException(Replace(PropertyName.ToString, " ", ""))
                ' DirtyFields keeps spaces. "Manufacturer Name" is stored as given, while its
                ' parameter key becomes "@param_ManufacturerName".
                DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads current property values back into the caller's table by reflection, keyed exactly as
    ''' the caller gave them.
    ''' </summary>
    Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String, PropInfo As System.Reflection.PropertyInfo, CurrType As Type, TempTable As New Hashtable
        Try
            CurrType = Me.GetType
            ' Keys are copied first because writing into PropertyTable while enumerating its Keys
            ' would invalidate the enumerator.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In TempTable.Keys
                PropInfo = CurrType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropInfo Is Nothing Then
                    PropertyTable.Item(PropertyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' Thrown for the first key that has no matching public property after spaces
                    ' are removed, such as "Name". Keys handled earlier already hold their values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type DrugManufacturer", Replace(PropertyName, " ", ""), "DrugManufacturer")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
