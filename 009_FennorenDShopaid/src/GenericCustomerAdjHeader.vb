''' <summary>
''' Base for the CustomerAdjHeader row wrapper. Each property is guarded by IsAffected, and each
''' setter records the change in DirtyFields and AssignmentParams under the exact column name. A
''' property, its field, its column name and its parameter name must therefore be renamed together.
''' </summary>
<Serializable()> Public MustInherit Class GenericCustomerAdjHeader
    Inherits GenericWrapper

#Region " Member Variables "

    ''' <summary>
    ''' Every m_ member is Private, so only the property setters below and
    ''' SetFieldValuesToFieldMembers write it. Until one of them runs, each member holds its type
    ''' default: 0 for numbers, Nothing for strings and Date.MinValue for dates.
    ''' </summary>
    Private m_CustomerCode As Integer
    ''' <summary>
    ''' String members start as Nothing rather than as any text. TransNo, SeriesName and the other
    ''' String properties therefore return Nothing on an object that has been neither loaded nor
    ''' set.
    ''' </summary>
    Private m_TransNo As String
    ''' <summary>
    ''' Integer members such as this one cannot hold a NULL. A value of 0 may mean a stored 0 or a
    ''' column that was never filled.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_SeriesName As String
    Private m_AdjustmentNumber As Integer
    ''' <summary>
    ''' AdjustmentDate and AdjustmentTime are two independent Date members. Each carries both a date
    ''' part and a time part, and nothing in this class strips either part.
    ''' </summary>
    Private m_AdjustmentDate As Date
    Private m_AdjustmentTime As Date
    ''' <summary>
    ''' The three Byte members, AdjustmentMode, TransactionValidity and CreditNoteMode, can only
    ''' hold 0 to 255. That range limits both what the setters accept and what a load can convert.
    ''' </summary>
    Private m_AdjustmentMode As Byte
    ''' <summary>
    ''' The nine Double members hold quantities and amounts as binary floating point. A value such
    ''' as 0.1 is therefore held only approximately.
    ''' </summary>
    Private m_TotalQuantity As Double
    Private m_TotalFreeQty As Double
    Private m_AcceptedQuantity As Double
    Private m_RejectedQuantity As Double
    Private m_DiscAmt As Double
    Private m_OverallDisc As Double
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_UserName As String
    Private m_TransactionValidity As Byte
    Private m_CreditNoteMode As Byte
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' CancellationDate and CancelledUser are plain members with no link to each other. Setting one
    ''' neither sets nor clears the other.
    ''' </summary>
    Private m_CancellationDate As Date
    Private m_CancelledUser As String
    Private m_CreditNoteNumber As String
    Private m_CreditNoteDate As Date
    ''' <summary>
    ''' PrintCount is an ordinary Integer member, and nothing in this class increments it.
    ''' </summary>
    Private m_PrintCount As Integer
    Private m_ReferenceBillNo As String
    ''' <summary>
    ''' The member keeps the same "BIll" spelling as its property and its column.
    ''' </summary>
    Private m_ReferenceBIllDate As Date

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so nothing the base constructor runs can
    ''' see this table name. Anything that needs it must run after construction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' When Transaction is omitted it arrives as Nothing and is handed to the base as Nothing.
        ' No transaction is created here.
        MyBase.New(Connection, Transaction)

        ' The table name is a literal string that must match the database table exactly. The
        ' second constructor repeats the same literal, so a rename must change both.
        Table = "CustomerAdjHeader"

    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged. As in the other
    ''' constructor, Table is set only once the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Keep this literal identical to the one in the first constructor, or the two overloads
        ' would address different tables.
        Table = "CustomerAdjHeader"

    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Reading any property throws NoCurrentCustomerAdjHeaderException while IsAffected is true, so
    ''' callers must check IsAffected before touching the record. The same guard repeats in every
    ''' property below.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get

            ' The guard is tested first, so the member is never read while IsAffected is true.
            If Not Me.IsAffected Then

                ' The getter returns only the in-memory member and does not go back to the
                ' database. It reflects the last load or the last successful set, whichever came
                ' later.
                Return m_CustomerCode

            Else

                ' The exception is created with no arguments, so it does not name the property
                ' that was read. Telling CustomerCode apart from the others needs the stack trace.
                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Integer)

            ' Setting is refused under the same condition, and nothing is changed before the
            ' throw.
            If Not Me.IsAffected Then

                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The setter throws rather than letting both reach the save, and the
                ' member keeps its old value.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then

                    ' ExpressionFoundException carries the column name, e.g. "CustomerCode", which
                    ' tells the caller which expression binding blocked the set.
                    ' NoCurrentCustomerAdjHeaderException carries no name.
                    Throw New ExpressionFoundException("CustomerCode")

                Else

                    ' The new value is not compared with the old one. Assigning the value already
                    ' held still marks the field dirty and queues a parameter.
                    m_CustomerCode = Value

                    ' DirtyFields is keyed and valued by the column name, so setting a field twice
                    ' leaves one entry. In AssignmentParams the last value wins.
                    DirtyFields("CustomerCode") = "CustomerCode"

                    ' The parameter name is "@param_" followed by the column name, e.g.
                    ' "@param_CustomerCode". It must match the key checked in ExpressionParams
                    ' above.
                    AssignmentParams("@param_CustomerCode") = Value

                End If

            Else

                ' This throw is reached before the ExpressionParams check. With IsAffected true,
                ' the caller sees NoCurrentCustomerAdjHeaderException even if an expression is
                ' also bound to the column.
                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property TransNo() As String
        Get

            If Not Me.IsAffected Then

                Return m_TransNo

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                ' The key must exactly match the "@param_" name written below. If the two
                ' differed, the setter could queue a plain value for a column already bound to an
                ' expression.
                If ExpressionParams.ContainsKey("@param_TransNo") Then

                    Throw New ExpressionFoundException("TransNo")

                Else

                    ' Nothing is accepted and stored as is, and AssignmentParams receives Nothing
                    ' as the value. This setter does not convert it to DBNull.
                    m_TransNo = Value

                    ' This key is also the column name that GetOrdinal looks up in the load
                    ' method, so the two spellings must agree.
                    DirtyFields("TransNo") = "TransNo"

                    AssignmentParams("@param_TransNo") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property SeriesTransId() As Integer
        Get

            If Not Me.IsAffected Then

                Return m_SeriesTransId

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then

                    Throw New ExpressionFoundException("SeriesTransId")

                Else

                    ' SeriesTransId and SeriesName are set independently, and nothing here checks
                    ' that they belong together.
                    m_SeriesTransId = Value

                    DirtyFields("SeriesTransId") = "SeriesTransId"

                    AssignmentParams("@param_SeriesTransId") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property SeriesName() As String
        Get

            If Not Me.IsAffected Then

                Return m_SeriesName

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_SeriesName") Then

                    Throw New ExpressionFoundException("SeriesName")

                Else

                    ' No length check is made. A string longer than the column allows is accepted
                    ' here, and only the database can reject it.
                    m_SeriesName = Value

                    DirtyFields("SeriesName") = "SeriesName"

                    AssignmentParams("@param_SeriesName") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property AdjustmentNumber() As Integer
        Get

            If Not Me.IsAffected Then

                Return m_AdjustmentNumber

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then

                    Throw New ExpressionFoundException("AdjustmentNumber")

                Else

                    ' Any Integer is stored, including 0 and negative numbers, with no check of
                    ' uniqueness or sequence.
                    m_AdjustmentNumber = Value

                    DirtyFields("AdjustmentNumber") = "AdjustmentNumber"

                    AssignmentParams("@param_AdjustmentNumber") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property AdjustmentDate() As Date
        Get

            If Not Me.IsAffected Then

                Return m_AdjustmentDate

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then

                    Throw New ExpressionFoundException("AdjustmentDate")

                Else

                    ' The whole Date is stored, time part included. Assigning Now, for example,
                    ' keeps both the day and the clock time in AdjustmentDate.
                    m_AdjustmentDate = Value

                    DirtyFields("AdjustmentDate") = "AdjustmentDate"

                    AssignmentParams("@param_AdjustmentDate") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    ''' <summary>
    ''' The time is held in a Date separate from AdjustmentDate. Each is stored and saved on its
    ''' own, and neither setter adjusts the other.
    ''' </summary>
    Public Property AdjustmentTime() As Date
        Get

            If Not Me.IsAffected Then

                Return m_AdjustmentTime

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then

                    Throw New ExpressionFoundException("AdjustmentTime")

                Else

                    ' Likewise, the date part of the value passed in is kept here. The setter does
                    ' not reduce the value to a time of day.
                    m_AdjustmentTime = Value

                    DirtyFields("AdjustmentTime") = "AdjustmentTime"

                    AssignmentParams("@param_AdjustmentTime") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Byte from 0 to 255 without checking which codes are meaningful.
    ''' TransactionValidity and CreditNoteMode behave the same way.
    ''' </summary>
    Public Property AdjustmentMode() As Byte
        Get

            If Not Me.IsAffected Then

                Return m_AdjustmentMode

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Byte)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then

                    Throw New ExpressionFoundException("AdjustmentMode")

                Else

                    ' Because the parameter is a Byte, a caller passing an Integer such as 300
                    ' fails at the conversion under VB's default overflow checking, before this
                    ' line runs.
                    m_AdjustmentMode = Value

                    DirtyFields("AdjustmentMode") = "AdjustmentMode"

                    AssignmentParams("@param_AdjustmentMode") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    ''' <summary>
    ''' The quantity and amount setters apply no range or consistency check, and negative values are
    ''' accepted. Nothing here ties TotalQuantity to AcceptedQuantity plus RejectedQuantity, or
    ''' TotalAmount to GrossAmount and VatAmount.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get

            If Not Me.IsAffected Then

                Return m_TotalQuantity

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then

                    Throw New ExpressionFoundException("TotalQuantity")

                Else

                    ' Any Double is stored, including NaN and positive or negative infinity,
                    ' because no range comparison is made.
                    m_TotalQuantity = Value

                    DirtyFields("TotalQuantity") = "TotalQuantity"

                    AssignmentParams("@param_TotalQuantity") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property TotalFreeQty() As Double
        Get

            If Not Me.IsAffected Then

                Return m_TotalFreeQty

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then

                    Throw New ExpressionFoundException("TotalFreeQty")

                Else

                    ' TotalFreeQty is kept apart from TotalQuantity. Setting it neither adds to
                    ' nor subtracts from the total.
                    m_TotalFreeQty = Value

                    DirtyFields("TotalFreeQty") = "TotalFreeQty"

                    AssignmentParams("@param_TotalFreeQty") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property AcceptedQuantity() As Double
        Get

            If Not Me.IsAffected Then

                Return m_AcceptedQuantity

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then

                    Throw New ExpressionFoundException("AcceptedQuantity")

                Else

                    ' AcceptedQuantity and RejectedQuantity are stored separately. For example,
                    ' setting them to 8 and 2 leaves TotalQuantity at whatever it held before, not
                    ' 10.
                    m_AcceptedQuantity = Value

                    DirtyFields("AcceptedQuantity") = "AcceptedQuantity"

                    AssignmentParams("@param_AcceptedQuantity") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property RejectedQuantity() As Double
        Get

            If Not Me.IsAffected Then

                Return m_RejectedQuantity

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_RejectedQuantity") Then

                    Throw New ExpressionFoundException("RejectedQuantity")

                Else

                    m_RejectedQuantity = Value

                    DirtyFields("RejectedQuantity") = "RejectedQuantity"

                    AssignmentParams("@param_RejectedQuantity") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property DiscAmt() As Double
        Get

            If Not Me.IsAffected Then

                Return m_DiscAmt

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_DiscAmt") Then

                    Throw New ExpressionFoundException("DiscAmt")

                Else

                    ' DiscAmt and OverallDisc are two separate members. Nothing here adds them
                    ' together or applies either one to GrossAmount.
                    m_DiscAmt = Value

                    DirtyFields("DiscAmt") = "DiscAmt"

                    AssignmentParams("@param_DiscAmt") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property OverallDisc() As Double
        Get

            If Not Me.IsAffected Then

                Return m_OverallDisc

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_OverallDisc") Then

                    Throw New ExpressionFoundException("OverallDisc")

                Else

                    m_OverallDisc = Value

                    DirtyFields("OverallDisc") = "OverallDisc"

                    AssignmentParams("@param_OverallDisc") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property GrossAmount() As Double
        Get

            If Not Me.IsAffected Then

                Return m_GrossAmount

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_GrossAmount") Then

                    Throw New ExpressionFoundException("GrossAmount")

                Else

                    ' Changing GrossAmount does not recompute VatAmount or TotalAmount. Each of
                    ' those must be set separately if it should change too.
                    m_GrossAmount = Value

                    DirtyFields("GrossAmount") = "GrossAmount"

                    AssignmentParams("@param_GrossAmount") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property VatAmount() As Double
        Get

            If Not Me.IsAffected Then

                Return m_VatAmount

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_VatAmount") Then

                    Throw New ExpressionFoundException("VatAmount")

                Else

                    m_VatAmount = Value

                    DirtyFields("VatAmount") = "VatAmount"

                    AssignmentParams("@param_VatAmount") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property TotalAmount() As Double
        Get

            If Not Me.IsAffected Then

                Return m_TotalAmount

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Double)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalAmount") Then

                    Throw New ExpressionFoundException("TotalAmount")

                Else

                    ' For example, moving GrossAmount from 100 to 120 without setting TotalAmount
                    ' leaves m_TotalAmount at its old value. TotalAmount is then neither marked
                    ' dirty nor queued.
                    m_TotalAmount = Value

                    DirtyFields("TotalAmount") = "TotalAmount"

                    AssignmentParams("@param_TotalAmount") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property UserName() As String
        Get

            If Not Me.IsAffected Then

                Return m_UserName

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_UserName") Then

                    Throw New ExpressionFoundException("UserName")

                Else

                    ' The name is stored exactly as passed. Loaded values keep any padding, so
                    ' comparing a loaded "ab  " with "ab" using = gives False.
                    m_UserName = Value

                    DirtyFields("UserName") = "UserName"

                    AssignmentParams("@param_UserName") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property TransactionValidity() As Byte
        Get

            If Not Me.IsAffected Then

                Return m_TransactionValidity

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Byte)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then

                    Throw New ExpressionFoundException("TransactionValidity")

                Else

                    ' As with AdjustmentMode, any Byte is accepted. This class does not decide
                    ' which codes carry meaning.
                    m_TransactionValidity = Value

                    DirtyFields("TransactionValidity") = "TransactionValidity"

                    AssignmentParams("@param_TransactionValidity") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property CreditNoteMode() As Byte
        Get

            If Not Me.IsAffected Then

                Return m_CreditNoteMode

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Byte)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreditNoteMode") Then

                    Throw New ExpressionFoundException("CreditNoteMode")

                Else

                    m_CreditNoteMode = Value

                    DirtyFields("CreditNoteMode") = "CreditNoteMode"

                    AssignmentParams("@param_CreditNoteMode") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property TerminalNumber() As Integer
        Get

            If Not Me.IsAffected Then

                Return m_TerminalNumber

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then

                    Throw New ExpressionFoundException("TerminalNumber")

                Else

                    ' TerminalNumber is stored as given. This class does not fill it in from the
                    ' machine it runs on.
                    m_TerminalNumber = Value

                    DirtyFields("TerminalNumber") = "TerminalNumber"

                    AssignmentParams("@param_TerminalNumber") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    ''' <summary>
    ''' The field has no NULL state. A NULL column on load leaves whatever the member already held,
    ''' which on a fresh object is Date.MinValue (midnight, 1 January of year 1).
    ''' </summary>
    Public Property CancellationDate() As Date
        Get

            If Not Me.IsAffected Then

                Return m_CancellationDate

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CancellationDate") Then

                    Throw New ExpressionFoundException("CancellationDate")

                Else

                    ' This setter has no way to queue a NULL. Assigning Date.MinValue queues
                    ' Date.MinValue itself as the parameter value.
                    m_CancellationDate = Value

                    DirtyFields("CancellationDate") = "CancellationDate"

                    AssignmentParams("@param_CancellationDate") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property CancelledUser() As String
        Get

            If Not Me.IsAffected Then

                Return m_CancelledUser

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CancelledUser") Then

                    Throw New ExpressionFoundException("CancelledUser")

                Else

                    ' CancelledUser is independent of UserName, and setting one never copies a
                    ' value into the other.
                    m_CancelledUser = Value

                    DirtyFields("CancelledUser") = "CancelledUser"

                    AssignmentParams("@param_CancelledUser") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property CreditNoteNumber() As String
        Get

            If Not Me.IsAffected Then

                Return m_CreditNoteNumber

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreditNoteNumber") Then

                    Throw New ExpressionFoundException("CreditNoteNumber")

                Else

                    ' CreditNoteNumber is a String, so leading zeros such as "007" survive, where
                    ' an Integer member would drop them.
                    m_CreditNoteNumber = Value

                    DirtyFields("CreditNoteNumber") = "CreditNoteNumber"

                    AssignmentParams("@param_CreditNoteNumber") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property CreditNoteDate() As Date
        Get

            If Not Me.IsAffected Then

                Return m_CreditNoteDate

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreditNoteDate") Then

                    Throw New ExpressionFoundException("CreditNoteDate")

                Else

                    ' CreditNoteDate is stored apart from AdjustmentDate and CancellationDate, and
                    ' none of those three setters touches the others.
                    m_CreditNoteDate = Value

                    DirtyFields("CreditNoteDate") = "CreditNoteDate"

                    AssignmentParams("@param_CreditNoteDate") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property PrintCount() As Integer
        Get

            If Not Me.IsAffected Then

                Return m_PrintCount

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_PrintCount") Then

                    Throw New ExpressionFoundException("PrintCount")

                Else

                    ' The caller must pass the full new count, e.g. read 2 and assign 3. Assigning
                    ' 1 is also accepted and lowers the count.
                    m_PrintCount = Value

                    DirtyFields("PrintCount") = "PrintCount"

                    AssignmentParams("@param_PrintCount") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    Public Property ReferenceBillNo() As String
        Get

            If Not Me.IsAffected Then

                Return m_ReferenceBillNo

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReferenceBillNo") Then

                    Throw New ExpressionFoundException("ReferenceBillNo")

                Else

                    ' This key is spelled "ReferenceBillNo" with lowercase l's, while the date
                    ' member uses "ReferenceBIllDate". The two spellings differ, and each must
                    ' stay as it is.
                    m_ReferenceBillNo = Value

                    DirtyFields("ReferenceBillNo") = "ReferenceBillNo"

                    AssignmentParams("@param_ReferenceBillNo") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property
    ''' <summary>
    ''' The property, field, reader column, DirtyFields key and parameter name all spell "BIll" with
    ''' a capital I. Renaming it means changing all five together.
    ''' </summary>
    Public Property ReferenceBIllDate() As Date
        Get

            If Not Me.IsAffected Then

                Return m_ReferenceBIllDate

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If

        End Get
        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReferenceBIllDate") Then

                    Throw New ExpressionFoundException("ReferenceBIllDate")

                Else

                    m_ReferenceBIllDate = Value

                    ' This key must equal the reader column name used at the end of the load
                    ' method, "ReferenceBIllDate", with the same capital I.
                    DirtyFields("ReferenceBIllDate") = "ReferenceBIllDate"

                    AssignmentParams("@param_ReferenceBIllDate") = Value

                End If

            Else

                Throw New NoCurrentCustomerAdjHeaderException

            End If


        End Set
    End Property

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Fills the members directly from the current row of Reader, bypassing the setters. Loading
    ''' therefore marks nothing dirty, adds no AssignmentParams and ignores IsAffected. Reader must
    ''' already be positioned on a row by Read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' GetOrdinal throws if a column is missing from the result set, so the query must return
        ' all 28 columns named here. Extra columns are ignored.
        Try

            ' A NULL column leaves the member as it was rather than resetting it. On a fresh
            ' object that is 0, Nothing or Date.MinValue; on a reused object it is the value from
            ' the earlier row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' GetValue returns Object and the assignment converts it implicitly. A value that
                ' cannot convert to the member type throws InvalidCastException.
                m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If

            ' Each block calls GetOrdinal twice, once for the NULL test and once for the read.
            ' Both calls look up the same name, so a typo in either one throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                ' Under implicit conversion, a non-text column such as a number is turned into its
                ' string form rather than failing.
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' The blocks run in this fixed order. That order decides how many members already
                ' hold the new row when a later column fails.
                m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then
                ' The implicit conversion to Integer rounds a fractional value to even rather than
                ' truncating, e.g. 2.5 becomes 2 and 3.5 becomes 4.
                m_AdjustmentNumber = Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then
                ' The column value must convert to Date. A value that cannot convert throws
                ' InvalidCastException and stops the load at this point.
                m_AdjustmentDate = Reader.GetValue(Reader.GetOrdinal("AdjustmentDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                m_AdjustmentTime = Reader.GetValue(Reader.GetOrdinal("AdjustmentTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
                ' The implicit conversion to Byte throws OverflowException for values outside 0 to
                ' 255. The same applies to TransactionValidity and CreditNoteMode.
                m_AdjustmentMode = Reader.GetValue(Reader.GetOrdinal("AdjustmentMode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                ' A Decimal column is converted to Double here, so an exact decimal such as 0.1
                ' becomes the nearest binary value. The same holds for the other quantity and
                ' amount columns.
                m_TotalQuantity = Reader.GetValue(Reader.GetOrdinal("TotalQuantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                ' A NULL here leaves TotalFreeQty as it was. On a reused object, the previous
                ' row's free quantity stays while the other members change.
                m_TotalFreeQty = Reader.GetValue(Reader.GetOrdinal("TotalFreeQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then
                m_AcceptedQuantity = Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) Then
                m_RejectedQuantity = Reader.GetValue(Reader.GetOrdinal("RejectedQuantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                m_DiscAmt = Reader.GetValue(Reader.GetOrdinal("DiscAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then
                m_OverallDisc = Reader.GetValue(Reader.GetOrdinal("OverallDisc"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                ' Amount columns are read without rounding, and the Double keeps whatever
                ' precision the conversion gives.
                m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = Reader.GetValue(Reader.GetOrdinal("VatAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                ' String columns are assigned without trimming, so a fixed-width character column
                ' keeps its trailing spaces.
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' As with AdjustmentMode, a stored value such as 256 or -1 throws
                ' OverflowException. The load then stops with the earlier members already updated.
                m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteMode")) Then
                m_CreditNoteMode = Reader.GetValue(Reader.GetOrdinal("CreditNoteMode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                ' The same round-to-even conversion applies to this Integer column and to
                ' CustomerCode, SeriesTransId and PrintCount, e.g. 4.5 becomes 4.
                m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then
                m_CancellationDate = Reader.GetValue(Reader.GetOrdinal("CancellationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                ' On a reused object, a NULL CancelledUser keeps the previous row's name rather
                ' than becoming Nothing.
                m_CancelledUser = Reader.GetValue(Reader.GetOrdinal("CancelledUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteNumber")) Then
                m_CreditNoteNumber = Reader.GetValue(Reader.GetOrdinal("CreditNoteNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteDate")) Then
                m_CreditNoteDate = Reader.GetValue(Reader.GetOrdinal("CreditNoteDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                ' PrintCount is read as stored, and loading does not change the count.
                m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBillNo")) Then
                m_ReferenceBillNo = Reader.GetValue(Reader.GetOrdinal("ReferenceBillNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBIllDate")) Then
                ' This is the last column read, so a failure on any earlier column leaves
                ' ReferenceBIllDate with its old value.
                m_ReferenceBIllDate = Reader.GetValue(Reader.GetOrdinal("ReferenceBIllDate"))
            End If

        Catch ex As Exception

            ' A failure stops the load partway through. Members read before the failing column
            ' already hold the new row, those after keep their old values, and the exception
            ' reaches the caller.
            Throw ex

        End Try

    End Sub

#End Region

End Class
