' Maps rows of the PlanDetails and PlanHeader tables onto two abstract wrapper classes built on
' GenericWrapper. Each constructor runs the base constructor first and then sets Table. Reading a
' row goes through SetFieldValuesToFieldMembers, which copies non-null columns into private
' members. The typed property setters record each change in DirtyFields and in AssignmentParams
' under "@param_" plus the field name. SetProperties fills the same two collections from a
' Hashtable without touching the members, and GetProperties reads values back by reflection. Every
' getter and setter throws while IsAffected is true.
Imports System.Data.OleDb
Imports System.Reflection
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data

''' <summary>
''' Abstract base for a PlanDetails row. It holds five columns in private members, and each is
''' exposed through a property that guards on IsAffected and logs assignments into the base class
''' collections.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPlanDetails
  Inherits Fennoren.GenericWrapper

#Region " Field Declarations "
  ''' <summary>
  ''' Backing values for the columns of the same names. They change only through the property
  ''' setters or SetFieldValuesToFieldMembers, never through SetProperties.
  ''' </summary>
  Private m_ID As Integer
  Private m_PlanCode As Integer
  Private m_OutputProductCode As Integer
  Private m_OutputQuantity As Double
  Private m_RecipeCode As Integer
#End Region

#Region " Constructors "
  ''' <summary>
  ''' Builds a wrapper over the given connection and optional transaction. Table is assigned after
  ''' MyBase.New returns, so any work inside the base constructor runs before this class names its
  ''' table.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)

    Me.Table = "PlanDetails"

  End Sub

  ''' <summary>
  ''' Passes the condition and lock flag unchanged to the base constructor, then sets Table to
  ''' "PlanDetails". Whatever the base does with Condition happens before that assignment.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)

    Me.Table = "PlanDetails"

  End Sub
#End Region

#Region " Public Properties "

  ''' <summary>
  ''' Pattern shared by every property in both classes: the getter returns the cached member unless
  ''' IsAffected is true, in which case it throws, and the setter throws the same exception in that
  ''' state.
  ''' </summary>
  Public Property ID() As Integer
    Get

      If Not Me.IsAffected Then
        Return Me.m_ID
      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Get
    Set(ByVal Value As Integer)

      If Not Me.IsAffected Then

        ' A field already registered in ExpressionParams under the same parameter name cannot also
        ' get a plain value. The check runs before anything is changed, so a rejected assignment
        ' leaves the member and both collections as they were.
        If ExpressionParams.ContainsKey("@param_ID") Then
          Throw New ExpressionFoundException("ID")
        End If

        Me.m_ID = Value
        ' DirtyFields is keyed by the bare field name and AssignmentParams by "@param_" plus that
        ' name. These are the same keys SetProperties produces for a key without spaces, so both
        ' routes write the same entries.
        Me.DirtyFields("ID") = "ID"
        Me.AssignmentParams("@param_ID") = Value

      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Set
  End Property

  Public Property PlanCode() As Integer
    Get

      If Not Me.IsAffected Then
        Return Me.m_PlanCode
      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Get
    Set(ByVal Value As Integer)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_PlanCode") Then
          Throw New ExpressionFoundException("PlanCode")
        End If

        Me.m_PlanCode = Value
        Me.DirtyFields("PlanCode") = "PlanCode"
        Me.AssignmentParams("@param_PlanCode") = Value

      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Set
  End Property

  Public Property OutputProductCode() As Integer
    Get

      If Not Me.IsAffected Then
        Return Me.m_OutputProductCode
      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Get
    Set(ByVal Value As Integer)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_OutputProductCode") Then
          Throw New ExpressionFoundException("OutputProductCode")
        End If

        Me.m_OutputProductCode = Value
        Me.DirtyFields("OutputProductCode") = "OutputProductCode"
        Me.AssignmentParams("@param_OutputProductCode") = Value

      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Set
  End Property

  Public Property OutputQuantity() As Double
    Get

      If Not Me.IsAffected Then
        Return Me.m_OutputQuantity
      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Get
    Set(ByVal Value As Double)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_OutputQuantity") Then
          Throw New ExpressionFoundException("OutputQuantity")
        End If

        Me.m_OutputQuantity = Value
        Me.DirtyFields("OutputQuantity") = "OutputQuantity"
        Me.AssignmentParams("@param_OutputQuantity") = Value

      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Set
  End Property

  Public Property RecipeCode() As Integer
    Get

      If Not Me.IsAffected Then
        Return Me.m_RecipeCode
      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Get
    Set(ByVal Value As Integer)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_RecipeCode") Then
          Throw New ExpressionFoundException("RecipeCode")
        End If

        Me.m_RecipeCode = Value
        Me.DirtyFields("RecipeCode") = "RecipeCode"
        Me.AssignmentParams("@param_RecipeCode") = Value

      Else
        Throw New NoCurrentPlanDetailsException
      End If

    End Set
  End Property

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Copies the current row of Reader into the private members, column by column by name. It never
  ''' calls Read, so the reader must already be on a row. A DBNull column is skipped and its member
  ''' keeps its prior value, e.g. 0 for a fresh RecipeCode. Nothing is added to DirtyFields or
  ''' AssignmentParams, so a loaded row is not marked as changed.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    Try

      ' GetOrdinal is looked up twice per column, once for the null test and once for the value.
      ' An absent column name raises IndexOutOfRangeException here.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
        Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PlanCode")) Then
        Me.m_PlanCode = Reader.GetValue(Reader.GetOrdinal("PlanCode"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OutputProductCode")) Then
        Me.m_OutputProductCode = Reader.GetValue(Reader.GetOrdinal("OutputProductCode"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OutputQuantity")) Then
        Me.m_OutputQuantity = Reader.GetValue(Reader.GetOrdinal("OutputQuantity"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("RecipeCode")) Then
        Me.m_RecipeCode = Reader.GetValue(Reader.GetOrdinal("RecipeCode"))
      End If

    Catch ex As IndexOutOfRangeException

      ' The reader is closed on each failure path before the exception leaves. On success it is
      ' left open for the caller.
      Reader.Close()

      ' Turns a missing column into an ApplicationException that names the table, with ex.Message
      ' inserted where the field name would go.
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)

    Catch ex As Exception

      ' Any other failure, such as a value that cannot be converted to the member's type, also
      ' closes the reader and is rethrown.
      Reader.Close()
      Throw ex

    End Try

  End Sub

  '-------------------------------------------------------
  'Routine to set the field values from the parameter 
  'PropertyTable
  'Parameters: PropertyTable
  '-------------------------------------------------------
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)

    Try

      Dim key As String

      ' An empty table leaves both collections untouched. Values are stored as given, with no type
      ' check against the matching property.
      For Each key In PropertyTable.Keys

        ' Unlike the property setters, this skips the IsAffected and ExpressionParams checks and
        ' leaves the m_ members alone, so getters keep returning the loaded values. Any key is
        ' accepted. The DirtyFields entry and the parameter name both drop spaces: "Output
        ' Quantity" gives DirtyFields("OutputQuantity") and "@param_OutputQuantity".
        Me.DirtyFields(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "") & ""
        Me.AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)


      Next

    Catch ex As Exception
      Throw ex

    End Try

  End Sub

  '-------------------------------------------------------
  'Routine to fill the parameter PropertyTable
  'with the field values
  'Parameters: PropertyTable
  '-------------------------------------------------------
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)

    Try

      ' Properties are resolved on the runtime type, so a derived class's own public properties
      ' can also be read by name here.
      Dim [ctype] As Type = Me.GetType
      Dim key As String
      Dim pi As PropertyInfo
      Dim localHT As New Hashtable

      ' The keys are copied into localHT first because PropertyTable is written inside the second
      ' loop. Changing a Hashtable while enumerating its own Keys invalidates the enumerator.
      For Each key In PropertyTable.Keys
        localHT.Add(key, PropertyTable(key))
      Next

      For Each key In localHT.Keys

        ' Spaces are removed before the lookup, matching SetProperties. A key "Output Quantity"
        ' finds the OutputQuantity property, and the original key, with its space, is the one that
        ' receives the value. GetProperty is case-sensitive, so "outputquantity" is not found.
        pi = [ctype].GetProperty(Replace(key, " ", ""))

        If Not pi Is Nothing Then
          ' Calls the getter, so while IsAffected is true the getter's
          ' NoCurrentPlanDetailsException comes back wrapped in a TargetInvocationException
          ' instead of a value.
          PropertyTable(key) = pi.GetValue(Me, Nothing)
        Else
          ' An unknown key stops the loop. Entries already processed keep their new values, and
          ' the rest keep what the caller passed in.
          Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type " & "PlanDetails", Replace(key, " ", ""), "PlanDetails")
        End If

      Next

    Catch ex As Exception
      Throw ex
    End Try

  End Sub
#End Region

End Class

''' <summary>
''' Abstract base for a PlanHeader row. It holds eight columns, including two dates, two user
''' strings and a Boolean flag, and follows the same member, property and load pattern as
''' GenericPlanDetails.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPlanHeader
  Inherits Fennoren.GenericWrapper

#Region " Field Declarations "
  ''' <summary>
  ''' Filled from the reader or the setters. Strings stay Nothing and dates stay at Date's default
  ''' value until a non-null column or an assignment supplies one.
  ''' </summary>
  Private m_PlanCode As Integer
  Private m_PlanDescription As String
  Private m_Remarks As String
  Private m_CreationDate As Date
  Private m_ModifiedDate As Date
  Private m_CreatedbyUser As String
  Private m_ModifiedbyUser As String
  Private m_isactive As Boolean
#End Region

#Region " Constructors "
  ''' <summary>
  ''' Same construction order as the details class, with Table set to "PlanHeader" after the base
  ''' constructor returns.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)

    Me.Table = "PlanHeader"

  End Sub

  ''' <summary>
  ''' Condition and IsLockRequired go unchanged to the base constructor; this class only names the
  ''' table.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)

    Me.Table = "PlanHeader"

  End Sub
#End Region

#Region " Public Properties "

  Public Property PlanCode() As Integer
    Get

      If Not Me.IsAffected Then
        Return Me.m_PlanCode
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As Integer)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_PlanCode") Then
          Throw New ExpressionFoundException("PlanCode")
        End If

        Me.m_PlanCode = Value
        Me.DirtyFields("PlanCode") = "PlanCode"
        Me.AssignmentParams("@param_PlanCode") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property PlanDescription() As String
    Get

      If Not Me.IsAffected Then
        Return Me.m_PlanDescription
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As String)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_PlanDescription") Then
          Throw New ExpressionFoundException("PlanDescription")
        End If

        Me.m_PlanDescription = Value
        Me.DirtyFields("PlanDescription") = "PlanDescription"
        Me.AssignmentParams("@param_PlanDescription") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property Remarks() As String
    Get

      If Not Me.IsAffected Then
        Return Me.m_Remarks
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As String)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_Remarks") Then
          Throw New ExpressionFoundException("Remarks")
        End If

        Me.m_Remarks = Value
        Me.DirtyFields("Remarks") = "Remarks"
        Me.AssignmentParams("@param_Remarks") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  ''' <summary>
  ''' No setter fills in dates or user names by itself. CreationDate, ModifiedDate and the two user
  ''' fields change only when assigned or loaded.
  ''' </summary>
  Public Property CreationDate() As Date
    Get

      If Not Me.IsAffected Then
        Return Me.m_CreationDate
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As Date)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_CreationDate") Then
          Throw New ExpressionFoundException("CreationDate")
        End If

        Me.m_CreationDate = Value
        Me.DirtyFields("CreationDate") = "CreationDate"
        Me.AssignmentParams("@param_CreationDate") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property ModifiedDate() As Date
    Get

      If Not Me.IsAffected Then
        Return Me.m_ModifiedDate
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As Date)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
          Throw New ExpressionFoundException("ModifiedDate")
        End If

        Me.m_ModifiedDate = Value
        Me.DirtyFields("ModifiedDate") = "ModifiedDate"
        Me.AssignmentParams("@param_ModifiedDate") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property CreatedbyUser() As String
    Get

      If Not Me.IsAffected Then
        Return Me.m_CreatedbyUser
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As String)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
          Throw New ExpressionFoundException("CreatedbyUser")
        End If

        Me.m_CreatedbyUser = Value
        Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
        Me.AssignmentParams("@param_CreatedbyUser") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property ModifiedbyUser() As String
    Get

      If Not Me.IsAffected Then
        Return Me.m_ModifiedbyUser
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As String)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
          Throw New ExpressionFoundException("ModifiedbyUser")
        End If

        Me.m_ModifiedbyUser = Value
        Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
        Me.AssignmentParams("@param_ModifiedbyUser") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

  Public Property isactive() As Boolean
    Get

      If Not Me.IsAffected Then
        Return Me.m_isactive
      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Get
    Set(ByVal Value As Boolean)

      If Not Me.IsAffected Then

        If ExpressionParams.ContainsKey("@param_isactive") Then
          Throw New ExpressionFoundException("isactive")
        End If

        Me.m_isactive = Value
        Me.DirtyFields("isactive") = "isactive"
        Me.AssignmentParams("@param_isactive") = Value

      Else
        Throw New NoCurrentPlanHeaderException
      End If

    End Set
  End Property

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Same loading rules as the details class: it reads the current row without advancing, skips
  ''' DBNull columns and marks nothing dirty.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    Try

      If Not Reader.IsDBNull(Reader.GetOrdinal("PlanCode")) Then
        Me.m_PlanCode = Reader.GetValue(Reader.GetOrdinal("PlanCode"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PlanDescription")) Then
        Me.m_PlanDescription = Reader.GetValue(Reader.GetOrdinal("PlanDescription"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
        Me.m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
        Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
        Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
        Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
        Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
      End If

      ' A non-null isactive value is converted to Boolean on assignment, so a numeric column gives
      ' True for any nonzero value. A null leaves the flag False on a new object.
      If Not Reader.IsDBNull(Reader.GetOrdinal("isactive")) Then
        Me.m_isactive = Reader.GetValue(Reader.GetOrdinal("isactive"))
      End If

    Catch ex As IndexOutOfRangeException

      ' As in the details class, the reader is closed before either exception is raised.
      Reader.Close()

      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)

    Catch ex As Exception

      Reader.Close()
      Throw ex

    End Try

  End Sub

  '-------------------------------------------------------
  'Routine to set the field values from the parameter 
  'PropertyTable
  'Parameters: PropertyTable
  '-------------------------------------------------------
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)

    Try

      Dim key As String

      ' Values are stored uncast, so a String passed for PlanCode reaches AssignmentParams as a
      ' String.
      For Each key In PropertyTable.Keys

        ' This bypasses the setters' IsAffected and ExpressionParams checks and leaves the m_
        ' members unchanged. Any key is accepted, and "Plan Description" gives
        ' DirtyFields("PlanDescription") and "@param_PlanDescription".
        Me.DirtyFields(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "") & ""
        Me.AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)


      Next

    Catch ex As Exception
      Throw ex

    End Try

  End Sub

  '-------------------------------------------------------
  'Routine to fill the parameter PropertyTable
  'with the field values
  'Parameters: PropertyTable
  '-------------------------------------------------------
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)

    Try

      Dim [ctype] As Type = Me.GetType
      Dim key As String
      Dim pi As PropertyInfo
      Dim localHT As New Hashtable

      ' Snapshot of the caller's keys, so the table can be written during the second loop without
      ' breaking enumeration. The keys cannot repeat because they come from an existing Hashtable.
      For Each key In PropertyTable.Keys
        localHT.Add(key, PropertyTable(key))
      Next

      For Each key In localHT.Keys

        pi = [ctype].GetProperty(Replace(key, " ", ""))

        If Not pi Is Nothing Then
          PropertyTable(key) = pi.GetValue(Me, Nothing)
        Else
          ' The message and type name say "PlanHeader" even when the runtime type is a subclass,
          ' and processing stops at the first unknown key.
          Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type " & "PlanHeader", Replace(key, " ", ""), "PlanHeader")
        End If

      Next

    Catch ex As Exception
      Throw ex
    End Try

  End Sub
#End Region

End Class
