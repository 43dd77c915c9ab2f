' Maps one row of the ManufacturerTrans table onto a string code and seven Double amounts, and
' tracks which columns a caller has changed. Row data enters through SetFieldValuesToFieldMembers,
' while single-column changes go through the property setters into the inherited DirtyFields and
' AssignmentParams collections. SetProperties and GetProperties do the same work in bulk, keyed by
' column names that may contain spaces. SetProperties fills only the change-tracking collections.
' GetProperties reads the current values back through the public properties by reflection.
Imports Fennoren.ShopaidExceptions.DShopaidExceptions
Imports System.Data.OleDb
Imports System.Collections
Imports System.Data
Imports System.Reflection
<Serializable()> Public MustInherit Class GenericManufacturerTrans
  Inherits GenericWrapper

  ''' <summary>
  ''' Fields stay at their defaults (Nothing or 0.0) until they are assigned or a non-null column is
  ''' read into them.
  ''' </summary>
  Private m_Manufacturercode As String
  Private m_Salevaluetoday As Double
  Private m_Salevaluepreviousday As Double
  Private m_Salevaluepreviousmonth As Double
  Private m_Taxcollectedtoday As Double
  Private m_Taxcollecteduptopreviousday As Double
  Private m_Taxcollecteduptopreviousmonth As Double
  Private m_Costofsale As Double

  ''' <summary>
  ''' Getters and setters throw NoCurrentManufacturerTransException when IsAffected is True. A
  ''' setter also refuses a column that already has an entry in ExpressionParams, so one column
  ''' never carries both an expression and a literal value.
  ''' </summary>
  Public Property Manufacturercode() As String
    Get
      If (Not IsAffected) Then
        Return m_Manufacturercode
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Manufacturercode")) Then
          Throw New ExpressionFoundException("Manufacturercode")
        Else
          m_Manufacturercode = Value
          ' The column name is used as both key and value, so a repeated set keeps a single dirty
          ' entry.
          Me.DirtyFields("Manufacturercode") = "Manufacturercode"
          Me.AssignmentParams.Item("@param_Manufacturercode") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Each amount property repeats this guard, field write, dirty mark and parameter write with its
  ''' own column name.
  ''' </summary>
  Public Property Salevaluetoday() As Double
    Get
      If (Not IsAffected) Then
        Return m_Salevaluetoday
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Salevaluetoday")) Then
          Throw New ExpressionFoundException("Salevaluetoday")
        Else
          m_Salevaluetoday = Value
          Me.DirtyFields("Salevaluetoday") = "Salevaluetoday"
          Me.AssignmentParams.Item("@param_Salevaluetoday") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Salevaluepreviousday() As Double
    Get
      If (Not IsAffected) Then
        Return m_Salevaluepreviousday
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Salevaluepreviousday")) Then
          Throw New ExpressionFoundException("Salevaluepreviousday")
        Else
          m_Salevaluepreviousday = Value
          Me.DirtyFields("Salevaluepreviousday") = "Salevaluepreviousday"
          Me.AssignmentParams.Item("@param_Salevaluepreviousday") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Salevaluepreviousmonth() As Double
    Get
      If (Not IsAffected) Then
        Return m_Salevaluepreviousmonth
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Salevaluepreviousmonth")) Then
          Throw New ExpressionFoundException("Salevaluepreviousmonth")
        Else
          m_Salevaluepreviousmonth = Value
          Me.DirtyFields("Salevaluepreviousmonth") = "Salevaluepreviousmonth"
          Me.AssignmentParams.Item("@param_Salevaluepreviousmonth") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Taxcollectedtoday() As Double
    Get
      If (Not IsAffected) Then
        Return m_Taxcollectedtoday
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Taxcollectedtoday")) Then
          Throw New ExpressionFoundException("Taxcollectedtoday")
        Else
          m_Taxcollectedtoday = Value
          Me.DirtyFields("Taxcollectedtoday") = "Taxcollectedtoday"
          Me.AssignmentParams.Item("@param_Taxcollectedtoday") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Taxcollecteduptopreviousday() As Double
    Get
      If (Not IsAffected) Then
        Return m_Taxcollecteduptopreviousday
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Taxcollecteduptopreviousday")) Then
          Throw New ExpressionFoundException("Taxcollecteduptopreviousday")
        Else
          m_Taxcollecteduptopreviousday = Value
          Me.DirtyFields("Taxcollecteduptopreviousday") = "Taxcollecteduptopreviousday"
          Me.AssignmentParams.Item("@param_Taxcollecteduptopreviousday") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Taxcollecteduptopreviousmonth() As Double
    Get
      If (Not IsAffected) Then
        Return m_Taxcollecteduptopreviousmonth
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Taxcollecteduptopreviousmonth")) Then
          Throw New ExpressionFoundException("Taxcollecteduptopreviousmonth")
        Else
          m_Taxcollecteduptopreviousmonth = Value
          Me.DirtyFields("Taxcollecteduptopreviousmonth") = "Taxcollecteduptopreviousmonth"
          Me.AssignmentParams.Item("@param_Taxcollecteduptopreviousmonth") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  Public Property Costofsale() As Double
    Get
      If (Not IsAffected) Then
        Return m_Costofsale
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Get
    Set(ByVal Value As Double)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Costofsale")) Then
          Throw New ExpressionFoundException("Costofsale")
        Else
          m_Costofsale = Value
          Me.DirtyFields("Costofsale") = "Costofsale"
          Me.AssignmentParams.Item("@param_Costofsale") = Value
        End If
      Else
        Throw New NoCurrentManufacturerTransException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Table is set after the base constructor finishes, and it is the name used in the missing-field
  ''' error raised below.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "ManufacturerTrans"
  End Sub

  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "ManufacturerTrans"
  End Sub

  ''' <summary>
  ''' A DBNull column is skipped rather than zeroed, so a null Costofsale keeps the field's earlier
  ''' value.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then
        m_Manufacturercode = CType(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluetoday")) Then
        ' CType converts numeric column types to Double, so a decimal 12.50 becomes 12.5.
        m_Salevaluetoday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluetoday")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousday")) Then
        m_Salevaluepreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousday")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousmonth")) Then
        m_Salevaluepreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousmonth")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollectedtoday")) Then
        m_Taxcollectedtoday = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollectedtoday")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollecteduptopreviousday")) Then
        m_Taxcollecteduptopreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollecteduptopreviousday")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollecteduptopreviousmonth")) Then
        m_Taxcollecteduptopreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollecteduptopreviousmonth")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then
        m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
      End If
    Catch ex As IndexOutOfRangeException
      ' Closes the reader before rethrowing. A missing column, reported by GetOrdinal as
      ' IndexOutOfRangeException, is turned into an ApplicationException naming the field and this
      ' table.
      Reader.Close()
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
    Catch ex As Exception
      Reader.Close()
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Unlike the property setters, this method does not check IsAffected or ExpressionParams and
  ''' does not update the m_ fields. Afterwards the getters still return the old values until the
  ''' row is reloaded.
  ''' </summary>
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)
    Dim propertyColumn As String
    Try
      ' Each key is a column name that may contain spaces. For example, "Sale value today" is
      ' recorded as dirty field "Salevaluetoday".
      For Each propertyColumn In PropertyTable.Keys
        ' The dirty-field entry and the parameter name both have the key's spaces stripped.
        ' Concatenating empty strings leaves the name unchanged.
        Me.DirtyFields(Replace(propertyColumn.ToString, " ", "")) = String.Concat("", Replace(propertyColumn.ToString, " ", ""), "")
        ' Stores the value as given, with no type conversion, under the parameter
        ' "@param_Salevaluetoday" for that example key.
        Me.AssignmentParams("@param_" & Replace(propertyColumn.ToString, " ", "")) = PropertyTable.Item(propertyColumn)
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Fills each existing key of the caller's table with the current value of the property whose
  ''' name matches the key with its spaces removed. No keys are added or dropped.
  ''' </summary>
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)
    Dim propertyColumn As String
    Dim propertyInfo As PropertyInfo
    Dim typeInfo As Type
    Dim _Props As New Hashtable
    Try
      typeInfo = Me.GetType
      ' Copies the keys to a separate table first. Assigning to PropertyTable.Item while
      ' enumerating PropertyTable.Keys would invalidate the enumerator.
      For Each propertyColumn In PropertyTable.Keys
        _Props.Add(propertyColumn, PropertyTable.Item(propertyColumn))
      Next
      For Each propertyColumn In _Props.Keys
        ' GetProperty is case-sensitive by default, so "cost of sale" finds no property, while
        ' "Cost of sale" finds Costofsale.
        propertyInfo = typeInfo.GetProperty(Replace(propertyColumn, " ", ""))
        ' The value comes through the property getter, so the IsAffected check still applies and a
        ' failure there surfaces through the reflection call. The original key, spaces included,
        ' is what gets updated.
        PropertyTable.Item(propertyColumn) = propertyInfo.GetValue(Me, Nothing)
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

End Class
