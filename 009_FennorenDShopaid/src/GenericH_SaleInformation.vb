''' <summary>
''' Marked Serializable, so the m_ fields below travel with a serialized instance, and binary
''' serialization of an instance also needs GenericWrapper to be serializable. The class is
''' MustInherit and has only Protected constructors, so it is only ever used through a derived
''' class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericH_SaleInformation
        Inherits GenericWrapper

#Region "Property Initialization Functions"
#Region "Domain Property Function"
    ''' <summary>
    ''' The properties below repeat this same shape, changing only the field, the value type and the
    ''' name literal. That literal appears four times in each setter: as the ExpressionParams key,
    ''' as the exception argument, as the DirtyFields key and value, and as the AssignmentParams
    ''' key. Because SetFieldValuesToFieldMembers names the column the same way, a property that is
    ''' renamed or added must keep all these strings and the reader's column name in step.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' The test is on IsAffected alone. The getter returns whatever the field holds,
            ' whether it came from SetFieldValuesToFieldMembers, from an earlier Set or from the
            ' field's default, so an unread instance returns 0 here instead of failing.
            If Not Me.IsAffected Then
                ' The field is returned without touching DirtyFields or AssignmentParams, so a
                ' property can be read any number of times without changing the set of pending
                ' values.
                Return m_SeriesTransID
            Else
                ' The getter throws as well, so even reading a value needs IsAffected to be False.
                ' Code that only inspects values has to allow for this exception.
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The new value is never compared with the current one, so assigning the value already
            ' held still marks the field dirty and places it in AssignmentParams.
            If Not Me.IsAffected Then
                ' This key has to be the same string that is written to AssignmentParams below. If
                ' the two drift apart, one column could end up with both an expression and a plain
                ' value.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    ' The exception carries the bare property name, not the "@param_" key.
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    ' The field is written only after both checks pass. A rejected set therefore
                    ' leaves the field, DirtyFields and AssignmentParams exactly as they were.
                    m_SeriesTransID = Value
                    ' The name used as both key and value here is spelled the same as the column
                    ' that SetFieldValuesToFieldMembers reads. Renaming the property means
                    ' changing these literals together with the reader's column name.
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' The value goes through the indexer under the same key on every set, not
                    ' appended, so repeated sets target one entry.
                    Me.AssignmentParams(("@param_SeriesTransID")) = Value
                End If
            Else
                ' Same refusal as the getter. No field, dirty mark or parameter is touched when
                ' IsAffected is True.
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer terminal number. The reader converts it with CInt, so a fractional column value is
    ''' rounded half to even.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            ' Reads and writes share one guard. A caller copying TerminalNumber from one instance
            ' to another therefore needs IsAffected False on both: on the source for the getter
            ' and on the target for the setter.
            If Not Me.IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    ' The setter receives an Integer, so nothing is rounded here and 12 is stored
                    ' as 12. Rounding of fractional numbers happens only on the read path.
                    m_TerminalNumber = Value
                    Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams(("@param_TerminalNumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds a full Date value with its own time part. Nothing in this class combines it with
    ''' Billtime or checks that the two agree.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillDate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    ' Assigning Date.MinValue, which is what an unset field already holds, still
                    ' counts as a change. The field is written, DirtyFields gains "BillDate" and
                    ' the parameter entry holds Date.MinValue.
                    m_BillDate = Value
                    Me.DirtyFields("BillDate") = "BillDate"
                    Me.AssignmentParams(("@param_BillDate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillNumber is Integer while BNumber and Returnbillnumber are String, so comparing them needs
    ''' an explicit conversion. The reader rounds a fractional column value with CInt.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' When IsAffected is True and an expression is also registered for BillNumber, the
            ' IsAffected test runs first. The caller then gets
            ' NoCurrentH_SaleInformationException, not ExpressionFoundException.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    Me.DirtyFields("BillNumber") = "BillNumber"
                    Me.AssignmentParams(("@param_BillNumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String value, left as Nothing, not an empty string, when the column is NULL on read.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    ' Setting an empty string stores "" and marks the field dirty, which is not
                    ' the same as Nothing. The getter then returns "" and the parameter entry
                    ' holds "", whereas a NULL column on read leaves Nothing.
                    m_BNumber = Value
                    Me.DirtyFields("BNumber") = "BNumber"
                    Me.AssignmentParams(("@param_BNumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String value. The setter accepts Nothing and stores Nothing in AssignmentParams.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' Only whether the key is present matters. Whatever ExpressionParams holds under
                ' "@param_SeriesName" is never read here, so any entry at all blocks plain
                ' assignment.
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams(("@param_SeriesName")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Separate Date from BillDate. A NULL column leaves the default Date, which is
    ''' indistinguishable here from a value that was never set.
    ''' </summary>
    Public Property Billtime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Billtime
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Billtime") Then
                    Throw New ExpressionFoundException("Billtime")
                Else
                    ' Setting Billtime does not touch m_BillDate. A caller changing the bill
                    ' moment sets both properties, and each gets its own parameter entry, so one
                    ' can be pending without the other.
                    m_Billtime = Value
                    Me.DirtyFields("Billtime") = "Billtime"
                    Me.AssignmentParams(("@param_Billtime")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount. No range check is made, so negative values are accepted. Binary floating
    ''' point cannot hold most decimal fractions exactly: 0.1 + 0.2 gives 0.30000000000000004.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    ' Double.NaN and the infinities are stored unchecked. NaN compares unequal to
                    ' everything, itself included, so once NaN is stored a test such as
                    ' Discountamount = Discountamount returns False.
                    m_Discountamount = Value
                    Me.DirtyFields("Discountamount") = "Discountamount"
                    Me.AssignmentParams(("@param_Discountamount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain number with no 0 to 100 limit. Nothing here derives it from Discountamount
    ''' or Billamount, or checks it against them.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    ' Worked case: with Billamount 200, setting Discountpercentage to 10 leaves
                    ' Discountamount unchanged. A caller who wants the matching amount computes
                    ' 200 * 10 / 100 = 20 and sets Discountamount separately, which adds a second
                    ' dirty entry.
                    m_Discountpercentage = Value
                    Me.DirtyFields("Discountpercentage") = "Discountpercentage"
                    Me.AssignmentParams(("@param_Discountpercentage")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of GrossAmount, TaxAmount and the Split amounts, with no arithmetic
    ''' tying them together in this class. Sums of Double amounts need a tolerance when compared:
    ''' 10.1 + 20.2 gives 30.299999999999997.
    ''' </summary>
    Public Property Billamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Billamount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            ' A compound assignment such as Billamount += 5 runs the getter and then the setter,
            ' so IsAffected is checked twice. The new total is recorded as a change even when the
            ' added amount is 0.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Billamount") Then
                    Throw New ExpressionFoundException("Billamount")
                Else
                    m_Billamount = Value
                    Me.DirtyFields("Billamount") = "Billamount"
                    Me.AssignmentParams(("@param_Billamount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read. A value of 0 after a read means either a stored 0
    ''' or a NULL column on a fresh instance.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    ' A set and a later non-NULL read both write m_Salesmancode, and whichever
                    ' comes last wins. Only the set adds "Salesmancode" to DirtyFields.
                    m_Salesmancode = Value
                    Me.DirtyFields("Salesmancode") = "Salesmancode"
                    Me.AssignmentParams(("@param_Salesmancode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String user name, stored as given, with no trimming or case change.
    ''' </summary>
    Public Property Username() As String
        Get
            If Not Me.IsAffected Then
                Return m_Username
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    ' Value reaches the field and the parameter entry with its case and spacing
                    ' intact, so "ab" and " ab " are stored as different names.
                    m_Username = Value
                    Me.DirtyFields("Username") = "Username"
                    Me.AssignmentParams(("@param_Username")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Customercode is String while SalesRepCustomerCode is Integer. Matching the two needs an
    ''' explicit conversion, and text such as "00123" keeps its leading zeros only in this one.
    ''' </summary>
    Public Property Customercode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Customercode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Customercode") Then
                    Throw New ExpressionFoundException("Customercode")
                Else
                    ' Codes that differ only in letter case, such as "ab1" and "AB1", stay
                    ' distinct values in this String field. Nothing here folds case.
                    m_Customercode = Value
                    Me.DirtyFields("Customercode") = "Customercode"
                    Me.AssignmentParams(("@param_Customercode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text that is not validated. Nothing links it to Customercode.
    ''' </summary>
    Public Property Customername() As String
        Get
            If Not Me.IsAffected Then
                Return m_Customername
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Customername") Then
                    Throw New ExpressionFoundException("Customername")
                Else
                    ' Nothing is accepted and marks the field dirty like any other value.
                    ' Assigning Nothing therefore clears the name, and the getter then returns
                    ' Nothing.
                    m_Customername = Value
                    Me.DirtyFields("Customername") = "Customername"
                    Me.AssignmentParams(("@param_Customername")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read. 0 after a read is ambiguous in the same way as
    ''' Salesmancode.
    ''' </summary>
    Public Property Doctorcode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Doctorcode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Doctorcode") Then
                    Throw New ExpressionFoundException("Doctorcode")
                Else
                    ' A Long such as 3000000000 cannot reach this setter. Its conversion to
                    ' Integer fails in the caller before the setter runs, so the field and both
                    ' dictionaries stay as they were.
                    m_Doctorcode = Value
                    Me.DirtyFields("Doctorcode") = "Doctorcode"
                    Me.AssignmentParams(("@param_Doctorcode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String that is not validated. It is independent of Doctorcode.
    ''' </summary>
    Public Property Doctorname() As String
        Get
            If Not Me.IsAffected Then
                Return m_Doctorname
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Doctorname") Then
                    Throw New ExpressionFoundException("Doctorname")
                Else
                    ' No length limit is applied, so text of any length is stored in the field and
                    ' placed in AssignmentParams unchanged.
                    m_Doctorname = Value
                    Me.DirtyFields("Doctorname") = "Doctorname"
                    Me.AssignmentParams(("@param_Doctorname")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text that is stored as given.
    ''' </summary>
    Public Property Additionalinformation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Additionalinformation
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The exception argument is the bare property name, which differs from the
                ' "@param_Additionalinformation" key only by its prefix. A caller catching
                ' ExpressionFoundException can match it directly against the property name.
                If Me.ExpressionParams.ContainsKey("@param_Additionalinformation") Then
                    Throw New ExpressionFoundException("Additionalinformation")
                Else
                    m_Additionalinformation = Value
                    Me.DirtyFields("Additionalinformation") = "Additionalinformation"
                    Me.AssignmentParams(("@param_Additionalinformation")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as String, so leading zeros and any separators survive exactly as stored. No format
    ''' check is made here.
    ''' </summary>
    Public Property Creditcardnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Creditcardnumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Creditcardnumber") Then
                    Throw New ExpressionFoundException("Creditcardnumber")
                Else
                    ' Text such as "0042 1234" keeps its leading zeros and the space. The same
                    ' string goes into AssignmentParams, and nothing here masks or reformats it.
                    m_Creditcardnumber = Value
                    Me.DirtyFields("Creditcardnumber") = "Creditcardnumber"
                    Me.AssignmentParams(("@param_Creditcardnumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String that is stored as given.
    ''' </summary>
    Public Property Creditcardinformation() As String
        Get
            ' The getter returns exactly what the field holds, Nothing included. Code formatting
            ' this text has to handle Nothing when the column was NULL and no value was set.
            If Not Me.IsAffected Then
                Return m_Creditcardinformation
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Creditcardinformation") Then
                    Throw New ExpressionFoundException("Creditcardinformation")
                Else
                    m_Creditcardinformation = Value
                    Me.DirtyFields("Creditcardinformation") = "Creditcardinformation"
                    Me.AssignmentParams(("@param_Creditcardinformation")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer that accepts any value. The reader rounds fractional column values with CInt.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                Else
                    ' Any Integer is stored, including negatives and Integer.MinValue. The setter
                    ' checks no list of allowed codes.
                    m_Transactionvalidity = Value
                    Me.DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    Me.AssignmentParams(("@param_Transactionvalidity")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date part of the cancellation. Cancelledtime is a separate field that is read and written
    ''' independently.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    ' Setting Cancelleddate does not set Usercancelled, Cancelledtime or
                    ' CancelRemark. A cancellation recorded through these properties has to assign
                    ' each one, and each adds its own DirtyFields entry.
                    m_Cancelleddate = Value
                    Me.DirtyFields("Cancelleddate") = "Cancelleddate"
                    Me.AssignmentParams(("@param_Cancelleddate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text that is stored as given.
    ''' </summary>
    Public Property Address() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address") Then
                    Throw New ExpressionFoundException("Address")
                Else
                    ' Line breaks inside Value are kept as they are, because the text is stored
                    ' without normalisation or trimming.
                    m_Address = Value
                    Me.DirtyFields("Address") = "Address"
                    Me.AssignmentParams(("@param_Address")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount. No comparison with Billamount is made here, so a tendered amount below the
    ''' bill is accepted.
    ''' </summary>
    Public Property Amounttendered() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Amounttendered
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Amounttendered") Then
                    Throw New ExpressionFoundException("Amounttendered")
                Else
                    ' Worked case: Billamount 95.5 with Amounttendered 100 implies change of 4.5.
                    ' That subtraction is left to the caller, and nothing in this class stores or
                    ' computes it.
                    m_Amounttendered = Value
                    Me.DirtyFields("Amounttendered") = "Amounttendered"
                    Me.AssignmentParams(("@param_Amounttendered")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer order identifier. OrderNumber is a separate String and nothing keeps the two
    ''' consistent.
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OrderID
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderID") Then
                    Throw New ExpressionFoundException("OrderID")
                Else
                    ' Setting OrderID leaves OrderNumber and OrderDate untouched. The three order
                    ' values can therefore come from different assignments.
                    m_OrderID = Value
                    Me.DirtyFields("OrderID") = "OrderID"
                    Me.AssignmentParams(("@param_OrderID")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code that accepts any value.
    ''' </summary>
    Public Property Cardtype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Cardtype
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Cardtype") Then
                    Throw New ExpressionFoundException("Cardtype")
                Else
                    ' The code is stored as given. It is not checked against Splitcardamt or
                    ' IsSplitPayment, so a card type can be set on a bill with no card amount.
                    m_Cardtype = Value
                    Me.DirtyFields("Cardtype") = "Cardtype"
                    Me.AssignmentParams(("@param_Cardtype")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount, separate from Splitcouponamt, and nothing here relates the two.
    ''' </summary>
    Public Property Couponvalue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Couponvalue
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Couponvalue") Then
                    Throw New ExpressionFoundException("Couponvalue")
                Else
                    ' Worked case: setting Couponvalue to 15 leaves Splitcouponamt at its previous
                    ' value, for example 0 on a fresh instance. The two parameter entries are
                    ' independent.
                    m_Couponvalue = Value
                    Me.DirtyFields("Couponvalue") = "Couponvalue"
                    Me.AssignmentParams(("@param_Couponvalue")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double that accepts any value, including negatives.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    ' Infinity is accepted too. In Double arithmetic 1.0 / 0 yields
                    ' PositiveInfinity instead of an exception, and such a result would go
                    ' straight into the field and AssignmentParams.
                    m_Margin = Value
                    Me.DirtyFields("Margin") = "Margin"
                    Me.AssignmentParams(("@param_Margin")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String name of the cancelling user, set independently of Cancelleddate and Cancelledtime.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            ' While IsAffected is True this getter throws instead of returning Nothing. A Nothing
            ' result therefore means the field holds Nothing, not that the instance is
            ' unavailable.
            If Not Me.IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    m_Usercancelled = Value
                    Me.DirtyFields("Usercancelled") = "Usercancelled"
                    Me.AssignmentParams(("@param_Usercancelled")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Time of cancellation as a full Date, independent of Cancelleddate.
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    ' Cancelleddate and Cancelledtime are both full Date values. A caller
                    ' combining them, for example the date part of one with the time of day of the
                    ' other, has to build that itself.
                    m_Cancelledtime = Value
                    Me.DirtyFields("Cancelledtime") = "Cancelledtime"
                    Me.AssignmentParams(("@param_Cancelledtime")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, not Boolean, so any integer is accepted. The reader rounds fractional column values
    ''' with CInt.
    ''' </summary>
    Public Property Namemodified() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Namemodified
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Namemodified") Then
                    Throw New ExpressionFoundException("Namemodified")
                Else
                    ' Worked case: setting 1 and later 0 leaves 0 in the field and in
                    ' "@param_Namemodified", while "Namemodified" stays in DirtyFields. Going back
                    ' to the starting value counts as a change, not as removing one.
                    m_Namemodified = Value
                    Me.DirtyFields("Namemodified") = "Namemodified"
                    Me.AssignmentParams(("@param_Namemodified")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double percentage with no range check. It is not used to compute Rstamount here.
    ''' </summary>
    Public Property Rstpercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rstpercentage
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rstpercentage") Then
                    Throw New ExpressionFoundException("Rstpercentage")
                Else
                    ' Worked case: Rstpercentage 8 on an amount of 50 corresponds to 4, but this
                    ' setter stores only the 8. Rstamount keeps its own value until it is set
                    ' separately.
                    m_Rstpercentage = Value
                    Me.DirtyFields("Rstpercentage") = "Rstpercentage"
                    Me.AssignmentParams(("@param_Rstpercentage")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount stored independently of Rstpercentage.
    ''' </summary>
    Public Property Rstamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rstamount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rstamount") Then
                    Throw New ExpressionFoundException("Rstamount")
                Else
                    ' The stored amount is whatever Double the caller passes. A figure rounded
                    ' with Math.Round(x, 2) before the set keeps two decimals, while an unrounded
                    ' one keeps all its binary digits.
                    m_Rstamount = Value
                    Me.DirtyFields("Rstamount") = "Rstamount"
                    Me.AssignmentParams(("@param_Rstamount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code that accepts any value.
    ''' </summary>
    Public Property Deliverytype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Deliverytype
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Deliverytype") Then
                    Throw New ExpressionFoundException("Deliverytype")
                Else
                    ' No link to Deliveryperson or DeliverySalesRep is enforced, so changing the
                    ' delivery type leaves those two as they were.
                    m_Deliverytype = Value
                    Me.DirtyFields("Deliverytype") = "Deliverytype"
                    Me.AssignmentParams(("@param_Deliverytype")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String that is stored as given.
    ''' </summary>
    Public Property Patientname() As String
        Get
            If Not Me.IsAffected Then
                Return m_Patientname
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' While ExpressionParams holds "@param_Patientname", plain text cannot be assigned
                ' at all. The entry has to be removed from ExpressionParams before this setter
                ' accepts a value.
                If Me.ExpressionParams.ContainsKey("@param_Patientname") Then
                    Throw New ExpressionFoundException("Patientname")
                Else
                    m_Patientname = Value
                    Me.DirtyFields("Patientname") = "Patientname"
                    Me.AssignmentParams(("@param_Patientname")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String that is stored as given. It is independent of DeliverySalesRep, which is an Integer.
    ''' </summary>
    Public Property Deliveryperson() As String
        Get
            If Not Me.IsAffected Then
                Return m_Deliveryperson
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Deliveryperson") Then
                    Throw New ExpressionFoundException("Deliveryperson")
                Else
                    ' The name is stored even when DeliverySalesRep is 0, so a bill can carry a
                    ' delivery person's name with no representative code.
                    m_Deliveryperson = Value
                    Me.DirtyFields("Deliveryperson") = "Deliveryperson"
                    Me.AssignmentParams(("@param_Deliveryperson")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String, unlike the Integer BillNumber. A return bill number with letters or leading zeros is
    ''' kept as stored.
    ''' </summary>
    Public Property Returnbillnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Returnbillnumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Returnbillnumber") Then
                    Throw New ExpressionFoundException("Returnbillnumber")
                Else
                    ' Worked case: Returnbillnumber "0042" against BillNumber 42. CStr(42) gives
                    ' "42", which differs from "0042", while CInt("0042") gives 42, which matches,
                    ' so the outcome depends on which side is converted.
                    m_Returnbillnumber = Value
                    Me.DirtyFields("Returnbillnumber") = "Returnbillnumber"
                    Me.AssignmentParams(("@param_Returnbillnumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until a non-NULL column is read or a value is set.
    ''' </summary>
    Public Property Returnbilldate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Returnbilldate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Returnbilldate") Then
                    Throw New ExpressionFoundException("Returnbilldate")
                Else
                    ' Returnbilldate does not need Returnbillnumber to be set first. Either can be
                    ' assigned alone, and the order of the two sets does not change the stored
                    ' values.
                    m_Returnbilldate = Value
                    Me.DirtyFields("Returnbilldate") = "Returnbilldate"
                    Me.AssignmentParams(("@param_Returnbilldate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String code for the first of two charge slots, paired with Chargeamount1 and
    ''' Chargepercentage1 only by name.
    ''' </summary>
    Public Property Chargecode1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Chargecode1
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Chargecode1") Then
                    Throw New ExpressionFoundException("Chargecode1")
                Else
                    ' Slot 1 and slot 2 are independent, so the same code can go into both
                    ' Chargecode1 and Chargecode2 and nothing rejects the duplicate.
                    m_Chargecode1 = Value
                    Me.DirtyFields("Chargecode1") = "Chargecode1"
                    Me.AssignmentParams(("@param_Chargecode1")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that is not computed from Chargepercentage1 here.
    ''' </summary>
    Public Property Chargeamount1() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Chargeamount1
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Chargeamount1") Then
                    Throw New ExpressionFoundException("Chargeamount1")
                Else
                    ' Worked case: 5 percent of 200 is 10, but setting Chargepercentage1 to 5 does
                    ' not put 10 here. Apart from a read, this setter is the only path that
                    ' changes the amount.
                    m_Chargeamount1 = Value
                    Me.DirtyFields("Chargeamount1") = "Chargeamount1"
                    Me.AssignmentParams(("@param_Chargeamount1")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double percentage with no range check.
    ''' </summary>
    Public Property Chargepercentage1() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Chargepercentage1
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Chargepercentage1") Then
                    Throw New ExpressionFoundException("Chargepercentage1")
                Else
                    ' Values above 100 or below 0, such as 150 or -5, are stored as given.
                    m_Chargepercentage1 = Value
                    Me.DirtyFields("Chargepercentage1") = "Chargepercentage1"
                    Me.AssignmentParams(("@param_Chargepercentage1")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String code for the second charge slot, which has the same shape as slot 1.
    ''' </summary>
    Public Property Chargecode2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Chargecode2
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Chargecode2") Then
                    Throw New ExpressionFoundException("Chargecode2")
                Else
                    ' An empty string and Nothing are both accepted and stay distinct. The getter
                    ' returns whichever was set, and the parameter entry holds the same.
                    m_Chargecode2 = Value
                    Me.DirtyFields("Chargecode2") = "Chargecode2"
                    Me.AssignmentParams(("@param_Chargecode2")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that is not computed from Chargepercentage2 here.
    ''' </summary>
    Public Property Chargeamount2() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Chargeamount2
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                ' This check covers slot 2 alone. An expression registered for Chargeamount1 does
                ' not block Chargeamount2, or the reverse.
                If Me.ExpressionParams.ContainsKey("@param_Chargeamount2") Then
                    Throw New ExpressionFoundException("Chargeamount2")
                Else
                    m_Chargeamount2 = Value
                    Me.DirtyFields("Chargeamount2") = "Chargeamount2"
                    Me.AssignmentParams(("@param_Chargeamount2")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double percentage with no range check.
    ''' </summary>
    Public Property Chargepercentage2() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Chargepercentage2
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Chargepercentage2") Then
                    Throw New ExpressionFoundException("Chargepercentage2")
                Else
                    ' On a fresh instance the getter returns 0, the same as after an explicit set
                    ' of 0. Only the DirtyFields entry tells the two apart.
                    m_Chargepercentage2 = Value
                    Me.DirtyFields("Chargepercentage2") = "Chargepercentage2"
                    Me.AssignmentParams(("@param_Chargepercentage2")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double percentage that is not used to compute Servicechargeamount here.
    ''' </summary>
    Public Property Servicechargepercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Servicechargepercentage
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then
                    Throw New ExpressionFoundException("Servicechargepercentage")
                Else
                    ' Worked case: 12.5 percent of 80 is 10, which the caller computes. The setter
                    ' stores only the 12.5.
                    m_Servicechargepercentage = Value
                    Me.DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
                    Me.AssignmentParams(("@param_Servicechargepercentage")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount stored independently of Servicechargepercentage.
    ''' </summary>
    Public Property Servicechargeamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Servicechargeamount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Servicechargeamount") Then
                    Throw New ExpressionFoundException("Servicechargeamount")
                Else
                    ' As a Double, 10 and 10.0000000001 are different values here. Nothing rounds
                    ' the amount to a currency precision.
                    m_Servicechargeamount = Value
                    Me.DirtyFields("Servicechargeamount") = "Servicechargeamount"
                    Me.AssignmentParams(("@param_Servicechargeamount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set.
    ''' </summary>
    Public Property Lastsaledate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Lastsaledate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastsaledate") Then
                    Throw New ExpressionFoundException("Lastsaledate")
                Else
                    ' Any Date is accepted, including one later than BillDate, because no ordering
                    ' between dates is checked.
                    m_Lastsaledate = Value
                    Me.DirtyFields("Lastsaledate") = "Lastsaledate"
                    Me.AssignmentParams(("@param_Lastsaledate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer count. A fractional column value is rounded half to even on read, so 2.5 becomes 2.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    ' A caller assigning a Double such as 4.5 to this Integer property, with
                    ' implicit conversion allowed, gets 4 before the setter runs, and 5.5 becomes
                    ' 6. Both round half to even.
                    m_Totalitems = Value
                    Me.DirtyFields("Totalitems") = "Totalitems"
                    Me.AssignmentParams(("@param_Totalitems")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, so fractional quantities are kept, unlike Totalitems.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    ' Fractions that binary holds exactly, such as 1.5, 2.25 and 0.75, add up to
                    ' exactly 4.5. A value such as 0.1 is stored only approximately.
                    m_Totalquantity = Value
                    Me.DirtyFields("Totalquantity") = "Totalquantity"
                    Me.AssignmentParams(("@param_Totalquantity")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer identifier, rounded with CInt on read.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    ' A new location is not checked against StoreCode, DivisionCode or AreaCode.
                    ' The four identifiers can be changed in any order and in any combination.
                    m_Locationid = Value
                    Me.DirtyFields("Locationid") = "Locationid"
                    Me.AssignmentParams(("@param_Locationid")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Single, not Double, so only about seven significant digits survive. The reader narrows with
    ''' CSng, and 1234567.89 reads as 1234568.
    ''' </summary>
    Public Property ROD() As Single
        Get
            ' Widening the returned Single to Double shows the narrowing: CDbl(0.1F) is
            ' 0.100000001490116, not 0.1.
            If Not Me.IsAffected Then
                Return m_ROD
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ROD") Then
                    Throw New ExpressionFoundException("ROD")
                Else
                    ' A Double has to be narrowed to Single by the caller before it reaches this
                    ' setter. The Single that arrives is stored and passed on as it is.
                    m_ROD = Value
                    Me.DirtyFields("ROD") = "ROD"
                    Me.AssignmentParams(("@param_ROD")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double part of a split payment. No check here makes the Split amounts add up to Billamount.
    ''' </summary>
    Public Property Splitcashamt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Splitcashamt
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Splitcashamt") Then
                    Throw New ExpressionFoundException("Splitcashamt")
                Else
                    ' Worked case: cash 60 and card 40 add up to 100, but if Billamount is 95
                    ' nothing here notices. The Split amounts are stored one by one, each with its
                    ' own parameter entry.
                    m_Splitcashamt = Value
                    Me.DirtyFields("Splitcashamt") = "Splitcashamt"
                    Me.AssignmentParams(("@param_Splitcashamt")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double part of a split payment, stored on its own.
    ''' </summary>
    Public Property Splitcardamt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Splitcardamt
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Splitcardamt") Then
                    Throw New ExpressionFoundException("Splitcardamt")
                Else
                    ' Setting a card amount does not set IsSplitPayment to True. A caller marking
                    ' a split payment has to assign that flag as well.
                    m_Splitcardamt = Value
                    Me.DirtyFields("Splitcardamt") = "Splitcardamt"
                    Me.AssignmentParams(("@param_Splitcardamt")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double part of a split payment, stored on its own.
    ''' </summary>
    Public Property Splitcouponamt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Splitcouponamt
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Splitcouponamt") Then
                    Throw New ExpressionFoundException("Splitcouponamt")
                Else
                    ' A negative amount such as -5 is accepted, because no sign check is made.
                    m_Splitcouponamt = Value
                    Me.DirtyFields("Splitcouponamt") = "Splitcouponamt"
                    Me.AssignmentParams(("@param_Splitcouponamt")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double part of a split payment, stored on its own.
    ''' </summary>
    Public Property Splitcreditamt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Splitcreditamt
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Splitcreditamt") Then
                    Throw New ExpressionFoundException("Splitcreditamt")
                Else
                    ' The key checked here is "@param_Splitcreditamt" alone. Expressions
                    ' registered for the other Split amounts do not affect this setter.
                    m_Splitcreditamt = Value
                    Me.DirtyFields("Splitcreditamt") = "Splitcreditamt"
                    Me.AssignmentParams(("@param_Splitcreditamt")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that accepts negatives.
    ''' </summary>
    Public Property AdjustedReturnValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_AdjustedReturnValue
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then
                    Throw New ExpressionFoundException("AdjustedReturnValue")
                Else
                    ' The value is not tied to Returnbillnumber or Returnbilldate. It can be
                    ' non-zero on a bill whose return fields are still unset.
                    m_AdjustedReturnValue = Value
                    Me.DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
                    Me.AssignmentParams(("@param_AdjustedReturnValue")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that is not derived from the discount fields here.
    ''' </summary>
    Public Property Totalsavings() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Totalsavings
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Totalsavings") Then
                    Throw New ExpressionFoundException("Totalsavings")
                Else
                    ' Worked case: Discountamount 20 and ProductDiscountAmount 5 might be added to
                    ' 25 by a caller, but setting either of them leaves Totalsavings unchanged.
                    m_Totalsavings = Value
                    Me.DirtyFields("Totalsavings") = "Totalsavings"
                    Me.AssignmentParams(("@param_Totalsavings")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount. Nothing in this class computes it from the other amounts.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    ' A new gross value does not recompute Billamount or TaxAmount. Each of the
                    ' three holds whatever was last set or read.
                    m_GrossAmount = Value
                    Me.DirtyFields("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams(("@param_GrossAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount, separate from FirstSalesTax and SecondSalesTax, with no sum enforced.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    ' In Double arithmetic 0.07 * 100 is 7.000000000000001, and that exact Double
                    ' is what reaches the field and the parameter entry. No rounding is applied
                    ' before storing.
                    m_TaxAmount = Value
                    Me.DirtyFields("TaxAmount") = "TaxAmount"
                    Me.AssignmentParams(("@param_TaxAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set, with no ordering check against BillDate.
    ''' </summary>
    Public Property DueDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw New ExpressionFoundException("DueDate")
                Else
                    ' Worked case: a DueDate of BillDate.AddDays(-3) is accepted even though it
                    ' falls before the bill. AddDays returns a new Date, and only the value
                    ' assigned here is stored.
                    m_DueDate = Value
                    Me.DirtyFields("DueDate") = "DueDate"
                    Me.AssignmentParams(("@param_DueDate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String order number, independent of the Integer OrderID.
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderNumber") Then
                    Throw New ExpressionFoundException("OrderNumber")
                Else
                    ' Text such as "A-7" is stored as given and never parsed into OrderID. A
                    ' caller that needs the numeric part extracts it itself.
                    m_OrderNumber = Value
                    Me.DirtyFields("OrderNumber") = "OrderNumber"
                    Me.AssignmentParams(("@param_OrderNumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set.
    ''' </summary>
    Public Property OrderDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_OrderDate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                Else
                    ' OrderDate can be assigned on its own, without OrderID or OrderNumber.
                    m_OrderDate = Value
                    Me.DirtyFields("OrderDate") = "OrderDate"
                    Me.AssignmentParams(("@param_OrderDate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read.
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    ' BankCode is not tied to SplitChequeAmt or Splitcardamt, so a bank code can
                    ' be set while both amounts are 0.
                    m_BankCode = Value
                    Me.DirtyFields("BankCode") = "BankCode"
                    Me.AssignmentParams(("@param_BankCode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that accepts any value.
    ''' </summary>
    Public Property OtherCredit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OtherCredit
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OtherCredit") Then
                    Throw New ExpressionFoundException("OtherCredit")
                Else
                    ' OtherCredit and OtherDebit are separate fields with no netting. A credit of
                    ' 30 and a debit of 10 stay as 30 and 10, and any net figure of 20 is the
                    ' caller's to compute.
                    m_OtherCredit = Value
                    Me.DirtyFields("OtherCredit") = "OtherCredit"
                    Me.AssignmentParams(("@param_OtherCredit")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that accepts any value.
    ''' </summary>
    Public Property OtherDebit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OtherDebit
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OtherDebit") Then
                    Throw New ExpressionFoundException("OtherDebit")
                Else
                    ' Negative debits are accepted, so the sign convention for these amounts is
                    ' left to callers.
                    m_OtherDebit = Value
                    Me.DirtyFields("OtherDebit") = "OtherDebit"
                    Me.AssignmentParams(("@param_OtherDebit")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, so fractional free quantities are kept.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    ' A fractional free quantity such as 0.5 is stored exactly. The value is
                    ' independent of Totalquantity, so adding free units to a total is the
                    ' caller's arithmetic.
                    m_TotalFreeQty = Value
                    Me.DirtyFields("TotalFreeQty") = "TotalFreeQty"
                    Me.AssignmentParams(("@param_TotalFreeQty")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount, paired with FirstSalesTax only by name.
    ''' </summary>
    Public Property FirstSalesAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FirstSalesAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then
                    Throw New ExpressionFoundException("FirstSalesAmount")
                Else
                    ' Worked case: FirstSalesAmount 100 with a caller-side rate of 5 percent gives
                    ' 5 for FirstSalesTax, which has to be set through its own property.
                    m_FirstSalesAmount = Value
                    Me.DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
                    Me.AssignmentParams(("@param_FirstSalesAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that is not computed from FirstSalesAmount here.
    ''' </summary>
    Public Property FirstSalesTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FirstSalesTax
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstSalesTax") Then
                    Throw New ExpressionFoundException("FirstSalesTax")
                Else
                    ' Setting the tax before its amount, or the amount before its tax, ends in the
                    ' same state, because neither setter reads the other field.
                    m_FirstSalesTax = Value
                    Me.DirtyFields("FirstSalesTax") = "FirstSalesTax"
                    Me.AssignmentParams(("@param_FirstSalesTax")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount, paired with SecondSalesTax only by name.
    ''' </summary>
    Public Property SecondSalesAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SecondSalesAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then
                    Throw New ExpressionFoundException("SecondSalesAmount")
                Else
                    ' The second pair mirrors the first and shares no field with it. Setting
                    ' SecondSalesAmount leaves FirstSalesAmount and both tax fields untouched.
                    m_SecondSalesAmount = Value
                    Me.DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
                    Me.AssignmentParams(("@param_SecondSalesAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that is not computed from SecondSalesAmount here.
    ''' </summary>
    Public Property SecondSalesTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SecondSalesTax
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SecondSalesTax") Then
                    Throw New ExpressionFoundException("SecondSalesTax")
                Else
                    ' TaxAmount is not updated when this value changes. A caller who keeps
                    ' TaxAmount as a total has to set it again after changing SecondSalesTax.
                    m_SecondSalesTax = Value
                    Me.DirtyFields("SecondSalesTax") = "SecondSalesTax"
                    Me.AssignmentParams(("@param_SecondSalesTax")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String code that is stored as given.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    ' As a String, "01" and "1" are different values here even though they are
                    ' numerically equal.
                    m_DivisionCode = Value
                    Me.DirtyFields("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams(("@param_DivisionCode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag. On read, CBool turns any nonzero column value into True and 0 into False.
    ''' </summary>
    Public Property DCProcessedTag() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_DCProcessedTag
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DCProcessedTag") Then
                    Throw New ExpressionFoundException("DCProcessedTag")
                Else
                    ' Setting False on a fresh instance stores the same False the field already
                    ' held, yet DirtyFields still lists the flag as changed.
                    m_DCProcessedTag = Value
                    Me.DirtyFields("DCProcessedTag") = "DCProcessedTag"
                    Me.AssignmentParams(("@param_DCProcessedTag")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount, separate from Discountamount.
    ''' </summary>
    Public Property ProductDiscountAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ProductDiscountAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then
                    Throw New ExpressionFoundException("ProductDiscountAmount")
                Else
                    ' Discountamount is not raised or lowered when this amount changes, so both
                    ' can be non-zero at once.
                    m_ProductDiscountAmount = Value
                    Me.DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
                    Me.AssignmentParams(("@param_ProductDiscountAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag that is read with CBool, where nonzero means True.
    ''' </summary>
    Public Property IsPickListGen() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsPickListGen
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsPickListGen") Then
                    Throw New ExpressionFoundException("IsPickListGen")
                Else
                    ' This setter only ever receives True or False. A column holding 2 reads back
                    ' as True, and setting it again stores True, not 2.
                    m_IsPickListGen = Value
                    Me.DirtyFields("IsPickListGen") = "IsPickListGen"
                    Me.AssignmentParams(("@param_IsPickListGen")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that accepts any value.
    ''' </summary>
    Public Property CreditNoteAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CreditNoteAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then
                    Throw New ExpressionFoundException("CreditNoteAmount")
                Else
                    ' Credit and debit note amounts are stored separately. A caller who needs
                    ' their difference, for example 40 credit and 15 debit giving 25, computes it
                    ' itself.
                    m_CreditNoteAmount = Value
                    Me.DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
                    Me.AssignmentParams(("@param_CreditNoteAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double amount that accepts any value.
    ''' </summary>
    Public Property DebitNoteAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DebitNoteAmount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then
                    Throw New ExpressionFoundException("DebitNoteAmount")
                Else
                    ' No sign rule applies, so a debit note can be recorded as 15 or -15 and both
                    ' are stored as given.
                    m_DebitNoteAmount = Value
                    Me.DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
                    Me.AssignmentParams(("@param_DebitNoteAmount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            ' On an instance that is read again, a NULL StoreCode column leaves the earlier row's
            ' code in place. A lookup keyed on this getter can therefore still see the previous
            ' store.
            If Not Me.IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw New ExpressionFoundException("StoreCode")
                Else
                    m_StoreCode = Value
                    Me.DirtyFields("StoreCode") = "StoreCode"
                    Me.AssignmentParams(("@param_StoreCode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code that accepts any value.
    ''' </summary>
    Public Property CSTType() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CSTType
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CSTType") Then
                    Throw New ExpressionFoundException("CSTType")
                Else
                    ' Integer codes are not checked against any list, so 0, 1 and 99 are all
                    ' stored as given.
                    m_CSTType = Value
                    Me.DirtyFields("CSTType") = "CSTType"
                    Me.AssignmentParams(("@param_CSTType")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer count. It is set only through this setter and nothing here increments it.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                Else
                    ' Worked case: PrintCount += 1 on a value of 2 calls the getter, gets 2, and
                    ' calls the setter with 3. Both calls need IsAffected False, and the 3 is
                    ' recorded in AssignmentParams.
                    m_PrintCount = Value
                    Me.DirtyFields("PrintCount") = "PrintCount"
                    Me.AssignmentParams(("@param_PrintCount")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read.
    ''' </summary>
    Public Property DeliverySalesRep() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DeliverySalesRep
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then
                    Throw New ExpressionFoundException("DeliverySalesRep")
                Else
                    ' A 0 is stored like any other code, and the getter cannot tell a deliberate 0
                    ' from an unset field. Only DirtyFields shows that a set happened.
                    m_DeliverySalesRep = Value
                    Me.DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
                    Me.AssignmentParams(("@param_DeliverySalesRep")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag read with CBool. The setter does not consult it, so it does not block changes
    ''' to other properties.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    Throw New ExpressionFoundException("IsBatchLocked")
                Else
                    ' Setting True does not stop this setter from running again. The flag can be
                    ' switched back to False through the same path.
                    m_IsBatchLocked = Value
                    Me.DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    Me.AssignmentParams(("@param_IsBatchLocked")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text that is stored as given.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    ' Any text, Nothing included, replaces the earlier remark completely. Nothing
                    ' is appended to what was held.
                    m_Remarks = Value
                    Me.DirtyFields("Remarks") = "Remarks"
                    Me.AssignmentParams(("@param_Remarks")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag read with CBool, where nonzero means True.
    ''' </summary>
    Public Property CheckFreeStockInBill() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_CheckFreeStockInBill
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then
                    Throw New ExpressionFoundException("CheckFreeStockInBill")
                Else
                    ' This flag and CheckBatchFreeStock are set independently. True in one says
                    ' nothing about the other in this class.
                    m_CheckFreeStockInBill = Value
                    Me.DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
                    Me.AssignmentParams(("@param_CheckFreeStockInBill")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag read with CBool, where nonzero means True.
    ''' </summary>
    Public Property CheckBatchFreeStock() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_CheckBatchFreeStock
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then
                    Throw New ExpressionFoundException("CheckBatchFreeStock")
                Else
                    ' After a read, a column value of -1 and one of 1 both give True here, since
                    ' the read path maps any nonzero value to True.
                    m_CheckBatchFreeStock = Value
                    Me.DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
                    Me.AssignmentParams(("@param_CheckBatchFreeStock")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, rounded with CInt on read.
    ''' </summary>
    Public Property AreaCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    ' Nothing relates AreaCode to Address, so the two can disagree.
                    m_AreaCode = Value
                    Me.DirtyFields("AreaCode") = "AreaCode"
                    Me.AssignmentParams(("@param_AreaCode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer although it holds a percentage. A fractional column value is rounded half to even on
    ''' read, so 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ExciseDutyPercentage
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then
                    Throw New ExpressionFoundException("ExciseDutyPercentage")
                Else
                    ' A caller wanting a fractional rate cannot keep the fraction here. Assigning
                    ' 6.5 with implicit conversion gives 6 and 9.5 gives 10 before the setter
                    ' runs, because Integer conversion rounds half to even.
                    m_ExciseDutyPercentage = Value
                    Me.DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
                    Me.AssignmentParams(("@param_ExciseDutyPercentage")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set.
    ''' </summary>
    Public Property AckConfirmationdate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_AckConfirmationdate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then
                    Throw New ExpressionFoundException("AckConfirmationdate")
                Else
                    ' Confirmation date and user are separate properties. Setting the date does
                    ' not capture a user, and setting the user does not stamp a date.
                    m_AckConfirmationdate = Value
                    Me.DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
                    Me.AssignmentParams(("@param_AckConfirmationdate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String user name, stored independently of AckConfirmationdate.
    ''' </summary>
    Public Property AckConfirmationUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_AckConfirmationUser
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then
                    Throw New ExpressionFoundException("AckConfirmationUser")
                Else
                    ' The user text goes into AssignmentParams exactly as passed and is not
                    ' compared with Username.
                    m_AckConfirmationUser = Value
                    Me.DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
                    Me.AssignmentParams(("@param_AckConfirmationUser")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                Else
                    ' A release date can be set while IsBatchLocked is True, because neither
                    ' setter consults the other field.
                    m_BatchReleasedDate = Value
                    Me.DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    Me.AssignmentParams(("@param_BatchReleasedDate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String user name, stored independently of BatchReleasedDate.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                Else
                    ' Setting Nothing after a value was read stores Nothing and marks the field
                    ' dirty, which is how the release user is cleared in this class.
                    m_BatchReleasedUser = Value
                    Me.DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    Me.AssignmentParams(("@param_BatchReleasedUser")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag read with CBool, where nonzero means True.
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            ' This getter fails while IsAffected is True, like the others. A status check on such
            ' an instance raises NoCurrentH_SaleInformationException instead of returning False.
            If Not Me.IsAffected Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
                    Throw New ExpressionFoundException("FAUpdatedStatus")
                Else
                    m_FAUpdatedStatus = Value
                    Me.DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                    Me.AssignmentParams(("@param_FAUpdatedStatus")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag that is independent of FAUpdatedStatus. Both can be True at once.
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
                    Throw New ExpressionFoundException("FACancelledStatus")
                Else
                    ' Setting this flag to True does not set Cancelleddate, Cancelledtime or
                    ' Usercancelled.
                    m_FACancelledStatus = Value
                    Me.DirtyFields("FACancelledStatus") = "FACancelledStatus"
                    Me.AssignmentParams(("@param_FACancelledStatus")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date that holds the default Date until read or set.
    ''' </summary>
    Public Property IssuedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_IssuedDate
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    Throw New ExpressionFoundException("IssuedDate")
                Else
                    ' Worked case: assigning Date.Now stores the current date and time down to the
                    ' tick. Nothing truncates it to the date part.
                    m_IssuedDate = Value
                    Me.DirtyFields("IssuedDate") = "IssuedDate"
                    Me.AssignmentParams(("@param_IssuedDate")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String user name, stored independently of IssuedDate.
    ''' </summary>
    Public Property IssuedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_IssuedUser
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IssuedUser") Then
                    Throw New ExpressionFoundException("IssuedUser")
                Else
                    ' The text keeps its casing and spacing, so "Op" and "op" are different values
                    ' wherever they are compared.
                    m_IssuedUser = Value
                    Me.DirtyFields("IssuedUser") = "IssuedUser"
                    Me.AssignmentParams(("@param_IssuedUser")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer that accepts any value, including 0 and negatives.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    Throw New ExpressionFoundException("ShiftNumber")
                Else
                    ' The number is not derived from Billtime or any clock, so the shift is
                    ' whatever the caller assigns.
                    m_ShiftNumber = Value
                    Me.DirtyFields("ShiftNumber") = "ShiftNumber"
                    Me.AssignmentParams(("@param_ShiftNumber")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double part of a split payment, alongside the other Split amounts.
    ''' </summary>
    Public Property SplitChequeAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SplitChequeAmt
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then
                    Throw New ExpressionFoundException("SplitChequeAmt")
                Else
                    ' Worked case: cash 50, card 30 and cheque 20 make 100 only in the caller's
                    ' arithmetic. This is one more independent entry, and no other Split amount
                    ' changes when it does.
                    m_SplitChequeAmt = Value
                    Me.DirtyFields("SplitChequeAmt") = "SplitChequeAmt"
                    Me.AssignmentParams(("@param_SplitChequeAmt")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, so only 0 to 255 fits. On read, CByte throws OverflowException for 256 or a negative
    ''' value and rounds 2.5 to 2.
    ''' </summary>
    Public Property BillMode() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_BillMode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillMode") Then
                    Throw New ExpressionFoundException("BillMode")
                Else
                    ' Worked case: converting the Integer 300 to Byte throws OverflowException in
                    ' the caller before this setter runs, so neither the field nor any dictionary
                    ' entry changes. 255 is the largest value that can reach here.
                    m_BillMode = Value
                    Me.DirtyFields("BillMode") = "BillMode"
                    Me.AssignmentParams(("@param_BillMode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text, set independently of the other cancellation fields.
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If Not Me.IsAffected Then
                Return m_CancelRemark
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    Throw New ExpressionFoundException("CancelRemark")
                Else
                    ' A remark can be set on a bill whose Cancelleddate is still Date.MinValue,
                    ' because no cancellation state is required.
                    m_CancelRemark = Value
                    Me.DirtyFields("CancelRemark") = "CancelRemark"
                    Me.AssignmentParams(("@param_CancelRemark")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag. Nothing here ties it to the Split amounts, so it can be False while they hold
    ''' values.
    ''' </summary>
    Public Property IsSplitPayment() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsSplitPayment
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsSplitPayment") Then
                    Throw New ExpressionFoundException("IsSplitPayment")
                Else
                    ' Setting False does not clear any Split amount. The amounts keep their values
                    ' and their pending parameter entries.
                    m_IsSplitPayment = Value
                    Me.DirtyFields("IsSplitPayment") = "IsSplitPayment"
                    Me.AssignmentParams(("@param_IsSplitPayment")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, unlike the String Customercode. The reader rounds a fractional column value with
    ''' CInt.
    ''' </summary>
    Public Property SalesRepCustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesRepCustomerCode
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then
                    Throw New ExpressionFoundException("SalesRepCustomerCode")
                Else
                    ' Only this Integer is written. Customercode is not updated from it, so after
                    ' a set the two can point to different customers.
                    m_SalesRepCustomerCode = Value
                    Me.DirtyFields("SalesRepCustomerCode") = "SalesRepCustomerCode"
                    Me.AssignmentParams(("@param_SalesRepCustomerCode")) = Value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException
            End If
        End Set
    End Property
#End Region
#End Region

    ''' <summary>
    ''' Backing fields for the properties above. They have no initialisers, so before any read they
    ''' hold 0, False, Nothing or the default Date.
    ''' </summary>
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' These fields are Private. Derived classes reach them only through the properties and their
    ''' guards, and a derived override of SetFieldValuesToFieldMembers cannot assign them directly,
    ''' so it has to call the base version to fill them.
    ''' </summary>
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' Date fields start as Date.MinValue, and the getters return that value until a non-NULL
    ''' column or a set replaces it.
    ''' </summary>
    Private m_BillDate As Date
    Private m_BillNumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_Billtime As Date
    Private m_Discountamount As Double
    Private m_Discountpercentage As Double
    Private m_Billamount As Double
    Private m_Salesmancode As Integer
    Private m_Username As String
    Private m_Customercode As String
    Private m_Customername As String
    Private m_Doctorcode As Integer
    Private m_Doctorname As String
    Private m_Additionalinformation As String
    Private m_Creditcardnumber As String
    Private m_Creditcardinformation As String
    Private m_Transactionvalidity As Integer
    Private m_Cancelleddate As Date
    Private m_Address As String
    Private m_Amounttendered As Double
    Private m_OrderID As Integer
    Private m_Cardtype As Integer
    Private m_Couponvalue As Double
    Private m_Margin As Double
    Private m_Usercancelled As String
    Private m_Cancelledtime As Date
    Private m_Namemodified As Integer
    Private m_Rstpercentage As Double
    Private m_Rstamount As Double
    Private m_Deliverytype As Integer
    Private m_Patientname As String
    Private m_Deliveryperson As String
    Private m_Returnbillnumber As String
    Private m_Returnbilldate As Date
    Private m_Chargecode1 As String
    Private m_Chargeamount1 As Double
    Private m_Chargepercentage1 As Double
    Private m_Chargecode2 As String
    Private m_Chargeamount2 As Double
    Private m_Chargepercentage2 As Double
    Private m_Servicechargepercentage As Double
    Private m_Servicechargeamount As Double
    Private m_Lastsaledate As Date
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    ''' <summary>
    ''' This is the one Single field, while the amount fields around it are Double. Arithmetic
    ''' mixing ROD with them widens ROD to Double and carries its narrowing error along.
    ''' </summary>
    Private m_ROD As Single
    Private m_Splitcashamt As Double
    Private m_Splitcardamt As Double
    Private m_Splitcouponamt As Double
    Private m_Splitcreditamt As Double
    Private m_AdjustedReturnValue As Double
    Private m_Totalsavings As Double
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_DueDate As Date
    Private m_OrderNumber As String
    Private m_OrderDate As Date
    Private m_BankCode As Integer
    Private m_OtherCredit As Double
    Private m_OtherDebit As Double
    Private m_TotalFreeQty As Double
    Private m_FirstSalesAmount As Double
    Private m_FirstSalesTax As Double
    Private m_SecondSalesAmount As Double
    Private m_SecondSalesTax As Double
    Private m_DivisionCode As String
    ''' <summary>
    ''' Boolean fields start as False, the same value CBool gives for a 0 column, so a fresh
    ''' instance and a row holding 0 look alike.
    ''' </summary>
    Private m_DCProcessedTag As Boolean
    Private m_ProductDiscountAmount As Double
    Private m_IsPickListGen As Boolean
    Private m_CreditNoteAmount As Double
    Private m_DebitNoteAmount As Double
    Private m_StoreCode As Integer
    Private m_CSTType As Integer
    Private m_PrintCount As Integer
    Private m_DeliverySalesRep As Integer
    Private m_IsBatchLocked As Boolean
    Private m_Remarks As String
    Private m_CheckFreeStockInBill As Boolean
    Private m_CheckBatchFreeStock As Boolean
    Private m_AreaCode As Integer
    Private m_ExciseDutyPercentage As Integer
    Private m_AckConfirmationdate As Date
    Private m_AckConfirmationUser As String
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_IssuedDate As Date
    Private m_IssuedUser As String
    Private m_ShiftNumber As Integer
    Private m_SplitChequeAmt As Double
    ''' <summary>
    ''' This is the one Byte field, and the only one whose read can overflow on a number as small as
    ''' 256.
    ''' </summary>
    Private m_BillMode As Byte
    Private m_CancelRemark As String
    Private m_IsSplitPayment As Boolean
    ''' <summary>
    ''' None of these fields is marked NonSerialized, so serializing an instance writes all of them,
    ''' including values assigned through setters.
    ''' </summary>
    Private m_SalesRepCustomerCode As Integer

#Region "Constructors"
    ''' <summary>
    ''' Binds the instance to Connection and, if given, Transaction without reading any row.
    ''' MyBase.New runs first and Table is assigned only after it returns, so the base constructor
    ''' runs before Table holds "H_SaleInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Transaction is forwarded as given and reaches the base constructor as Nothing when
        ' omitted. Being Protected, this constructor is called only from a derived constructor's
        ' MyBase.New, which must be that constructor's first statement.
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same table name. A derived class that needs another table
        ' has to set Table after calling one of them.
        Me.Table = "H_SaleInformation"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base constructor unchanged, and
    ''' IsLockRequired defaults to False. What Condition selects is decided there. As in the first
    ''' constructor, Table is assigned only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is neither inspected nor changed here. A call is matched to this overload or
        ' the first one by whether its first argument is a String or a connection.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set Table unconditionally. A derived constructor that assigns Table
        ' after calling one of them overwrites this value.
        Me.Table = "H_SaleInformation"
    End Sub
#End Region

#Region "Reader Set Function"
    ''' <summary>
    ''' Copies the current row of Reader into the m_ fields directly and bypasses the property
    ''' setters. Nothing is added to DirtyFields or AssignmentParams, and neither the IsAffected nor
    ''' the ExpressionParams check applies. Reader must already be positioned on a row, because this
    ''' method never calls Read. Every column named below must exist in the result set, since
    ''' GetOrdinal throws on a name it cannot find.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A failure at any column, such as a missing name or a failed conversion, stops the copy
        ' there. Fields before that column already hold the new row's values and fields after it
        ' keep their old ones, so the instance can end up holding a mix of two rows.
        Try
            ' A NULL column is skipped, not cleared. The field keeps what it held before: 0,
            ' False, Nothing or the default Date on a fresh instance, or the previous row's value
            ' on an instance that is read twice.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CInt rounds a fractional value half to even, so 2.5 becomes 2 and 3.5 becomes 4.
                ' A value outside the Integer range throws OverflowException, which ends the copy
                ' as described above.
                m_SeriesTransID = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            ' Each column is looked up by name twice, once for IsDBNull and once for GetValue. The
            ' two literals must stay identical, or the null test and the value come from different
            ' columns, or a lookup fails.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
            End If
            ' Column order in the result set does not matter because each column is found by name.
            ' Extra columns in the row are simply not read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                ' CDate keeps both the date and time parts of the column value.
                m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            End If
            ' Worked case: a column value of 2147483647.5 rounds half to even to 2147483648, which
            ' is outside the Integer range. The copy stops here with OverflowException even though
            ' the unrounded value looked in range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CInt(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            End If
            ' A NULL column leaves the String field as Nothing, not an empty string.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                ' CStr formats a numeric column with the current culture, so a column holding 12.5
                ' can come back as "12.5" or "12,5" depending on the machine's settings.
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) Then
                ' A Date column converts directly. A String column would be parsed with the
                ' current culture, so the same text can give different dates on machines with
                ' different settings.
                m_Billtime = CDate(Reader.GetValue(Reader.GetOrdinal("Billtime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                ' CDbl turns a Decimal column into the nearest Double, so a stored 19.99 becomes
                ' the Double closest to 19.99, not 19.99 exactly.
                m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) Then
                m_Billamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Billamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                ' A String column holding "12" also converts, because CInt parses text. Text that
                ' is not a number throws InvalidCastException and ends the copy.
                m_Salesmancode = CInt(Reader.GetValue(Reader.GetOrdinal("Salesmancode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                m_Username = CStr(Reader.GetValue(Reader.GetOrdinal("Username")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                m_Customercode = CStr(Reader.GetValue(Reader.GetOrdinal("Customercode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
                m_Customername = CStr(Reader.GetValue(Reader.GetOrdinal("Customername")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then
                m_Doctorcode = CInt(Reader.GetValue(Reader.GetOrdinal("Doctorcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) Then
                m_Doctorname = CStr(Reader.GetValue(Reader.GetOrdinal("Doctorname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) Then
                m_Additionalinformation = CStr(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then
                m_Creditcardnumber = CStr(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) Then
                m_Creditcardinformation = CStr(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
                m_Transactionvalidity = CInt(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                ' Worked case: on an instance read twice, a NULL Cancelleddate in the second row
                ' leaves the first row's date in place. A bill that was never cancelled can then
                ' show a carried-over cancellation date.
                m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then
                m_Address = CStr(Reader.GetValue(Reader.GetOrdinal("Address")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) Then
                ' Reading does not clear AssignmentParams. Worked case: after Amounttendered is
                ' set to 50 and a row holding 70 is read, the getter returns 70 while
                ' "@param_Amounttendered" still holds 50.
                m_Amounttendered = CDbl(Reader.GetValue(Reader.GetOrdinal("Amounttendered")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) Then
                m_OrderID = CInt(Reader.GetValue(Reader.GetOrdinal("OrderID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then
                m_Cardtype = CInt(Reader.GetValue(Reader.GetOrdinal("Cardtype")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) Then
                m_Couponvalue = CDbl(Reader.GetValue(Reader.GetOrdinal("Couponvalue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = CDbl(Reader.GetValue(Reader.GetOrdinal("Margin")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) Then
                ' A Boolean column here converts through CInt to -1 for True and 0 for False,
                ' following the numeric value VB gives True.
                m_Namemodified = CInt(Reader.GetValue(Reader.GetOrdinal("Namemodified")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) Then
                m_Rstpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) Then
                m_Rstamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Rstamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) Then
                m_Deliverytype = CInt(Reader.GetValue(Reader.GetOrdinal("Deliverytype")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) Then
                m_Patientname = CStr(Reader.GetValue(Reader.GetOrdinal("Patientname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) Then
                m_Deliveryperson = CStr(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) Then
                m_Returnbillnumber = CStr(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) Then
                m_Returnbilldate = CDate(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) Then
                m_Chargecode1 = CStr(Reader.GetValue(Reader.GetOrdinal("Chargecode1")))
            End If
            ' If a conversion fails here, Chargecode1 already holds the new row's code while
            ' Chargeamount1 and Chargepercentage1 keep their old values, splitting slot 1 across
            ' two rows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) Then
                m_Chargeamount1 = CDbl(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) Then
                m_Chargepercentage1 = CDbl(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) Then
                m_Chargecode2 = CStr(Reader.GetValue(Reader.GetOrdinal("Chargecode2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) Then
                m_Chargeamount2 = CDbl(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) Then
                m_Chargepercentage2 = CDbl(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) Then
                m_Servicechargepercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) Then
                m_Servicechargeamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) Then
                m_Lastsaledate = CDate(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                ' Worked case: a Totalitems column of 3.5 becomes 4, and 4.5 also becomes 4,
                ' because CInt rounds to the even neighbour.
                m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            End If
            ' Worked case: a column value of 16777217 reads as 16777216, because that integer
            ' needs more precision than a Single holds.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
                ' CSng narrows the column value and drops digits beyond about seven significant
                ' ones.
                m_ROD = CSng(Reader.GetValue(Reader.GetOrdinal("ROD")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) Then
                m_Splitcashamt = CDbl(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) Then
                m_Splitcardamt = CDbl(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) Then
                m_Splitcouponamt = CDbl(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) Then
                m_Splitcreditamt = CDbl(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) Then
                m_AdjustedReturnValue = CDbl(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) Then
                m_Totalsavings = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalsavings")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then
                ' CDbl on any numeric column succeeds, so above this point failures come from
                ' missing names, the Integer conversions or text that cannot be parsed. A failure
                ' here leaves all the amounts above already replaced.
                m_DueDate = CDate(Reader.GetValue(Reader.GetOrdinal("DueDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
                m_OrderNumber = CStr(Reader.GetValue(Reader.GetOrdinal("OrderNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                m_OrderDate = CDate(Reader.GetValue(Reader.GetOrdinal("OrderDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = CInt(Reader.GetValue(Reader.GetOrdinal("BankCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) Then
                m_OtherCredit = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherCredit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) Then
                m_OtherDebit = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherDebit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) Then
                m_FirstSalesAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) Then
                m_FirstSalesTax = CDbl(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) Then
                m_SecondSalesAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) Then
                m_SecondSalesTax = CDbl(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")) Then
                ' CBool maps any nonzero numeric value to True and 0 to False.
                m_DCProcessedTag = CBool(Reader.GetValue(Reader.GetOrdinal("DCProcessedTag")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) Then
                m_ProductDiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) Then
                ' A String column holding "True" or "False" also converts through CBool. Other
                ' text that CBool cannot interpret throws InvalidCastException.
                m_IsPickListGen = CBool(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) Then
                m_CreditNoteAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) Then
                m_DebitNoteAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
                m_StoreCode = CInt(Reader.GetValue(Reader.GetOrdinal("StoreCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then
                m_CSTType = CInt(Reader.GetValue(Reader.GetOrdinal("CSTType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                ' Reading PrintCount from a row adds nothing to DirtyFields, so a later PrintCount
                ' += 1 records only that increment as the change.
                m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) Then
                m_DeliverySalesRep = CInt(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then
                ' The reader does not consult IsBatchLocked, so a row marked locked still loads
                ' all its fields.
                m_IsBatchLocked = CBool(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) Then
                m_CheckFreeStockInBill = CBool(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) Then
                m_CheckBatchFreeStock = CBool(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
                m_AreaCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) Then
                ' This column is percentage-named but lands in an Integer through CInt, so 7.5
                ' reads as 8.
                m_ExciseDutyPercentage = CInt(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) Then
                m_AckConfirmationdate = CDate(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) Then
                m_AckConfirmationUser = CStr(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
                m_FAUpdatedStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
                m_FACancelledStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
                m_IssuedDate = CDate(Reader.GetValue(Reader.GetOrdinal("IssuedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) Then
                m_IssuedUser = CStr(Reader.GetValue(Reader.GetOrdinal("IssuedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
                m_ShiftNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) Then
                m_SplitChequeAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt")))
            End If
            ' Worked case: a column value of 254.5 reads as 254, but 255.5 rounds half to even to
            ' 256 and overflows. BillMode can therefore fail on a value that looks in range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMode")) Then
                ' CByte throws OverflowException outside 0 to 255, which ends the copy at this
                ' column.
                m_BillMode = CByte(Reader.GetValue(Reader.GetOrdinal("BillMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
                m_CancelRemark = CStr(Reader.GetValue(Reader.GetOrdinal("CancelRemark")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) Then
                m_IsSplitPayment = CBool(Reader.GetValue(Reader.GetOrdinal("IsSplitPayment")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) Then
                ' This is the last column. Reaching the end means each field above was either
                ' replaced from the row or, for a NULL column, left as it was.
                m_SalesRepCustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode")))
            End If
        Catch ex As Exception
            ' No field is restored before the exception leaves, so a caller that catches it is
            ' holding a partly copied row.
            Throw ex
        End Try
    End Sub
#End Region

End Class
