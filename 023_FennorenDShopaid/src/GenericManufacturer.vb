<Serializable()> _
Public MustInherit Class GenericManufacturer
    Inherits GenericWrapper

#Region "Private Field Members"

    ''' <summary>
    ''' Backing store for Manufacturercode. Each field below is filled only by
    ''' SetFieldValuesToFieldMembers or by its own property setter, so a String field stays Nothing
    ''' until one of them runs.
    ''' </summary>
    Private m_Manufacturercode As String
    Private m_Manufacturername As String
    Private m_Abbreviation As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    ''' <summary>
    ''' Integer, so a row whose Citycode column is null leaves this at 0, or at whatever the
    ''' previous read or set stored.
    ''' </summary>
    Private m_Citycode As Integer
    ''' <summary>
    ''' String, while the contact and agency State fields below are Integer, so values cannot be
    ''' copied between them without conversion.
    ''' </summary>
    Private m_State As String
    Private m_Pincode As String
    Private m_Contactperson1 As String
    Private m_Phone As String
    Private m_Fax As String
    Private m_Email As String
    ''' <summary>
    ''' DateTime is a value type, so before any load or set this holds DateTime.MinValue rather than
    ''' Nothing.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Starts as False, and a null isActive column does not reset it.
    ''' </summary>
    Private m_isActive As Boolean
    Private m_Contactperson2 As String
    Private m_CstNo As String
    Private m_TinNo As String
    Private m_OldCode As String
    Private m_PrintFormat As String
    Private m_Tngstnumber As String
    Private m_Contactperson1Address1 As String
    Private m_Contactperson1Address2 As String
    Private m_Contactperson1Address3 As String
    Private m_Contactperson1Citycode As Integer
    ''' <summary>
    ''' Integer, unlike m_State. The reader fills it with CInt, so a text column holding "7"
    ''' converts to 7, while non-numeric text throws InvalidCastException.
    ''' </summary>
    Private m_Contactperson1State As Integer
    Private m_Contactperson1Pincode As String
    Private m_Contactperson2Address1 As String
    Private m_Contactperson2Address2 As String
    Private m_Contactperson2Address3 As String
    Private m_Contactperson2Citycode As Integer
    Private m_Contactperson2State As Integer
    Private m_Contactperson2Pincode As String
    ''' <summary>
    ''' First of the two agency groups. Each group has a name, three address lines, an Integer city
    ''' code, an Integer state and a String pin code, mirroring the two Contactperson groups above.
    ''' </summary>
    Private m_CFAgency1 As String
    Private m_CFAgency1Address1 As String
    Private m_CFAgency1Address2 As String
    Private m_CFAgency1Address3 As String
    Private m_CFAgency1Citycode As Integer
    Private m_CFAgency1State As Integer
    Private m_CFAgency1Pincode As String
    Private m_CFAgency2 As String
    Private m_CFAgency2Address1 As String
    Private m_CFAgency2Address2 As String
    Private m_CFAgency2Address3 As String
    Private m_CFAgency2Citycode As Integer
    Private m_CFAgency2State As Integer
    Private m_CFAgency2Pincode As String
    ''' <summary>
    ''' Read last by SetFieldValuesToFieldMembers. It stays 0 until a MasterId column value or a
    ''' setter call supplies one.
    ''' </summary>
    Private m_MasterId As Integer

#End Region

#Region "Public Properties"

    Public Property Manufacturercode() As String
        Get
            ' When IsAffected is true, control falls past this If to the Throw below, so the
            ' stored field is never returned in that state even though it still holds a value.
            If (Not IsAffected) Then
                Return m_Manufacturercode
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                ' Checked before any assignment. When an expression is already registered for this
                ' parameter, the field, DirtyFields and AssignmentParams are all left as they
                ' were, and ExpressionFoundException carries the property name.
                If (ExpressionParams.ContainsKey("@param_Manufacturercode")) Then
                    Throw New ExpressionFoundException("Manufacturercode")
                End If
                ' The field is updated before the two wrapper collections, and the dirty entry's
                ' value is simply the field name repeated as its own key.
                m_Manufacturercode = Value
                'Mark the Field as Dirty
                DirtyFields("Manufacturercode") = "Manufacturercode"
                'Add the Parameter
                AssignmentParams("@param_Manufacturercode") = Value
            Else
                ' Setting while IsAffected is true raises the same exception the getter uses, and
                ' nothing is recorded.
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    Public Property Manufacturername() As String
        Get
            If (Not IsAffected) Then
                Return m_Manufacturername
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Manufacturername")) Then
                    Throw New ExpressionFoundException("Manufacturername")
                End If
                m_Manufacturername = Value
                'Mark the Field as Dirty
                DirtyFields("Manufacturername") = "Manufacturername"
                'Add the Parameter
                AssignmentParams("@param_Manufacturername") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Abbreviation accepts any String, including an empty string or Nothing, and passes it
    ''' unchanged into AssignmentParams.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If (Not IsAffected) Then
                Return m_Abbreviation
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Abbreviation")) Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                'Mark the Field as Dirty
                DirtyFields("Abbreviation") = "Abbreviation"
                'Add the Parameter
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DirtyFields key matches the column name SetFieldValuesToFieldMembers reads, so a value
    ''' written here and a value loaded from the reader refer to the same Address1 name.
    ''' </summary>
    Public Property Address1() As String
        Get
            If (Not IsAffected) Then
                Return m_Address1
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address1")) Then
                    Throw New ExpressionFoundException("Address1")
                End If
                m_Address1 = Value
                'Mark the Field as Dirty
                DirtyFields("Address1") = "Address1"
                'Add the Parameter
                AssignmentParams("@param_Address1") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not compare with the current value, so assigning the same Address2 that was
    ''' loaded still marks the field dirty and adds a parameter.
    ''' </summary>
    Public Property Address2() As String
        Get
            If (Not IsAffected) Then
                Return m_Address2
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address2")) Then
                    Throw New ExpressionFoundException("Address2")
                End If
                m_Address2 = Value
                'Mark the Field as Dirty
                DirtyFields("Address2") = "Address2"
                'Add the Parameter
                AssignmentParams("@param_Address2") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until a set or a non-null Address3 column fills the field, because a null
    ''' column is skipped on load.
    ''' </summary>
    Public Property Address3() As String
        Get
            If (Not IsAffected) Then
                Return m_Address3
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address3")) Then
                    Throw New ExpressionFoundException("Address3")
                End If
                m_Address3 = Value
                'Mark the Field as Dirty
                DirtyFields("Address3") = "Address3"
                'Add the Parameter
                AssignmentParams("@param_Address3") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    Public Property Citycode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Citycode
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Citycode")) Then
                    Throw New ExpressionFoundException("Citycode")
                End If
                m_Citycode = Value
                'Mark the Field as Dirty
                DirtyFields("Citycode") = "Citycode"
                'Add the Parameter
                AssignmentParams("@param_Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' State is a String here, whereas Contactperson1State, Contactperson2State, CFAgency1State and
    ''' CFAgency2State are Integer, so code that copies between them must convert.
    ''' </summary>
    Public Property State() As String
        Get
            If (Not IsAffected) Then
                Return m_State
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_State")) Then
                    Throw New ExpressionFoundException("State")
                End If
                m_State = Value
                'Mark the Field as Dirty
                DirtyFields("State") = "State"
                'Add the Parameter
                AssignmentParams("@param_State") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, so a value assigned through this setter, such as "012345", keeps its
    ''' leading zero in both the field and the parameter.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If (Not IsAffected) Then
                Return m_Pincode
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Pincode")) Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                m_Pincode = Value
                'Mark the Field as Dirty
                DirtyFields("Pincode") = "Pincode"
                'Add the Parameter
                AssignmentParams("@param_Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contactperson1 is independent of the Contactperson1Address and related properties further
    ''' down. Setting the name marks only this one field dirty.
    ''' </summary>
    Public Property Contactperson1() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1
            End If
            Throw New NoCurrentManufacturerException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1")) Then
                    Throw New ExpressionFoundException("Contactperson1")
                End If
                m_Contactperson1 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1") = "Contactperson1"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1") = Value
            Else
                Throw New NoCurrentManufacturerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Throw (New ...) with parentheses, used from here on, behaves the same as the unparenthesised
    ''' Throw in the properties above.
    ''' </summary>
    Public Property Phone() As String
        Get
            If (Not IsAffected) Then
                Return m_Phone
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Phone")) Then
                    Throw (New ExpressionFoundException("Phone"))
                End If
                m_Phone = Value
                'Mark the Field as Dirty
                DirtyFields("Phone") = "Phone"
                'Add the Parameter
                AssignmentParams("@param_Phone") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' No format check is applied to Fax; any String, including Nothing, is stored and queued.
    ''' </summary>
    Public Property Fax() As String
        Get
            If (Not IsAffected) Then
                Return m_Fax
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Fax")) Then
                    Throw (New ExpressionFoundException("Fax"))
                End If
                m_Fax = Value
                'Mark the Field as Dirty
                DirtyFields("Fax") = "Fax"
                'Add the Parameter
                AssignmentParams("@param_Fax") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Email is stored as given without validation. The guard and the order of dirty-marking are
    ''' the same as for Phone and Fax.
    ''' </summary>
    Public Property Email() As String
        Get
            If (Not IsAffected) Then
                Return m_Email
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Email")) Then
                    Throw (New ExpressionFoundException("Email"))
                End If
                m_Email = Value
                'Mark the Field as Dirty
                DirtyFields("Email") = "Email"
                'Add the Parameter
                AssignmentParams("@param_Email") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime value: an unset or null-loaded CreationDate reads as DateTime.MinValue. A set value
    ''' goes into AssignmentParams as a boxed DateTime rather than as formatted text.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not IsAffected) Then
                Return m_CreationDate
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As DateTime)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw (New ExpressionFoundException("CreationDate"))
                End If
                m_CreationDate = Value
                'Mark the Field as Dirty
                DirtyFields("CreationDate") = "CreationDate"
                'Add the Parameter
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class updates ModifiedDate when other properties change; it becomes dirty
    ''' only when this setter is called.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not IsAffected) Then
                Return m_ModifiedDate
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As DateTime)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw (New ExpressionFoundException("ModifiedDate"))
                End If
                m_ModifiedDate = Value
                'Mark the Field as Dirty
                DirtyFields("ModifiedDate") = "ModifiedDate"
                'Add the Parameter
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loaded with CStr, so a non-text column value such as 15 arrives as "15".
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If (Not IsAffected) Then
                Return m_CreatedbyUser
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw (New ExpressionFoundException("CreatedbyUser"))
                End If
                m_CreatedbyUser = Value
                'Mark the Field as Dirty
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                'Add the Parameter
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifiedbyUser, like ModifiedDate, is set only by explicit calls; the class does not pair
    ''' the two.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If (Not IsAffected) Then
                Return m_ModifiedbyUser
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw (New ExpressionFoundException("ModifiedbyUser"))
                End If
                m_ModifiedbyUser = Value
                'Mark the Field as Dirty
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                'Add the Parameter
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean property that starts as False. On load, CBool turns a numeric column into False for
    ''' 0 and True for any other number.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_isActive
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Boolean)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_isActive")) Then
                    Throw (New ExpressionFoundException("isActive"))
                End If
                m_isActive = Value
                'Mark the Field as Dirty
                DirtyFields("isActive") = "isActive"
                'Add the Parameter
                AssignmentParams("@param_isActive") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second contact name. Its address group, Contactperson2Address1 through
    ''' Contactperson2Pincode, is made of separate properties, each with its own dirty key.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2")) Then
                    Throw (New ExpressionFoundException("Contactperson2"))
                End If
                m_Contactperson2 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2") = "Contactperson2"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    Public Property CstNo() As String
        Get
            If (Not IsAffected) Then
                Return m_CstNo
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CstNo")) Then
                    Throw (New ExpressionFoundException("CstNo"))
                End If
                m_CstNo = Value
                'Mark the Field as Dirty
                DirtyFields("CstNo") = "CstNo"
                'Add the Parameter
                AssignmentParams("@param_CstNo") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    Public Property TinNo() As String
        Get
            If (Not IsAffected) Then
                Return m_TinNo
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TinNo")) Then
                    Throw (New ExpressionFoundException("TinNo"))
                End If
                m_TinNo = Value
                'Mark the Field as Dirty
                DirtyFields("TinNo") = "TinNo"
                'Add the Parameter
                AssignmentParams("@param_TinNo") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' OldCode is loaded and queued like the other strings. Because the setter never reads the
    ''' previous value, the old m_OldCode is simply overwritten.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If (Not IsAffected) Then
                Return m_OldCode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OldCode")) Then
                    Throw (New ExpressionFoundException("OldCode"))
                End If
                m_OldCode = Value
                'Mark the Field as Dirty
                DirtyFields("OldCode") = "OldCode"
                'Add the Parameter
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintFormat is only stored and queued here; no code in this class reads it to format
    ''' anything.
    ''' </summary>
    Public Property PrintFormat() As String
        Get
            If (Not IsAffected) Then
                Return m_PrintFormat
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PrintFormat")) Then
                    Throw (New ExpressionFoundException("PrintFormat"))
                End If
                m_PrintFormat = Value
                'Mark the Field as Dirty
                DirtyFields("PrintFormat") = "PrintFormat"
                'Add the Parameter
                AssignmentParams("@param_PrintFormat") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties finds this by its exact name after removing spaces, so a Hashtable key of
    ''' "Tngstnumber" or "Tngst number" resolves here.
    ''' </summary>
    Public Property Tngstnumber() As String
        Get
            If (Not IsAffected) Then
                Return m_Tngstnumber
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Tngstnumber")) Then
                    Throw (New ExpressionFoundException("Tngstnumber"))
                End If
                m_Tngstnumber = Value
                'Mark the Field as Dirty
                DirtyFields("Tngstnumber") = "Tngstnumber"
                'Add the Parameter
                AssignmentParams("@param_Tngstnumber") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' First address line of Contactperson1. GetProperties also accepts the key with spaces, so
    ''' "Contactperson1 Address1" resolves to this property.
    ''' </summary>
    Public Property Contactperson1Address1() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1Address1
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1Address1")) Then
                    Throw (New ExpressionFoundException("Contactperson1Address1"))
                End If
                m_Contactperson1Address1 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1Address1") = "Contactperson1Address1"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1Address1") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contactperson1Address2 has no tie to Address2; each is a separate column with its own dirty
    ''' key.
    ''' </summary>
    Public Property Contactperson1Address2() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1Address2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1Address2")) Then
                    Throw (New ExpressionFoundException("Contactperson1Address2"))
                End If
                m_Contactperson1Address2 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1Address2") = "Contactperson1Address2"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1Address2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null column on load leaves the prior value, so reusing an instance for another row can
    ''' keep this line from the earlier row.
    ''' </summary>
    Public Property Contactperson1Address3() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1Address3
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1Address3")) Then
                    Throw (New ExpressionFoundException("Contactperson1Address3"))
                End If
                m_Contactperson1Address3 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1Address3") = "Contactperson1Address3"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1Address3") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer city code for Contactperson1. The reader fills it with CInt, which rounds a
    ''' fractional column value to even: 4.5 becomes 4 and 5.5 becomes 6.
    ''' </summary>
    Public Property Contactperson1Citycode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1Citycode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1Citycode")) Then
                    Throw (New ExpressionFoundException("Contactperson1Citycode"))
                End If
                m_Contactperson1Citycode = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1Citycode") = "Contactperson1Citycode"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1Citycode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    Public Property Contactperson1State() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1State
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1State")) Then
                    Throw (New ExpressionFoundException("Contactperson1State"))
                End If
                m_Contactperson1State = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1State") = "Contactperson1State"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1State") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' String pin code for Contactperson1. Unlike the Integer city code and state beside it, an
    ''' unloaded value is Nothing, not 0.
    ''' </summary>
    Public Property Contactperson1Pincode() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson1Pincode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson1Pincode")) Then
                    Throw (New ExpressionFoundException("Contactperson1Pincode"))
                End If
                m_Contactperson1Pincode = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson1Pincode") = "Contactperson1Pincode"
                'Add the Parameter
                AssignmentParams("@param_Contactperson1Pincode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contactperson2Address1 mirrors Contactperson1Address1; setting a property in one group never
    ''' marks the other group dirty.
    ''' </summary>
    Public Property Contactperson2Address1() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2Address1
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2Address1")) Then
                    Throw (New ExpressionFoundException("Contactperson2Address1"))
                End If
                m_Contactperson2Address1 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2Address1") = "Contactperson2Address1"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2Address1") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    Public Property Contactperson2Address2() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2Address2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2Address2")) Then
                    Throw (New ExpressionFoundException("Contactperson2Address2"))
                End If
                m_Contactperson2Address2 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2Address2") = "Contactperson2Address2"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2Address2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third address line of Contactperson2, stored and queued verbatim.
    ''' </summary>
    Public Property Contactperson2Address3() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2Address3
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2Address3")) Then
                    Throw (New ExpressionFoundException("Contactperson2Address3"))
                End If
                m_Contactperson2Address3 = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2Address3") = "Contactperson2Address3"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2Address3") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer city code. It reads 0 both when never set and when explicitly set to 0, so the
    ''' getter alone cannot tell the two apart, though only the set marks it dirty.
    ''' </summary>
    Public Property Contactperson2Citycode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2Citycode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2Citycode")) Then
                    Throw (New ExpressionFoundException("Contactperson2Citycode"))
                End If
                m_Contactperson2Citycode = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2Citycode") = "Contactperson2Citycode"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2Citycode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer state for Contactperson2, converted with CInt on load. A DBNull column is skipped
    ''' rather than converted, since CInt on DBNull would throw.
    ''' </summary>
    Public Property Contactperson2State() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2State
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2State")) Then
                    Throw (New ExpressionFoundException("Contactperson2State"))
                End If
                m_Contactperson2State = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2State") = "Contactperson2State"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2State") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' String pin code. A reader column of another type is converted with CStr on load.
    ''' </summary>
    Public Property Contactperson2Pincode() As String
        Get
            If (Not IsAffected) Then
                Return m_Contactperson2Pincode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Contactperson2Pincode")) Then
                    Throw (New ExpressionFoundException("Contactperson2Pincode"))
                End If
                m_Contactperson2Pincode = Value
                'Mark the Field as Dirty
                DirtyFields("Contactperson2Pincode") = "Contactperson2Pincode"
                'Add the Parameter
                AssignmentParams("@param_Contactperson2Pincode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' CFAgency1 is the name column of the first agency group; its address, city code, state and
    ''' pin code follow as separate properties.
    ''' </summary>
    Public Property CFAgency1() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1")) Then
                    Throw (New ExpressionFoundException("CFAgency1"))
                End If
                m_CFAgency1 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1") = "CFAgency1"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading CFAgency1Address1 while IsAffected is true throws instead of returning the cached
    ''' line.
    ''' </summary>
    Public Property CFAgency1Address1() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1Address1
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1Address1")) Then
                    Throw (New ExpressionFoundException("CFAgency1Address1"))
                End If
                m_CFAgency1Address1 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1Address1") = "CFAgency1Address1"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1Address1") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties reaches this through the key "CFAgency1Address2" or any spaced variant such as
    ''' "CFAgency1 Address2".
    ''' </summary>
    Public Property CFAgency1Address2() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1Address2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1Address2")) Then
                    Throw (New ExpressionFoundException("CFAgency1Address2"))
                End If
                m_CFAgency1Address2 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1Address2") = "CFAgency1Address2"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1Address2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third line for CFAgency1. A repeated set overwrites m_CFAgency1Address3 and assigns the same
    ''' DirtyFields and AssignmentParams keys again.
    ''' </summary>
    Public Property CFAgency1Address3() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1Address3
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1Address3")) Then
                    Throw (New ExpressionFoundException("CFAgency1Address3"))
                End If
                m_CFAgency1Address3 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1Address3") = "CFAgency1Address3"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1Address3") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer city code for the first agency. Nothing cannot be stored as a distinct value,
    ''' because VB converts Nothing to 0 for an Integer.
    ''' </summary>
    Public Property CFAgency1Citycode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1Citycode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1Citycode")) Then
                    Throw (New ExpressionFoundException("CFAgency1Citycode"))
                End If
                m_CFAgency1Citycode = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1Citycode") = "CFAgency1Citycode"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1Citycode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer state, loaded with CInt. A text column of "12" becomes 12, while text such as "TN"
    ''' raises InvalidCastException inside SetFieldValuesToFieldMembers, which then closes the
    ''' reader.
    ''' </summary>
    Public Property CFAgency1State() As Integer
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1State
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1State")) Then
                    Throw (New ExpressionFoundException("CFAgency1State"))
                End If
                m_CFAgency1State = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1State") = "CFAgency1State"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1State") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    Public Property CFAgency1Pincode() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency1Pincode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency1Pincode")) Then
                    Throw (New ExpressionFoundException("CFAgency1Pincode"))
                End If
                m_CFAgency1Pincode = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency1Pincode") = "CFAgency1Pincode"
                'Add the Parameter
                AssignmentParams("@param_CFAgency1Pincode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Name of the second agency, independent of CFAgency1 in every accessor.
    ''' </summary>
    Public Property CFAgency2() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2")) Then
                    Throw (New ExpressionFoundException("CFAgency2"))
                End If
                m_CFAgency2 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2") = "CFAgency2"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter records "CFAgency2Address1" as both key and value in DirtyFields.
    ''' </summary>
    Public Property CFAgency2Address1() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2Address1
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2Address1")) Then
                    Throw (New ExpressionFoundException("CFAgency2Address1"))
                End If
                m_CFAgency2Address1 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2Address1") = "CFAgency2Address1"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2Address1") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Middle address line for CFAgency2. Nothing passed in is stored and queued as Nothing.
    ''' </summary>
    Public Property CFAgency2Address2() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2Address2
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2Address2")) Then
                    Throw (New ExpressionFoundException("CFAgency2Address2"))
                End If
                m_CFAgency2Address2 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2Address2") = "CFAgency2Address2"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2Address2") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last address line for CFAgency2. The getter returns whatever the last load or set left,
    ''' without trimming.
    ''' </summary>
    Public Property CFAgency2Address3() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2Address3
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2Address3")) Then
                    Throw (New ExpressionFoundException("CFAgency2Address3"))
                End If
                m_CFAgency2Address3 = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2Address3") = "CFAgency2Address3"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2Address3") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer city code for CFAgency2. For example, a row with 9.5 in this column loads as 10
    ''' through CInt's round-to-even.
    ''' </summary>
    Public Property CFAgency2Citycode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2Citycode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2Citycode")) Then
                    Throw (New ExpressionFoundException("CFAgency2Citycode"))
                End If
                m_CFAgency2Citycode = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2Citycode") = "CFAgency2Citycode"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2Citycode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer state for CFAgency2, queued as a boxed Integer, so anything reading AssignmentParams
    ''' gets an Integer, not text.
    ''' </summary>
    Public Property CFAgency2State() As Integer
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2State
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2State")) Then
                    Throw (New ExpressionFoundException("CFAgency2State"))
                End If
                m_CFAgency2State = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2State") = "CFAgency2State"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2State") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' String pin code for CFAgency2, the last column of the agency groups.
    ''' </summary>
    Public Property CFAgency2Pincode() As String
        Get
            If (Not IsAffected) Then
                Return m_CFAgency2Pincode
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CFAgency2Pincode")) Then
                    Throw (New ExpressionFoundException("CFAgency2Pincode"))
                End If
                m_CFAgency2Pincode = Value
                'Mark the Field as Dirty
                DirtyFields("CFAgency2Pincode") = "CFAgency2Pincode"
                'Add the Parameter
                AssignmentParams("@param_CFAgency2Pincode") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' MasterId is an Integer like the city codes and is the final column
    ''' SetFieldValuesToFieldMembers reads. It follows the same guard and queuing as every other
    ''' property.
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            If (Not IsAffected) Then
                Return m_MasterId
            End If
            Throw (New NoCurrentManufacturerException())
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MasterId")) Then
                    Throw (New ExpressionFoundException("MasterId"))
                End If
                m_MasterId = Value
                'Mark the Field as Dirty
                DirtyFields("MasterId") = "MasterId"
                'Add the Parameter
                AssignmentParams("@param_MasterId") = Value
            Else
                Throw (New NoCurrentManufacturerException())
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Protected because the class is MustInherit. A subclass passes the connection and optional
    ''' transaction straight to GenericWrapper, and Table is then set to "Manufacturers" once the
    ''' base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The same Table value appears in the ApplicationException text built by
        ' SetFieldValuesToFieldMembers, so a missing column is reported against "Manufacturers".
        Table = "Manufacturers"
    End Sub

    ''' <summary>
    ''' Adds a condition string and a lock flag, both handed to the base constructor unchanged.
    ''' IsLockRequired defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Assigned after MyBase.New, as in the first constructor, so code running inside the base
        ' constructor sees Table before it holds this name.
        Table = "Manufacturers"
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies one reader row into the private fields, bypassing the property setters. Loaded values
    ''' are therefore neither marked dirty nor added to AssignmentParams, and no IsAffected or
    ''' ExpressionParams check applies. The reader must already be positioned on a row. Each column
    ''' is found by name with GetOrdinal, so column order in the query does not matter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fields are assigned one by one inside the Try. If a later column fails, earlier fields
        ' already hold the new row's values while later ones keep their old values.
        Try
            ' A DBNull column is skipped rather than cleared, so the field keeps its previous
            ' content. GetOrdinal is called twice per column: once for the null test and once for
            ' the read.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode"))) Then
                ' CStr converts whatever type the provider returns, so a numeric column value of
                ' 42 arrives as "42".
                m_Manufacturercode = CStr(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturername"))) Then
                m_Manufacturername = CStr(Reader.GetValue(Reader.GetOrdinal("Manufacturername")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation"))) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address1"))) Then
                m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address2"))) Then
                m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address3"))) Then
                m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Citycode"))) Then
                ' CInt rounds fractional values to even, so 2.5 loads as 2 and 3.5 as 4. A value
                ' outside the Integer range throws OverflowException, which the general Catch
                ' handles.
                m_Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Citycode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("State"))) Then
                m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1"))) Then
                m_Contactperson1 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Phone"))) Then
                m_Phone = CStr(Reader.GetValue(Reader.GetOrdinal("Phone")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Fax"))) Then
                m_Fax = CStr(Reader.GetValue(Reader.GetOrdinal("Fax")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Email"))) Then
                m_Email = CStr(Reader.GetValue(Reader.GetOrdinal("Email")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                ' CDate accepts a provider DateTime directly; a string column would instead be
                ' parsed using the current culture settings.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
                ' CBool maps a numeric 0 to False and any other number to True, and it also
                ' accepts "True" or "False" text.
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2"))) Then
                m_Contactperson2 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CstNo"))) Then
                m_CstNo = CStr(Reader.GetValue(Reader.GetOrdinal("CstNo")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TinNo"))) Then
                m_TinNo = CStr(Reader.GetValue(Reader.GetOrdinal("TinNo")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then
                m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat"))) Then
                m_PrintFormat = CStr(Reader.GetValue(Reader.GetOrdinal("PrintFormat")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Tngstnumber"))) Then
                m_Tngstnumber = CStr(Reader.GetValue(Reader.GetOrdinal("Tngstnumber")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address1"))) Then
                m_Contactperson1Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson1Address1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address2"))) Then
                m_Contactperson1Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson1Address2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address3"))) Then
                m_Contactperson1Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson1Address3")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Citycode"))) Then
                m_Contactperson1Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Contactperson1Citycode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1State"))) Then
                ' State columns for contacts and agencies go through CInt, whereas the
                ' manufacturer's own State goes through CStr.
                m_Contactperson1State = CInt(Reader.GetValue(Reader.GetOrdinal("Contactperson1State")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Pincode"))) Then
                m_Contactperson1Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson1Pincode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address1"))) Then
                m_Contactperson2Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson2Address1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address2"))) Then
                m_Contactperson2Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson2Address2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address3"))) Then
                m_Contactperson2Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson2Address3")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Citycode"))) Then
                m_Contactperson2Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Contactperson2Citycode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2State"))) Then
                m_Contactperson2State = CInt(Reader.GetValue(Reader.GetOrdinal("Contactperson2State")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Pincode"))) Then
                m_Contactperson2Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Contactperson2Pincode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1"))) Then
                m_CFAgency1 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address1"))) Then
                m_CFAgency1Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency1Address1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address2"))) Then
                m_CFAgency1Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency1Address2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address3"))) Then
                m_CFAgency1Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency1Address3")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Citycode"))) Then
                m_CFAgency1Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("CFAgency1Citycode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1State"))) Then
                m_CFAgency1State = CInt(Reader.GetValue(Reader.GetOrdinal("CFAgency1State")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Pincode"))) Then
                m_CFAgency1Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency1Pincode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2"))) Then
                m_CFAgency2 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address1"))) Then
                m_CFAgency2Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency2Address1")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address2"))) Then
                m_CFAgency2Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency2Address2")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address3"))) Then
                m_CFAgency2Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency2Address3")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Citycode"))) Then
                m_CFAgency2Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("CFAgency2Citycode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2State"))) Then
                m_CFAgency2State = CInt(Reader.GetValue(Reader.GetOrdinal("CFAgency2State")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Pincode"))) Then
                m_CFAgency2Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("CFAgency2Pincode")))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("MasterId"))) Then
                ' MasterId is the last column read. A missing MasterId column still fails, but
                ' only after every earlier field has been filled.
                m_MasterId = CInt(Reader.GetValue(Reader.GetOrdinal("MasterId")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader does not
            ' have. The reader is closed first, so the caller is left holding a closed reader, and
            ' the error is then rewrapped as an ApplicationException.
            Reader.Close()
            ' The message is "The Field " followed by the original exception's message, then "
            ' does not exist in table " and Table, so its wording depends on the provider's
            ' message text.
            Throw (New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table))
        Catch ex As Exception
            ' Any other failure, such as an invalid cast in CInt or CDate, also closes the reader
            ' before the exception is thrown again. On success the reader is left open for the
            ' caller.
            Reader.Close()
            ' Rethrows the same exception object without wrapping it.
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Queues a batch of assignments from a Hashtable without touching the m_ fields, so property
    ''' getters keep returning the old values after this call. Unlike the setters, it checks neither
    ''' IsAffected nor ExpressionParams. A key need not match any property: whatever key is given
    ''' becomes a dirty entry and a parameter, with its value passed through unconverted.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        'Set Properties of the Object
        Try
            ' Declared As String, so For Each converts each Hashtable key to String as it
            ' iterates.
            Dim Key As String
            ' Each key is treated as a String, so a non-string key fails with
            ' InvalidCastException. The dirty key and the parameter name both drop spaces. For
            ' example, key "Address 1" marks DirtyFields("Address1") and sets
            ' AssignmentParams("@param_Address1").
            For Each Key In PropertyTable.Keys
                'Mark the Field as Dirty
                DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                'Add the Parameter
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            ' Rethrows whatever the loop raised. Entries already written for keys earlier in the
            ' Hashtable's enumeration order stay in DirtyFields and AssignmentParams.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of an existing Hashtable from this object's public properties and leaves
    ''' its keys as given: callers put the wanted names in as keys and read the values back. A key
    ''' with spaces matches the property with spaces removed, so "Citycode" or "City code" both
    ''' return the Integer from Citycode.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        'Get Properties of the Object
        Dim ObjectType As Type
        ' Snapshot of the incoming pairs. Iterating this copy lets the loop below assign into
        ' PropertyTable, because changing a Hashtable while enumerating its own Keys makes the
        ' enumerator throw InvalidOperationException.
        Dim FillProperties As Collections.Hashtable = New Collections.Hashtable()
        Try
            Dim Key As String
            ' The runtime type, so properties declared on a subclass or inherited from
            ' GenericWrapper can also be found by name.
            ObjectType = Me.GetType()
            ' PropertyTable is itself a Hashtable and cannot hold duplicate keys, so
            ' FillProperties.Add never meets an existing key here.
            For Each Key In PropertyTable.Keys
                FillProperties.Add(Key, PropertyTable(Key))
            Next
            For Each Key In FillProperties.Keys
                Dim ObjectProperty As System.Reflection.PropertyInfo
                ' GetProperty with only a name is case-sensitive and finds public instance or
                ' static properties, so "citycode" in lowercase would not match Citycode.
                ObjectProperty = ObjectType.GetProperty(Replace(Key, " ", ""))
                If (Not ObjectProperty Is Nothing) Then
                    ' GetValue runs the property getter. When IsAffected is true, the
                    ' NoCurrentManufacturerException therefore surfaces wrapped in a
                    ' TargetInvocationException rather than directly.
                    PropertyTable(Key) = ObjectProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, whose message
                    ' and type argument use the literal "Manufacturer". Values already copied for
                    ' keys enumerated before it remain replaced in PropertyTable.
                    Throw (New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type " & "Manufacturer", Replace(Key, " ", ""), "Manufacturer"))
                End If
            Next
        Catch ex As Exception
            ' Rethrows unchanged, so callers see the reflection or lookup exception itself.
            Throw (ex)
        End Try

    End Sub

#End Region

End Class
