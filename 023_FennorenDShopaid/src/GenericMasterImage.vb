Imports Fennoren
Imports System.Data.OleDb
Imports System.Data
Imports System.Reflection
''' <summary>
''' This is a MustInherit wrapper over one MasterImages row. Besides the guarded properties, it
''' offers name-keyed bulk get and set through a Hashtable, and Shared deletes that need no
''' instance.
''' </summary>
<Serializable()> _
    Public MustInherit Class GenericMasterImage
    Inherits GenericWrapper

    Private m_MasterId As Integer

    Private m_MasterCode As String

    ''' <summary>
    ''' Holds an array reference: the getter returns the same array and the setter stores the
    ''' caller's. Changing its bytes afterwards therefore alters the held image without marking
    ''' PhotoImage dirty.
    ''' </summary>
    Private m_PhotoImage() As Byte

    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                m_MasterId = Value
                ' The column name goes into DirtyFields and the value into AssignmentParams under
                ' '@param_MasterId'. Setting it again replaces both entries.
                DirtyFields.Item("MasterId") = "MasterId"
                AssignmentParams.Item("@param_MasterId") = Value
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Set
    End Property

    Public Property MasterCode() As String
        Get
            If Not IsAffected Then
                Return m_MasterCode
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterCode") Then
                    Throw New ExpressionFoundException("MasterCode")
                End If
                m_MasterCode = Value
                DirtyFields.Item("MasterCode") = "MasterCode"
                AssignmentParams.Item("@param_MasterCode") = Value
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Set
    End Property

    Public Property PhotoImage() As Byte()
        Get
            If Not IsAffected Then
                Return m_PhotoImage
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Get
        Set(ByVal Value() As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PhotoImage") Then
                    Throw New ExpressionFoundException("PhotoImage")
                End If
                m_PhotoImage = Value
                DirtyFields.Item("PhotoImage") = "PhotoImage"
                AssignmentParams.Item("@param_PhotoImage") = Value
            Else
                Throw New NoCurrentMasterImageException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "MasterImages"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MasterImages"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the members directly, so no field becomes dirty. Any
    ''' failure, a missing column included, propagates unchanged, and this method does not close the
    ''' reader.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try 'try to load values of fields to the field members
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                m_MasterCode = Reader.GetValue(Reader.GetOrdinal("MasterCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PhotoImage")) Then
                ' CType requires the column value to be a Byte array; a value of any other type
                ' throws InvalidCastException.
                m_PhotoImage = CType(Reader.GetValue(Reader.GetOrdinal("PhotoImage")), Byte())
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key of PropertyTable as a dirty column and queues its value as a parameter. It
    ''' touches neither the members, IsAffected nor ExpressionParams, so the getters keep returning
    ''' the old values. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim CurrKey As String
        Try
            For Each CurrKey In PropertyTable.Keys
                ' Spaces are removed from the key, so 'Master Code' becomes column MasterCode and
                ' parameter '@param_MasterCode'. Keys are not checked against real columns or
                ' properties.
                DirtyFields.Item(Replace(CurrKey.ToString(), " ", "")) = "" & Replace(CurrKey.ToString(), " ", "") & ""
                AssignmentParams.Item("@param_" & Replace(CurrKey.ToString(), " ", "")) = PropertyTable.Item(CurrKey)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills each entry of PropertyTable with the current value of the public property whose name
    ''' is the key without spaces, keeping the original key. For example, 'Master Id' receives the
    ''' MasterId value.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TmpProperties As New Hashtable
        Dim CurrKey As String
        Dim Instance As Type = Me.GetType
        Dim ProperyObj As PropertyInfo
        Try
            ' Keys are copied first because assigning PropertyTable items while enumerating its
            ' own Keys would invalidate that enumerator.
            For Each CurrKey In PropertyTable.Keys
                TmpProperties.Add(CurrKey, PropertyTable.Item(CurrKey))
            Next
            For Each CurrKey In TmpProperties.Keys
                ' GetProperty searches the runtime type, so public properties of a derived class
                ' or of GenericWrapper can be read too. The name match is case-sensitive.
                ProperyObj = Instance.GetProperty(Replace(CurrKey, " ", ""))
                If Not (ProperyObj Is Nothing) Then
                    ' GetValue runs the getter, so while IsAffected is True the
                    ' NoCurrentMasterImageException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(CurrKey) = ProperyObj.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, and entries processed before it have already
                    ' been overwritten in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(CurrKey, " ", "") & " in type MasterImage", Replace(CurrKey, " ", ""), "MasterImage")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes every MasterImages row through the caller's command and returns ExecuteNonQuery's
    ''' affected-row count. The command's previous Connection, CommandText and Transaction are
    ''' replaced, and a Nothing Trans runs the delete outside any transaction.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim Comm As String = "DELETE FROM MasterImages"
            With Cmd
                .Connection = Con
                .CommandText = Comm
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            ' Condition is appended as raw SQL after WHERE, so it must be a complete predicate:
            ' 'MasterId = 5' yields DELETE FROM MasterImages WHERE MasterId = 5. An empty
            ' Condition leaves a bare WHERE that the database rejects.
            Dim Comm As String = "DELETE FROM MasterImages WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = Comm
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
