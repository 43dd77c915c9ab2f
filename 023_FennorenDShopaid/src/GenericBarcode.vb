' Maps one row of the Barcode table onto typed properties built on GenericWrapper, using its
' members IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table. Values are read
' in by SetFieldValuesToFieldMembers, which copies reader columns straight into the private fields
' without marking anything dirty. Values go out through the property setters or SetProperties,
' which record the column name in DirtyFields and queue the value in AssignmentParams under
' "@param_" plus that name; only the setters also refuse a column that already has an
' ExpressionParams entry. GetProperties reads current values back by name through reflection.
' Every getter and setter throws NoCurrentBarcodeException while IsAffected is true.
Option Explicit On
Option Strict On
Imports System.Collections
Imports System.Reflection
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so instances come from a derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBarcode
    Inherits GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last loaded or assigned column values. A column read as DBNull
    ''' leaves its field unchanged, so the field keeps its type default (0, Nothing or
    ''' DateTime.MinValue) or an earlier value.
    ''' </summary>
    Private m_ID As Int32
    Private m_Barcode As String
    Private m_Productcode As Int32
    Private m_CreatedDate As DateTime
    Private m_CreatedUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedUser As String

    Public Property [ID]() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_ID
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    ' The field, the DirtyFields entry and the AssignmentParams value are written
                    ' together, so after a set the getter returns the same value that is queued
                    ' under "@param_ID".
                    Me.m_ID = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("ID") = "ID"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'ID

    ''' <summary>
    ''' Nothing and empty strings are accepted and queued as given; no length or format check is
    ''' made.
    ''' </summary>
    Public Property [Barcode]() As String
        Get
            If Not IsAffected Then
                Return Me.m_Barcode
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Barcode") Then
                    Throw New ExpressionFoundException("Barcode")
                Else
                    Me.m_Barcode = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("Barcode") = "Barcode"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_Barcode") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'Barcode

    Public Property [Productcode]() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_Productcode
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    Me.m_Productcode = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("Productcode") = "Productcode"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'Productcode

    ''' <summary>
    ''' The date setters store whatever the caller passes, DateTime.MinValue included; nothing here
    ''' stamps the current time.
    ''' </summary>
    Public Property [CreatedDate]() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_CreatedDate
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New ExpressionFoundException("CreatedDate")
                Else
                    Me.m_CreatedDate = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("CreatedDate") = "CreatedDate"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_CreatedDate") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'CreatedDate

    Public Property [CreatedUser]() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedUser
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New ExpressionFoundException("CreatedUser")
                Else
                    Me.m_CreatedUser = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("CreatedUser") = "CreatedUser"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_CreatedUser") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'CreatedUser

    Public Property [ModifiedDate]() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'ModifiedDate

    Public Property [ModifiedUser]() As String
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedUser
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New ExpressionFoundException("ModifiedUser")
                Else
                    Me.m_ModifiedUser = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("ModifiedUser") = "ModifiedUser"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_ModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property 'ModifiedUser

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so it reads "Barcode" from then on. The
    ''' missing-column message in SetFieldValuesToFieldMembers uses it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Barcode"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; Transaction
    ''' defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Barcode"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, so column order does not
    ''' matter but all seven names must exist. Because it bypasses the setters, loaded values are
    ''' neither marked dirty nor queued.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4. It throws OverflowException outside the Int32 range.
                Me.m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If 'ID

            If Not Reader.IsDBNull(Reader.GetOrdinal("Barcode")) Then
                Me.m_Barcode = CStr(Reader.GetValue(Reader.GetOrdinal("Barcode")))
            End If 'Barcode

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                Me.m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
            End If 'Productcode

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then
                Me.m_CreatedDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreatedDate")))
            End If 'CreatedDate

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then
                Me.m_CreatedUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedUser")))
            End If 'CreatedUser

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If 'ModifiedDate

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
                Me.m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
            End If 'ModifiedUser

        Catch nfe As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a missing column. The reader is
            ' closed, and an ApplicationException is then thrown whose text is built from that
            ' exception's message and Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & nfe.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Other failures, such as a CInt or CDate conversion error, also close the reader
            ' before being rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues several column values at once from a table keyed by column name. Unlike the setters,
    ''' it checks neither IsAffected nor ExpressionParams and leaves the private fields untouched,
    ''' so the getters keep returning their earlier values. Keys are not checked against existing
    ''' properties.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                ' Spaces are removed from both the DirtyFields key and the parameter name: key
                ' "Created Date" gives DirtyFields entry "CreatedDate" and parameter
                ' "@param_CreatedDate".
                Me.DirtyFields(Replace(Key.ToString, " ", "")) = Replace(Key.ToString, " ", "")

                ' Add/Set assignment
                Me.AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Replaces each value in the caller's table with the current value of the property named by
    ''' its key, with spaces removed. The keys themselves are kept as given, so "Created Date" stays
    ''' the key and receives CreatedDate.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PairTable As New Hashtable
        Try
            Dim CurrentType As Type = Me.GetType
            Dim Key As String, Property_Info As PropertyInfo

            ' The keys are copied to PairTable first because assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys changes the Hashtable, and its enumerator would then
            ' throw InvalidOperationException.
            For Each Key In PropertyTable.Keys
                PairTable.Add(Key, PropertyTable.Item(Key))
            Next

            For Each Key In PairTable.Keys
                ' GetProperty searches the runtime type, so public properties added by a derived
                ' class are found too. The getter runs normally and throws
                ' NoCurrentBarcodeException while IsAffected is true. A key with no matching
                ' property throws PropertyNotFoundException, and values already written for
                ' earlier keys stay in place.
                Property_Info = CurrentType.GetProperty(Replace(Key, " ", ""))
                If Not Property_Info Is Nothing Then
                    PropertyTable.Item(Key) = Property_Info.GetValue(Me, Nothing)
                Else
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type Barcode", Replace(Key, " ", ""), "Barcode")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class 'GenericBarcode
