' Holds one row of the DiscountMaster table in eleven private fields, each reached through a
' property that reads the field or records a pending assignment. With IsAffected false, a setter
' throws ExpressionFoundException if ExpressionParams already holds "@param_" plus the column
' name; otherwise it stores the value, adds the column to DirtyFields and adds the value to
' AssignmentParams under that parameter name. With IsAffected true, every getter and setter throws
' NoCurrentDiscountMasterException. SetFieldValuesToFieldMembers fills the fields from the current
' row of a data reader, SetProperties queues assignments from a Hashtable keyed by column name,
' and GetProperties fills such a Hashtable from the properties through reflection.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Reflection
Imports Fennoren.ShopaidExceptions.dShopaidExceptions
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Abstract and constructible only through its protected constructors, so objects of it exist only
''' as instances of a derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class  GenericDiscountMaster
    Inherits Fennoren.GenericWrapper 
    
    ''' <summary>
    ''' These fields are written only by their setters and by SetFieldValuesToFieldMembers; nothing
    ''' in this class resets them.
    ''' </summary>
    Private  m_DiscountCode As Integer
    Private  m_DiscountName As String
    ''' <summary>
    ''' DiscountType is a plain Integer and DiscountValue a Double, and their setters accept any
    ''' value of those types.
    ''' </summary>
    Private  m_DiscountType As Integer
    Private  m_DiscountValue As Double
    Private  m_DiscountFromDate As DateTime
    Private  m_CreatedbyUser As String
    Private  m_ModifiedDate As DateTime
    Private  m_ModifiedbyUser As String
    Private  m_CreationDate As DateTime
    Private  m_IsActive As Boolean
    Private  m_DiscountToDate As DateTime
    
    Public Property DiscountCode() As Integer
        Get
            If Not IsAffected Then
                return m_DiscountCode
            End If
            ' The read is refused under the same condition that blocks the setter, whenever
            ' IsAffected is true.
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as Integer)   
            If Not IsAffected Then
                ' The parameter name checked here is the one the setter would write, so a column
                ' already listed in ExpressionParams cannot also get a literal value; the throw
                ' comes before any state changes.
                If ExpressionParams.ContainsKey("@param_DiscountCode") Then
                    Throw New ExpressionFoundException("DiscountCode")
                End If
                m_DiscountCode = Value
                ' DirtyFields maps the column name to itself, so setting the same property again
                ' overwrites the same two entries rather than adding new ones.
                DirtyFields("DiscountCode") = "DiscountCode"
                AssignmentParams("@param_DiscountCode") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property DiscountName() As String
        Get
            If Not IsAffected Then
                return m_DiscountName
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountName") Then
                    Throw New ExpressionFoundException("DiscountName")
                End If
                m_DiscountName = Value
                DirtyFields("DiscountName") = "DiscountName"
                AssignmentParams("@param_DiscountName") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property DiscountType() As Integer
        Get
            If Not IsAffected Then
                return m_DiscountType
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as Integer)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountType") Then
                    Throw New ExpressionFoundException("DiscountType")
                End If
                m_DiscountType = Value
                DirtyFields("DiscountType") = "DiscountType"
                AssignmentParams("@param_DiscountType") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    ''' <summary>
    ''' A value set here is queued as a Double, while loading converts the reader's Object to Double
    ''' implicitly, so a column value that cannot convert makes SetFieldValuesToFieldMembers fail.
    ''' </summary>
    Public Property DiscountValue() As Double
        Get
            If Not IsAffected Then
                return m_DiscountValue
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as Double)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountValue") Then
                    Throw New ExpressionFoundException("DiscountValue")
                End If
                m_DiscountValue = Value
                DirtyFields("DiscountValue") = "DiscountValue"
                AssignmentParams("@param_DiscountValue") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    ''' <summary>
    ''' DiscountFromDate and DiscountToDate are stored and queued independently; no code here
    ''' relates one date to the other.
    ''' </summary>
    Public Property DiscountFromDate() As DateTime
        Get
            If Not IsAffected Then
                return m_DiscountFromDate
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountFromDate") Then
                    Throw New ExpressionFoundException("DiscountFromDate")
                End If
                m_DiscountFromDate = Value
                DirtyFields("DiscountFromDate") = "DiscountFromDate"
                AssignmentParams("@param_DiscountFromDate") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                return m_CreatedbyUser
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                return m_ModifiedDate
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                return m_ModifiedbyUser
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                return m_CreationDate
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    ''' <summary>
    ''' This property is spelled IsActive, unlike the isActive property of the designation wrapper,
    ''' and GetProperties matches names case-sensitively.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                return m_IsActive
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as Boolean)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    Public Property DiscountToDate() As DateTime
        Get
            If Not IsAffected Then
                return m_DiscountToDate
            End If
            Throw New NoCurrentDiscountMasterException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountToDate") Then
                    Throw New ExpressionFoundException("DiscountToDate")
                End If
                m_DiscountToDate = Value
                DirtyFields("DiscountToDate") = "DiscountToDate"
                AssignmentParams("@param_DiscountToDate") = Value
                return
            End If
            Throw New NoCurrentDiscountMasterException
        end Set
    End Property
    
    ''' <summary>
    ''' Table is set to "DiscountMaster" once the base constructor returns, in both constructors.
    ''' </summary>
    Protected Sub New (Connection as IDbConnection, Optional Transaction  as IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "DiscountMaster"
    End Sub
    
    ''' <summary>
    ''' The condition string, transaction and lock flag go to the base constructor unchanged.
    ''' </summary>
    Protected Sub New (Condition as  String, Connection as IDbConnection, Optional Transaction as IDbTransaction = Nothing, Optional IsLockRequired as Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "DiscountMaster"
    End Sub
    
    ''' <summary>
    ''' Reads the current row of Reader into the fields one column at a time, leaving any field
    ''' whose column is null at its previous value. Because the setters are bypassed, DirtyFields
    ''' and AssignmentParams stay as they were.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as IDataReader)
        Try
            ' Each column is looked up by name, so the query's column order does not matter, but
            ' all eleven names must be present or GetOrdinal raises IndexOutOfRangeException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountCode")) Then
                m_DiscountCode = Reader.GetValue(Reader.GetOrdinal("DiscountCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountName")) Then
                m_DiscountName = Reader.GetValue(Reader.GetOrdinal("DiscountName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountType")) Then
                m_DiscountType = Reader.GetValue(Reader.GetOrdinal("DiscountType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountValue")) Then
                m_DiscountValue = Reader.GetValue(Reader.GetOrdinal("DiscountValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountFromDate")) Then
                m_DiscountFromDate = Reader.GetValue(Reader.GetOrdinal("DiscountFromDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountToDate")) Then
                m_DiscountToDate = Reader.GetValue(Reader.GetOrdinal("DiscountToDate"))
            End If
        Catch IORE as System.IndexOutOfRangeException
            ' A missing column closes the reader and becomes an ApplicationException whose message
            ' holds the lookup error text and ends with "does not exist in table DiscountMaster".
            Reader.Close
            throw new System.ApplicationException("The Field " + IORE.Message + " does not exist in table " + table)
        Catch exgen as Exception
            ' Every other error, for example a failed conversion of GetValue's result, also closes
            ' the reader before it is rethrown.
            Reader.Close
            Throw exgen
        End Try
    End Sub
    
    ''' <summary>
    ''' Queues every key of PropertyTable as an assignment after stripping its spaces. Unlike the
    ''' property setters, it neither checks IsAffected or ExpressionParams nor writes the private
    ''' fields.
    ''' </summary>
    Public Sub SetProperties(PropertyTable as Hashtable)
        Dim PropertyName as String
        Try
            ' Only the key collection is enumerated and PropertyTable itself is never written
            ' here, so no copy of the keys is needed, unlike in GetProperties.
            Dim PropertyEnumerator as IEnumerator = PropertyTable.Keys.GetEnumerator
            While PropertyEnumerator.MoveNext
                PropertyName = PropertyEnumerator.Current
                ' The DirtyFields entry and the parameter name both have the key's spaces removed.
                ' For the key "Discount Name" this gives DirtyFields("DiscountName") and
                ' "@param_DiscountName".
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" + Replace(PropertyName.ToString, " ", "") + ""
                AssignmentParams("@param_" + (Replace(PropertyName.ToString, " ", ""))) = PropertyTable(PropertyName)
            End While
        Catch Exgen as Exception
            Throw Exgen
        End Try
    End Sub
    
    ''' <summary>
    ''' For each key, strips its spaces, finds the public property of that name on the runtime type
    ''' and stores that property's current value back under the original key, so a key "Discount
    ''' Value" receives DiscountValue. Values passed in are ignored and overwritten.
    ''' </summary>
    Public Sub GetProperties(byref PropertyTable as Hashtable)
        Dim PropertyName as String
        Dim m_PropertyInfo as PropertyInfo
        Dim m_Type as System.Type
        ' The keys are copied into this table first because writing through PropertyTable's
        ' indexer while enumerating its own Keys would invalidate that enumerator.
        Dim TempHashTable as New Hashtable
        Try
            m_Type = Me.GetType
            Dim PropertyEnumerator as IEnumerator = PropertyTable.Keys.GetEnumerator
            Do While PropertyEnumerator.MoveNext
                PropertyName = PropertyEnumerator.Current
                TempHashTable.Add(PropertyName, PropertyTable(PropertyName))
            Loop
                Dim TempEnumerator As IEnumerator = TempHashTable.Keys.GetEnumerator
                Do While TempEnumerator.MoveNext
                    PropertyName = TempEnumerator.Current
                    ' GetProperty matches the stripped key against public property names exactly,
                    ' including case, so "discountvalue" finds nothing.
                    m_PropertyInfo = m_Type.GetProperty(Replace(PropertyName, " ", ""))
                    If Not m_PropertyInfo Is Nothing Then
                        ' Invoking the getter through reflection wraps its
                        ' NoCurrentDiscountMasterException in a TargetInvocationException when
                        ' IsAffected is true.
                        PropertyTable(PropertyName) = m_PropertyInfo.GetValue(Me, Nothing)
                    Else
                        ' Throwing here abandons the loop, so PropertyTable can be left partly
                        ' updated, with some keys holding property values and the others their
                        ' original values.
                        Throw new PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type DiscountMaster", Replace(PropertyName, " ", ""), "DiscountMaster")
                    End If
                Loop
            Catch Exgen as Exception
                Throw Exgen
            End Try
    End Sub
End Class
