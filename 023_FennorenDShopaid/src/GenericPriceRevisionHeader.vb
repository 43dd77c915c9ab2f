' Maps one row of the PriceRevisionHeader table onto typed members and tracks which columns a
' caller has changed. Each property setter stores its value in an m_ field, marks the column in
' DirtyFields and records the value under an "@param_" name in AssignmentParams, all of which are
' inherited from GenericWrapper. SetProperties fills the same two collections straight from a
' Hashtable without touching the fields. SetFieldValuesToFieldMembers copies a data reader's
' current row into the fields, and GetProperties reads values back out by reflection. Every getter
' and setter throws while IsAffected is True, so values can only be read or changed while it is
' False.
Imports System.Data
Imports Fennoren
''' <summary>
''' Marked serializable and MustInherit, so instances come from derived types that call one of the
''' protected constructors, each of which points Table at "PriceRevisionHeader".
''' </summary>
<System.SerializableAttribute()> _
Public MustInherit Class GenericPriceRevisionHeader
	Inherits GenericWrapper
    ''' <summary>
    ''' The m_ fields hold the last loaded or assigned value of each column. They start at the CLR
    ''' defaults (0, Nothing, DateTime.MinValue), and a NULL column read by
    ''' SetFieldValuesToFieldMembers leaves them unchanged.
    ''' </summary>
    Private m_PriceRevisionCode As Int32
    Private m_PriceRevisionName As String
    Private m_ValidFrom As DateTime
    Private m_ValidTo As DateTime
    Private m_Validity As Int32
    Private m_CreatedBy As String
    Private m_CreationDate As DateTime
    Private m_ModifiedBy As String
    Private m_ModifiedDate As DateTime
    Private m_CancelledBy As String
    Private m_CancelledDate As DateTime
    Private m_SearchMode As Int32
    Private m_MasterCode As String
    Private m_MasterName As String
    'Properties
    Public Property PriceRevisionCode() As Int32
        Get
            ' Reads are allowed only while IsAffected is False; otherwise control falls through to
            ' the throw below. The same guard appears in every getter of this class, so callers
            ' must check IsAffected before reading any property.
            If Not IsAffected Then
                Return m_PriceRevisionCode
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' An "@param_" name that is already in ExpressionParams means the column is bound
                ' to an expression, so a plain value is refused. The throw happens before any
                ' state changes, so the field, DirtyFields and AssignmentParams stay as they were.
                If ExpressionParams.ContainsKey("@param_PriceRevisionCode") Then
                    Throw New ExpressionFoundException("PriceRevisionCode")
                Else
                    ' The value goes to three places: the field for later reads, DirtyFields keyed
                    ' by the column name, and AssignmentParams keyed by the parameter name.
                    ' Example: setting 7 gives m_PriceRevisionCode = 7,
                    ' DirtyFields("PriceRevisionCode") = "PriceRevisionCode" and
                    ' AssignmentParams("@param_PriceRevisionCode") = 7. A second set writes the
                    ' same keys again with the new value.
                    m_PriceRevisionCode = Value
                    DirtyFields("PriceRevisionCode") = "PriceRevisionCode"
                    AssignmentParams("@param_PriceRevisionCode") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property PriceRevisionName() As String
        Get
            If Not IsAffected Then
                Return m_PriceRevisionName
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceRevisionName") Then
                    Throw New ExpressionFoundException("PriceRevisionName")
                Else
                    ' Nothing is accepted like any other string and is stored as Nothing in
                    ' AssignmentParams; no length or content check is made.
                    m_PriceRevisionName = Value
                    DirtyFields("PriceRevisionName") = "PriceRevisionName"
                    AssignmentParams("@param_PriceRevisionName") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property ValidFrom() As DateTime
        Get
            If Not IsAffected Then
                Return m_ValidFrom
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValidFrom") Then
                    Throw New ExpressionFoundException("ValidFrom")
                Else
                    ' ValidFrom and ValidTo are set independently, and neither setter compares the
                    ' two dates.
                    m_ValidFrom = Value
                    DirtyFields("ValidFrom") = "ValidFrom"
                    AssignmentParams("@param_ValidFrom") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property ValidTo() As DateTime
        Get
            If Not IsAffected Then
                Return m_ValidTo
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValidTo") Then
                    Throw New ExpressionFoundException("ValidTo")
                Else
                    m_ValidTo = Value
                    DirtyFields("ValidTo") = "ValidTo"
                    AssignmentParams("@param_ValidTo") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property Validity() As Int32
        Get
            If Not IsAffected Then
                Return m_Validity
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Validity") Then
                    Throw New ExpressionFoundException("Validity")
                Else
                    m_Validity = Value
                    DirtyFields("Validity") = "Validity"
                    AssignmentParams("@param_Validity") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            If Not IsAffected Then
                Return m_CreatedBy
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    ' CreatedBy, CreationDate, ModifiedBy, ModifiedDate, CancelledBy and
                    ' CancelledDate are ordinary settable columns; nothing in this class fills
                    ' them in automatically.
                    m_CreatedBy = Value
                    DirtyFields("CreatedBy") = "CreatedBy"
                    AssignmentParams("@param_CreatedBy") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedBy
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    m_ModifiedBy = Value
                    DirtyFields("ModifiedBy") = "ModifiedBy"
                    AssignmentParams("@param_ModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property CancelledBy() As String
        Get
            If Not IsAffected Then
                Return m_CancelledBy
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledBy") Then
                    Throw New ExpressionFoundException("CancelledBy")
                Else
                    m_CancelledBy = Value
                    DirtyFields("CancelledBy") = "CancelledBy"
                    AssignmentParams("@param_CancelledBy") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property CancelledDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CancelledDate
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    m_CancelledDate = Value
                    DirtyFields("CancelledDate") = "CancelledDate"
                    AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property SearchMode() As Int32
        Get
            If Not IsAffected Then
                Return m_SearchMode
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SearchMode") Then
                    Throw New ExpressionFoundException("SearchMode")
                Else
                    ' SearchMode is loaded and set like any other column; no method in this class
                    ' reads it to choose how rows are selected.
                    m_SearchMode = Value
                    DirtyFields("SearchMode") = "SearchMode"
                    AssignmentParams("@param_SearchMode") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property MasterCode() As String
        Get
            If Not IsAffected Then
                Return m_MasterCode
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterCode") Then
                    Throw New ExpressionFoundException("MasterCode")
                Else
                    m_MasterCode = Value
                    DirtyFields("MasterCode") = "MasterCode"
                    AssignmentParams("@param_MasterCode") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Public Property MasterName() As String
        Get
            If Not IsAffected Then
                Return m_MasterName
            End If
            Throw New NoCurrentPriceRevisionHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterName") Then
                    Throw New ExpressionFoundException("MasterName")
                Else
                    m_MasterName = Value
                    DirtyFields("MasterName") = "MasterName"
                    AssignmentParams("@param_MasterName") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionHeaderException()
            End If

        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' MyBase.New must be the first statement of a constructor, so Table is set only after the
        ' base constructor has returned.
        MyBase.New(Connection, Transaction)
        Me.Table = "PriceRevisionHeader"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
            Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, Transaction and IsLockRequired are passed to GenericWrapper unchanged; this
        ' class does not interpret them.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.Table = "PriceRevisionHeader"
    End Sub

	'Sets values to the field members
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name with GetOrdinal, so the column order in the query does not
        ' matter, but every one of the fourteen names must be present. The reader must already be
        ' positioned on a row. A NULL value skips the assignment, so the field keeps its previous
        ' value.
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceRevisionCode")) Then
                ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4. A value outside the Int32 range raises an OverflowException,
                ' which the general handler below catches.
                m_PriceRevisionCode = CInt(Reader.GetValue(Reader.GetOrdinal("PriceRevisionCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceRevisionName")) Then
                m_PriceRevisionName = CStr(Reader.GetValue(Reader.GetOrdinal("PriceRevisionName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidFrom")) Then
                ' CDate passes a DateTime through unchanged; a string value is parsed using the
                ' current culture's date format.
                m_ValidFrom = CDate(Reader.GetValue(Reader.GetOrdinal("ValidFrom")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidTo")) Then
                m_ValidTo = CDate(Reader.GetValue(Reader.GetOrdinal("ValidTo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Validity")) Then
                m_Validity = CInt(Reader.GetValue(Reader.GetOrdinal("Validity")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                m_CreatedBy = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then
                m_ModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledBy")) Then
                m_CancelledBy = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                m_CancelledDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SearchMode")) Then
                m_SearchMode = CInt(Reader.GetValue(Reader.GetOrdinal("SearchMode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                m_MasterCode = CStr(Reader.GetValue(Reader.GetOrdinal("MasterCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterName")) Then
                m_MasterName = CStr(Reader.GetValue(Reader.GetOrdinal("MasterName")))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name. Fields
            ' assigned earlier in the Try keep their new values. For example, if "Validity" is
            ' missing, the first four fields are updated and the other ten are not. The reader is
            ' closed before the exception is turned into an ApplicationException naming the table.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & _
            " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before
            ' rethrowing, so after an exception the caller always receives a closed reader.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ' The following methods facilitate custom setting of property values

    ' Use this method to dynamically set the object property values
    ' This also PREPARES the object for UPDATE (for now, atleast)
    ' PropertyTable is a Hashtable which contains the property names and corresponding values

    ' Will set the following object property values from the PropertyTable
    ' "PriceRevisionCode", A_Int32 value
    ' "PriceRevisionName", A_String value
    ' "ValidFrom", A_DateTime value
    ' "ValidTo", A_DateTime value
    ' "Validity", A_Int32 value
    ' "CreatedBy", A_String value
    ' "CreationDate", A_DateTime value
    ' "ModifiedBy", A_String value
    ' "ModifiedDate", A_DateTime value
    ' "CancelledBy", A_String value
    ' "CancelledDate", A_DateTime value
    ' "SearchMode", A_Int32 value
    ' "MasterCode", A_String value
    ' "MasterName", A_String value

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Names are not checked against this type's properties, and values are not converted. A
        ' key "Foo" writes "@param_Foo", and a string "5" under "Validity" stays a string in
        ' AssignmentParams.
        Dim EachProperty As String

        Try
            ' Keys must be strings or the loop variable cast fails. The parameter name and the
            ' dirty-field key both have spaces removed. For example, "Valid From" marks
            ' DirtyFields("ValidFrom") and writes "@param_ValidFrom". No setter runs, so the
            ' IsAffected and ExpressionParams checks are skipped and the m_ members keep their
            ' loaded values. An empty table marks nothing dirty.
            For Each EachProperty In PropertyTable.Keys
                ' Let atleast 1 FIELD be DIRTY
                Me.DirtyFields(Replace(EachProperty.ToString, " ", "")) = "" & Replace(EachProperty.ToString, " ", "") & ""
                ' Set the Assignment Parameters
                Me.AssignmentParams("@param_" & Replace(EachProperty.ToString, " ", "")) = PropertyTable(EachProperty)
            Next
        Catch ex As Exception
            ' If a key fails partway through, the entries written for earlier keys stay in
            ' DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub

    ' Use this method to dynamically get the property values of an object

    ' Will set the following PropertyTable values from the object property values
    ' "PriceRevisionCode", A_Int32 value
    ' "PriceRevisionName", A_String value
    ' "ValidFrom", A_DateTime value
    ' "ValidTo", A_DateTime value
    ' "Validity", A_Int32 value
    ' "CreatedBy", A_String value
    ' "CreationDate", A_DateTime value
    ' "ModifiedBy", A_String value
    ' "ModifiedDate", A_DateTime value
    ' "CancelledBy", A_String value
    ' "CancelledDate", A_DateTime value
    ' "SearchMode", A_Int32 value
    ' "MasterCode", A_String value
    ' "MasterName", A_String value

    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' PropertyTable is updated in place through its indexer; the reference itself is never
        ' replaced, even though it is passed ByRef. Only its keys are used, and the incoming
        ' values are overwritten.
        Dim EachProperty As String
        ' A separate copy is enumerated because assigning PropertyTable(key) while looping over
        ' PropertyTable.Keys changes the Hashtable and makes its enumerator throw
        ' InvalidOperationException.
        Dim TempPropertyTable As New Hashtable
        Dim EachPropertyInfo As Reflection.PropertyInfo
        Dim ThisType As Type

        Try
            ' GetType returns the runtime type, so public properties declared by a derived class
            ' can be read as well as the ones in this class.
            ThisType = Me.GetType
            ' Copy the keys and their values.
            For Each EachProperty In PropertyTable.Keys
                TempPropertyTable.Add(EachProperty, PropertyTable(EachProperty))
            Next
            ' Set the Property values with the Value of the Fields
            For Each EachProperty In TempPropertyTable.Keys
                ' The lookup is case-sensitive, so "validfrom" is not found. Spaces are removed
                ' only for the lookup: "Valid From" finds ValidFrom, but the value is stored back
                ' under the original key "Valid From".
                EachPropertyInfo = ThisType.GetProperty(Replace(EachProperty, " ", ""))

                If Not EachPropertyInfo Is Nothing Then
                    ' GetValue runs the property getter, so while IsAffected is True the getter's
                    ' NoCurrentPriceRevisionHeaderException reaches the caller wrapped in a
                    ' TargetInvocationException. Int32 and DateTime values are stored boxed.
                    PropertyTable(EachProperty) = EachPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Keys handled before it already hold their
                    ' new values, and later keys keep the values the caller passed in. The message
                    ' always names PriceRevisionHeader, even when Me is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(EachProperty, " ", "") & " in type PriceRevisionHeader", Replace(EachProperty, " ", ""), "PriceRevisionHeader")
                End If
            Next
        Catch ex As Exception
            ' Any failure from the copy, the lookup or a getter is rethrown to the caller.
            Throw ex
        End Try
    End Sub
End Class
