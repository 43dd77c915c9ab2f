' Defines three abstract record classes on top of GenericWrapper, one each for the AreaManager,
' AreaSalesmanLink and AuditLog tables, and each class names its table in its constructors and
' keeps one private field per column. Values come in through SetFieldValuesToFieldMembers, which
' copies one reader row straight into the fields. Values go out through the property setters,
' which record each change in DirtyFields and in AssignmentParams under "@param_" plus the column
' name. Every getter and setter first checks the inherited IsAffected flag and throws the class's
' own NoCurrent exception while that flag is set. A setter also refuses a column that already has
' an entry in ExpressionParams, and the AreaManager class adds Hashtable-based SetProperties and
' GetProperties.
Option Explicit On
Imports System
Imports Fennoren
Imports System.Data

#Region "AreaManager Item"
''' <summary>
''' Abstract wrapper for one AreaManager row: the fields hold the loaded or assigned column values,
''' and the inherited DirtyFields and AssignmentParams collect the pending changes.
''' </summary>
<Serializable()>
Public MustInherit Class GenericAreaManager
	Inherits GenericWrapper

	''' <summary>
	''' Backing values for the column properties. They are filled by the reader step or by the
	''' setters, and SetProperties leaves them untouched. A column that was never loaded keeps its
	''' type's default (0, Nothing, False or the minimum Date).
	''' </summary>
	Private m_AManagerCode As Integer
	Private m_AManagerName As String
	Private m_DivisionCode As String
	Private m_RManagerCode As Integer
	Private m_Address1 As String
	Private m_Address2 As String
	Private m_Address3 As String
	Private m_CityCode As Integer
	Private m_State As String
	Private m_Pincode As String
	Private m_PhoneNo As String
	Private m_CellNo As String
	Private m_Emailid As String
	Private m_CreationDate As Date
	Private m_ModifiedDate As Date
	Private m_Createdbyuser As String
	Private m_Modifiedbyuser As String
	Private m_Isactive As Boolean
	''' <summary>
	''' Every property in these classes follows the same pattern. The getter returns the field only
	''' while IsAffected is False. The setter checks IsAffected first, then ExpressionParams, and
	''' only then writes the field and the two change lists.
	''' </summary>
	Public Property AManagerCode() As Integer
		Get
			' While IsAffected is True, a read throws instead of returning a possibly stale field
			' value.
			If Not Me.IsAffected Then
				Return Me.m_AManagerCode
			Else
				Throw New NoCurrentAreaManagerException

            End If
		End Get

        Set(ByVal Value As Integer)
            ' The IsAffected test comes first, so an affected object throws
            ' NoCurrentAreaManagerException even when the column also has an expression.
            If Not Me.IsAffected Then
                ' A column that already has an entry under the same "@param_" key in
                ' ExpressionParams cannot also take a plain value. The setter throws, so the two
                ' lists never hold the same parameter name.
                If Me.ExpressionParams.ContainsKey("@param_AManagerCode") Then
                    Throw New ExpressionFoundException("AManagerCode")
                Else

                    ' The field, DirtyFields and AssignmentParams are updated together, so the
                    ' getter returns what will be written. Both lists are keyed by column name, so
                    ' setting 5 and then 7 leaves one DirtyFields entry and "@param_AManagerCode"
                    ' = 7.
                    Me.m_AManagerCode = Value
                    Me.DirtyFields("AManagerCode") = "AManagerCode"
                    Me.AssignmentParams("@param_AManagerCode") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guard and change recording as AManagerCode. Before any load or assignment the string
    ''' field is Nothing.
    ''' </summary>
    Public Property AManagerName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_AManagerName
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AManagerName") Then
                    Throw New ExpressionFoundException("AManagerName")
                Else

                    Me.m_AManagerName = Value
                    Me.DirtyFields("AManagerName") = "AManagerName"
                    Me.AssignmentParams("@param_AManagerName") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' DivisionCode is held as a String, so the value reaches AssignmentParams as text with no
    ''' conversion here.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DivisionCode
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else

                    Me.m_DivisionCode = Value
                    Me.DirtyFields("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Integer column. A row where RManagerCode is DBNull leaves the previous value, which is 0 on
    ''' a fresh instance.
    ''' </summary>
    Public Property RManagerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_RManagerCode
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RManagerCode") Then
                    Throw New ExpressionFoundException("RManagerCode")
                Else

                    Me.m_RManagerCode = Value
                    Me.DirtyFields("RManagerCode") = "RManagerCode"
                    Me.AssignmentParams("@param_RManagerCode") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' The three address lines are independent columns, and each one is marked dirty only when its
    ''' own setter runs.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address1
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else

                    Me.m_Address1 = Value
                    Me.DirtyFields("Address1") = "Address1"
                    Me.AssignmentParams("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address2
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else

                    Me.m_Address2 = Value
                    Me.DirtyFields("Address2") = "Address2"
                    Me.AssignmentParams("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address3
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else

                    Me.m_Address3 = Value
                    Me.DirtyFields("Address3") = "Address3"
                    Me.AssignmentParams("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Integer column, like RManagerCode. The reader value is converted to Integer when it is
    ''' loaded.
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CityCode
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                Else

                    Me.m_CityCode = Value
                    Me.DirtyFields("CityCode") = "CityCode"
                    Me.AssignmentParams("@param_CityCode") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' String column. Its DirtyFields key and parameter name are built from "State" exactly as
    ''' written.
    ''' </summary>
    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_State
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                Else

                    Me.m_State = Value
                    Me.DirtyFields("State") = "State"
                    Me.AssignmentParams("@param_State") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Pincode
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else

                    Me.m_Pincode = Value
                    Me.DirtyFields("Pincode") = "Pincode"
                    Me.AssignmentParams("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' String column. The value is stored as given, with no format check.
    ''' </summary>
    Public Property PhoneNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_PhoneNo
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PhoneNo") Then
                    Throw New ExpressionFoundException("PhoneNo")
                Else

                    Me.m_PhoneNo = Value
                    Me.DirtyFields("PhoneNo") = "PhoneNo"
                    Me.AssignmentParams("@param_PhoneNo") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    Public Property CellNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CellNo
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CellNo") Then
                    Throw New ExpressionFoundException("CellNo")
                Else

                    Me.m_CellNo = Value
                    Me.DirtyFields("CellNo") = "CellNo"
                    Me.AssignmentParams("@param_CellNo") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' String column stored as given. Nothing here checks the address format.
    ''' </summary>
    Public Property Emailid() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Emailid
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Emailid") Then
                    Throw New ExpressionFoundException("Emailid")
                Else

                    Me.m_Emailid = Value
                    Me.DirtyFields("Emailid") = "Emailid"
                    Me.AssignmentParams("@param_Emailid") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Date column. When it was never loaded or set, the getter returns Date's default, midnight on
    ''' 1 January of year 1.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else

                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Date column with the same default as CreationDate. Nothing here sets it automatically when
    ''' other columns change.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else

                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Plain String column. Nothing here fills it in automatically.
    ''' </summary>
    Public Property Createdbyuser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Createdbyuser
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Createdbyuser") Then
                    Throw New ExpressionFoundException("Createdbyuser")
                Else

                    Me.m_Createdbyuser = Value
                    Me.DirtyFields("Createdbyuser") = "Createdbyuser"
                    Me.AssignmentParams("@param_Createdbyuser") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Plain String column, and like ModifiedDate it must be set explicitly.
    ''' </summary>
    Public Property Modifiedbyuser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Modifiedbyuser
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
                    Throw New ExpressionFoundException("Modifiedbyuser")
                Else

                    Me.m_Modifiedbyuser = Value
                    Me.DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
                    Me.AssignmentParams("@param_Modifiedbyuser") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Boolean column. A DBNull in the reader leaves it False on a fresh instance.
    ''' </summary>
    Public Property Isactive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_Isactive
            Else : Throw New NoCurrentAreaManagerException

            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Isactive") Then
                    Throw New ExpressionFoundException("Isactive")
                Else

                    Me.m_Isactive = Value
                    Me.DirtyFields("Isactive") = "Isactive"
                    Me.AssignmentParams("@param_Isactive") = Value
                End If
            Else
                Throw New NoCurrentAreaManagerException
            End If
        End Set

    End Property

#Region "Constructors"
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so any work done inside the base
	''' constructor runs before Table holds "AreaManager".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "AreaManager"

    End Sub
	''' <summary>
	''' Passes the condition text, transaction and lock flag unchanged to the base constructor (the
	''' lock flag defaults to False), then names the table.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "AreaManager"

    End Sub
#End Region


#Region "Fields Assignment"
	''' <summary>
	''' Copies one reader row into the fields, looking up each column by name, so column order in
	''' the query does not matter. The fields are written directly, bypassing the setters, so
	''' loading marks nothing dirty and ignores IsAffected.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

		' Columns are read in sequence. If a later column fails, the fields loaded before it keep
		' their new values.
		Try
			' GetOrdinal throws IndexOutOfRangeException when the result set has no such column. A
			' DBNull value is skipped, so the field keeps whatever it held before.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AManagerCode")) Then
				' GetValue returns an Object that is converted to Integer on assignment. A value
				' that will not convert raises an exception, which the general Catch below
				' handles.
				Me.m_AManagerCode = Reader.GetValue(Reader.GetOrdinal("AManagerCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AManagerName")) Then
				Me.m_AManagerName = Reader.GetValue(Reader.GetOrdinal("AManagerName"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
				Me.m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerCode")) Then
				Me.m_RManagerCode = Reader.GetValue(Reader.GetOrdinal("RManagerCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
				Me.m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
				Me.m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
				Me.m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
				Me.m_CityCode = Reader.GetValue(Reader.GetOrdinal("CityCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
				Me.m_State = Reader.GetValue(Reader.GetOrdinal("State"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
				Me.m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNo")) Then
				Me.m_PhoneNo = Reader.GetValue(Reader.GetOrdinal("PhoneNo"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CellNo")) Then
				Me.m_CellNo = Reader.GetValue(Reader.GetOrdinal("CellNo"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Emailid")) Then
				Me.m_Emailid = Reader.GetValue(Reader.GetOrdinal("Emailid"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
				Me.m_Createdbyuser = Reader.GetValue(Reader.GetOrdinal("Createdbyuser"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then
				Me.m_Modifiedbyuser = Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
				Me.m_Isactive = Reader.GetValue(Reader.GetOrdinal("Isactive"))
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed on both failure paths, so after an exception the caller must
			' not read from it further.
			Reader.Close()
			' A missing column is reported as an ApplicationException whose message joins the
			' reader's exception text with the Table name.
			Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
		Catch e As Exception
			' Any other failure, such as a conversion error, also closes the reader and then
			' rethrows the same exception object.
			Reader.Close()
			Throw e
		End Try
	End Sub
#End Region
#Region "GetProperties and SetProperties"

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try

            Dim Key As String
            For Each Key In PropertyTable.Keys

                ' DirtyFields and the parameter name both drop the key's spaces. For the key "Pin
                ' code" this gives DirtyFields("Pincode") and "@param_Pincode".
                Me.DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' The Hashtable value is stored as is, with no conversion to the column's type. A
                ' key given twice under different spacing, such as "Pin code" and "Pincode", ends
                ' with whichever key is enumerated last.
                Me.AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)

            Next

        Catch GenEx As Exception
            ' Entries made for keys handled before the failure stay in DirtyFields and
            ' AssignmentParams.
            Throw GenEx
        End Try

    End Sub

    ''' <summary>
    ''' Fills each key of the caller's table with the current value of the property whose name is
    ''' the key without spaces, and writes the result back into that same table.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Try
            Dim Key As String
            Dim Property_Info As System.Reflection.PropertyInfo
            Dim Class_Type As Type
            Dim KeyStr As String

            ' The keys are copied first because writing into PropertyTable while enumerating its
            ' own Keys would invalidate the enumerator.
            Dim HT As New Hashtable
            ' Uses the runtime type, so public properties declared by a subclass are also found.
            Class_Type = Me.GetType
            For Each Key In PropertyTable.Keys

                HT.Add(Key, PropertyTable(Key))


            Next
            For Each KeyStr In HT.Keys
                Key = KeyStr
                ' The lookup is a public, case-sensitive match on the stripped name, so "pin code"
                ' finds nothing while "Pin code" finds Pincode.
                Property_Info = Class_Type.GetProperty(Replace(Key, " ", ""))
                If (Not Property_Info Is Nothing) Then
                    ' The value is read through the getter, so an object with IsAffected set
                    ' throws NoCurrentAreaManagerException here. The result is stored under the
                    ' caller's original key, spaces included.
                    PropertyTable(Key) = Property_Info.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Keys handled before it already hold their new
                    ' values, and the message always names AreaManager as the type.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type AreaManager", Replace(Key, " ", ""), "AreaManager")

                End If


            Next

        Catch GenEx As Exception

            Throw GenEx


        End Try


	End Sub

#End Region

End Class


#End Region
#Region "AreaSalesmanLink Item"
''' <summary>
''' Abstract wrapper for one AreaSalesmanLink row, with two Integer columns and the same guarded
''' property pattern as AreaManager.
''' </summary>
<Serializable()>
Public MustInherit Class GenericAreaSalesmanLink
	Inherits GenericWrapper

	''' <summary>
	''' Both columns default to 0 until they are loaded or set.
	''' </summary>
	Private m_AreaCode As Integer
	Private m_SalesmanCode As Integer
	''' <summary>
	''' Same guards as in AreaManager, but an affected object throws
	''' NoCurrentAreaSalesmanLinkException.
	''' </summary>
	Public Property AreaCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return Me.m_AreaCode
			Else
				Throw New NoCurrentAreaSalesmanLinkException

            End If
		End Get

        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams, the same order the AreaManager
            ' setters use.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else

                    ' The field and both change lists are updated together. A repeated set
                    ' replaces the earlier "@param_AreaCode" value rather than adding another
                    ' entry.
                    Me.m_AreaCode = Value
                    Me.DirtyFields("AreaCode") = "AreaCode"
                    Me.AssignmentParams("@param_AreaCode") = Value
                End If
            Else
                Throw New NoCurrentAreaSalesmanLinkException
            End If
        End Set

    End Property

    Public Property SalesmanCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalesmanCode
            Else : Throw New NoCurrentAreaSalesmanLinkException

            End If
        End Get

        Set(ByVal Value As Integer)
            ' An expression already stored under "@param_SalesmanCode" blocks a plain assignment
            ' to this column.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw New ExpressionFoundException("SalesmanCode")
                Else

                    Me.m_SalesmanCode = Value
                    Me.DirtyFields("SalesmanCode") = "SalesmanCode"
                    Me.AssignmentParams("@param_SalesmanCode") = Value
                End If
            Else
                Throw New NoCurrentAreaSalesmanLinkException
            End If
        End Set

    End Property

#Region "Constructors"
	''' <summary>
	''' Table is assigned after the base constructor has finished, as in the AreaManager
	''' constructors.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "AreaSalesmanLink"

    End Sub
	''' <summary>
	''' Forwards the condition, transaction and lock flag to the base constructor, then sets Table
	''' to "AreaSalesmanLink".
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "AreaSalesmanLink"

    End Sub
#End Region


#Region "Fields Assignment"
	''' <summary>
	''' Loads both columns by name from the current reader row, directly into the fields, without
	''' marking anything dirty.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

		Try
			' A missing column makes GetOrdinal throw IndexOutOfRangeException. A DBNull value
			' leaves the field as it was.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
				Me.m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then
				Me.m_SalesmanCode = Reader.GetValue(Reader.GetOrdinal("SalesmanCode"))
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed before the error is rewrapped with this class's table name.
			Reader.Close()
			Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
		Catch e As Exception
			' Any other error closes the reader and rethrows the original exception.
			Reader.Close()
			Throw e
		End Try
	End Sub
#End Region

End Class


#End Region
#Region "AuditLog Item"
''' <summary>
''' Abstract wrapper for one AuditLog row, with a user name, a module id, login and logout dates, a
''' system name and a status value.
''' </summary>
<Serializable()>
Public MustInherit Class GenericAuditLog
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields. The two Date fields stay at Date's default until they are loaded or set, so
	''' a DBNull logout date cannot be told apart from one that was never read.
	''' </summary>
	Private m_UserName As String
	Private m_ModuleId As Integer
	Private m_LoginDate As Date
	Private m_LogoutDate As Date
	Private m_SystemName As String
	Private m_ClosedStatus As Integer
	''' <summary>
	''' Same guards as the other classes, but this one throws NoCurrentAuditLogException.
	''' </summary>
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_UserName
			Else
				Throw New NoCurrentAuditLogException

            End If
		End Get

        Set(ByVal Value As String)
            ' IsAffected is checked first, then ExpressionParams, and only then are the field and
            ' both change lists written.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else

                    Me.m_UserName = Value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Integer column stored and recorded exactly like AreaCode.
    ''' </summary>
    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModuleId
            Else : Throw New NoCurrentAuditLogException

            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                Else

                    Me.m_ModuleId = Value
                    Me.DirtyFields("ModuleId") = "ModuleId"
                    Me.AssignmentParams("@param_ModuleId") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Date column. The value goes into AssignmentParams unchanged, with no check against
    ''' LogoutDate.
    ''' </summary>
    Public Property LoginDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LoginDate
            Else : Throw New NoCurrentAuditLogException

            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LoginDate") Then
                    Throw New ExpressionFoundException("LoginDate")
                Else

                    Me.m_LoginDate = Value
                    Me.DirtyFields("LoginDate") = "LoginDate"
                    Me.AssignmentParams("@param_LoginDate") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Date column. Nothing here requires it to be later than LoginDate.
    ''' </summary>
    Public Property LogoutDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LogoutDate
            Else : Throw New NoCurrentAuditLogException

            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LogoutDate") Then
                    Throw New ExpressionFoundException("LogoutDate")
                Else

                    Me.m_LogoutDate = Value
                    Me.DirtyFields("LogoutDate") = "LogoutDate"
                    Me.AssignmentParams("@param_LogoutDate") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

    ''' <summary>
    ''' String column, stored as given.
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SystemName
            Else : Throw New NoCurrentAuditLogException

            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else

                    Me.m_SystemName = Value
                    Me.DirtyFields("SystemName") = "SystemName"
                    Me.AssignmentParams("@param_SystemName") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Integer column. This code gives no meaning to any particular value.
    ''' </summary>
    Public Property ClosedStatus() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ClosedStatus
            Else : Throw New NoCurrentAuditLogException

            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ClosedStatus") Then
                    Throw New ExpressionFoundException("ClosedStatus")
                Else

                    Me.m_ClosedStatus = Value
                    Me.DirtyFields("ClosedStatus") = "ClosedStatus"
                    Me.AssignmentParams("@param_ClosedStatus") = Value
                End If
            Else
                Throw New NoCurrentAuditLogException
            End If
        End Set

    End Property

#Region "Constructors"
	''' <summary>
	''' Table is set to "AuditLog" only after the base constructor returns.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "AuditLog"

    End Sub
	''' <summary>
	''' Passes the condition text and lock flag straight through. IsLockRequired is False unless the
	''' caller sets it.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "AuditLog"

    End Sub
#End Region


#Region "Fields Assignment"
	''' <summary>
	''' Copies the six AuditLog columns from the reader into the fields, bypassing the setters, so
	''' nothing is recorded as changed.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

		Try
			' Each column is located by name. A column that is absent throws
			' IndexOutOfRangeException, and a DBNull value is skipped.
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				Me.m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
				Me.m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LoginDate")) Then
				Me.m_LoginDate = Reader.GetValue(Reader.GetOrdinal("LoginDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LogoutDate")) Then
				Me.m_LogoutDate = Reader.GetValue(Reader.GetOrdinal("LogoutDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
				Me.m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ClosedStatus")) Then
				Me.m_ClosedStatus = Reader.GetValue(Reader.GetOrdinal("ClosedStatus"))
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed first, then the missing column is reported as an
			' ApplicationException naming the AuditLog table.
			Reader.Close()
			Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
		Catch e As Exception
			' Conversion errors and other failures also close the reader, then rethrow the
			' original exception.
			Reader.Close()
			Throw e
		End Try
	End Sub
#End Region

End Class


#End Region
