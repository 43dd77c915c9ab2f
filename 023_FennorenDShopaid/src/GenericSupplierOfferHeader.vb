<Serializable()> Public MustInherit Class GenericSupplierOfferHeader
  Inherits GenericWrapper

#Region " Field Declarations "
  ''' <summary>
  ''' Each field mirrors the column of the same name and keeps its type default (0, Nothing, the
  ''' minimum Date or False) until a setter or SetFieldValuesToFieldMembers writes it; being
  ''' private, nothing outside this class can change it directly.
  ''' </summary>
  Dim m_OfferId As Integer
  Dim m_SupplierCode As String
  Dim m_ProductCode As Integer
  Dim m_ValidFrom As Date
  Dim m_ValidTo As Date
  Dim m_isActive As Boolean
  Dim m_CreationDate As Date
  Dim m_CreatedbyUser As String
  Dim m_ModifiedDate As Date
  Dim m_ModifiedbyUser As String

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Connection-only form passes no condition to the base, so the fields start at their defaults
  ''' until a reader load or setter call fills them.
  ''' </summary>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, _
                    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "SupplierOfferHeader"
  End Sub

  ''' <summary>
  ''' Condition, transaction and IsLockRequired are forwarded unchanged; how the condition selects
  ''' rows and what the lock does are decided by GenericWrapper.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, _
                    ByVal Connection As System.Data.IDbConnection, _
                    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "SupplierOfferHeader"
  End Sub

#End Region

#Region " Public Properties "

  Public Property OfferId() As Integer
    Get
      ' The same IsAffected guard opens every getter and setter below, so no field can be read or
      ' written while it is set.
      If Not Me.IsAffected Then
        Return m_OfferId
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        ' A column already present in ExpressionParams cannot also take a plain value; the
        ' exception names the property that clashed.
        If ExpressionParams.ContainsKey("@param_OfferId") Then
          Throw New ExpressionFoundException("OfferId")
        Else
        
          m_OfferId = Value
          ' DirtyFields and AssignmentParams are written by key, so assigning twice keeps one
          ' entry holding the last value: setting OfferId to 5 then 7 leaves
          ' DirtyFields("OfferId") = "OfferId" once and AssignmentParams("@param_OfferId") = 7.
          DirtyFields("OfferId") = "OfferId"
          AssignmentParams("@param_OfferId") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property SupplierCode() As String
    Get
      If Not Me.IsAffected Then
        Return m_SupplierCode
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_SupplierCode") Then
          Throw New ExpressionFoundException("SupplierCode")
        Else
        
          ' A Nothing value is stored and recorded like any other string; no check rejects it
          ' here.
          m_SupplierCode = Value
          DirtyFields("SupplierCode") = "SupplierCode"
          AssignmentParams("@param_SupplierCode") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property ProductCode() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_ProductCode
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_ProductCode") Then
          Throw New ExpressionFoundException("ProductCode")
        Else
        
          m_ProductCode = Value
          DirtyFields("ProductCode") = "ProductCode"
          AssignmentParams("@param_ProductCode") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property ValidFrom() As Date
    Get
      If Not Me.IsAffected Then
        Return m_ValidFrom
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Date)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_ValidFrom") Then
          Throw New ExpressionFoundException("ValidFrom")
        Else
        
          ' ValidFrom and ValidTo are set independently, and nothing in this class checks that
          ' ValidFrom comes before ValidTo.
          m_ValidFrom = Value
          DirtyFields("ValidFrom") = "ValidFrom"
          AssignmentParams("@param_ValidFrom") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property ValidTo() As Date
    Get
      If Not Me.IsAffected Then
        Return m_ValidTo
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Date)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_ValidTo") Then
          Throw New ExpressionFoundException("ValidTo")
        Else
        
          m_ValidTo = Value
          DirtyFields("ValidTo") = "ValidTo"
          AssignmentParams("@param_ValidTo") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  ''' <summary>
  ''' The lower-case name matches the column name used by the reader and the keys written to
  ''' DirtyFields and AssignmentParams, so all three must change together.
  ''' </summary>
  Public Property isActive() As Boolean
    Get
      If Not Me.IsAffected Then
        Return m_isActive
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_isActive") Then
          Throw New ExpressionFoundException("isActive")
        Else
        
          m_isActive = Value
          DirtyFields("isActive") = "isActive"
          AssignmentParams("@param_isActive") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property CreationDate() As Date
    Get
      If Not Me.IsAffected Then
        Return m_CreationDate
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Date)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_CreationDate") Then
          Throw New ExpressionFoundException("CreationDate")
        Else
        
          ' Audit values such as this one are not filled in automatically by this class; a caller
          ' must assign them or load them from the reader.
          m_CreationDate = Value
          DirtyFields("CreationDate") = "CreationDate"
          AssignmentParams("@param_CreationDate") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property CreatedbyUser() As String
    Get
      If Not Me.IsAffected Then
        Return m_CreatedbyUser
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
          Throw New ExpressionFoundException("CreatedbyUser")
        Else
        
          m_CreatedbyUser = Value
          DirtyFields("CreatedbyUser") = "CreatedbyUser"
          AssignmentParams("@param_CreatedbyUser") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property ModifiedDate() As Date
    Get
      If Not Me.IsAffected Then
        Return m_ModifiedDate
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As Date)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
          Throw New ExpressionFoundException("ModifiedDate")
        Else
        
          m_ModifiedDate = Value
          DirtyFields("ModifiedDate") = "ModifiedDate"
          AssignmentParams("@param_ModifiedDate") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property

  Public Property ModifiedbyUser() As String
    Get
      If Not Me.IsAffected Then
        Return m_ModifiedbyUser
      Else
        Throw New NoCurrentSupplierOfferHeaderException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
          Throw New ExpressionFoundException("ModifiedbyUser")
        Else
        
          m_ModifiedbyUser = Value
          DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
          AssignmentParams("@param_ModifiedbyUser") = Value
        End If
       Else
         Throw New NoCurrentSupplierOfferHeaderException()
       End If
    End Set
  End Property



#End Region

#Region " Protected Methods "

  ''' <summary>
  ''' The reader must already be positioned on a row. A null column leaves its field untouched, so
  ''' reloading the same object keeps the old value where the new row holds null.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try
      ' GetOrdinal is looked up by column name, so column order in the query does not matter, but
      ' each of the ten names must be present.
      If Not Reader.IsDBNull(Reader.GetOrdinal("OfferId")) Then
        ' GetValue returns Object, which is converted implicitly to the field's type; a column
        ' whose value cannot convert throws, and the general Catch below handles that.
        m_OfferId = Reader.GetValue(Reader.GetOrdinal("OfferId"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
        m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
        m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ValidFrom")) Then
        m_ValidFrom = Reader.GetValue(Reader.GetOrdinal("ValidFrom"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ValidTo")) Then
        m_ValidTo = Reader.GetValue(Reader.GetOrdinal("ValidTo"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
        m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
        m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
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
    Catch Ex As IndexOutOfRangeException
      ' Both Catch blocks close the reader before throwing, so a caller that sees an exception
      ' from this method receives a closed reader.
      Reader.Close()
      Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
    Catch Ex As Exception
      ' Any other failure, such as a failed conversion, is passed on unchanged after the reader is
      ' closed.
      Reader.Close()
      Throw Ex
    End Try

  End Sub

#End Region

End Class
