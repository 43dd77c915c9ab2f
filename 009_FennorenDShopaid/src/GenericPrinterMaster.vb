<System.SerializableAttribute()> _
Public MustInherit Class GenericPrinterMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' Fields keep their type defaults until set or loaded: 0 for Integer and Byte, False for
    ''' Boolean, Nothing for String and Date.MinValue for Date.
    ''' </summary>
    Private m_DocumentId As Integer
    Private m_SeriesName As String
    Private m_SystemName As String
    Private m_PrinterName As String
    Private m_LastModifiedUser As String
    Private m_LastModifiedDate As Date
    ''' <summary>
    ''' The three Boolean flags start as False, so a NULL column leaves the flag False on a new
    ''' object.
    ''' </summary>
    Private m_IsPrintAllowed As Boolean
    Private m_IsPreviewAllowed As Boolean
    Private m_IsPromptAllowed As Boolean
    ''' <summary>
    ''' Four of the fields are Byte, limited to 0 to 255 both when set and when loaded.
    ''' </summary>
    Private m_PrintOption As Byte
    Private m_CopiesPrinterName As String
    Private m_CopiesPrintOption As Byte
    Private m_PrintMode As Byte
    Private m_FormatName As String
    Private m_FormatType As Byte


    Public Property DocumentId() As Integer
        Set(ByVal Input As Integer)
            ' Neither accessor works while IsAffected is True; both throw
            ' NoCurrentPrinterMasterException.
            If Not (Me.IsAffected) Then
                ' Checked before any state changes, so a column that has an expression rejects a
                ' literal value and nothing is recorded.
                If ExpressionParams.ContainsKey("@param_DocumentId") Then
                    Throw New ExpressionFoundException("DocumentId")
                End If
                m_DocumentId = Input
                ' DirtyFields and AssignmentParams are keyed by column, so assigning DocumentId 3
                ' and then 8 keeps one entry and 8 as the parameter value.
                DirtyFields("DocumentId") = "DocumentId"
                AssignmentParams.Item("@param_DocumentId") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_DocumentId)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' The string setters apply no length or content check; empty text and Nothing are stored and
    ''' recorded like any other value.
    ''' </summary>
    Public Property SeriesName() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Input
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_SeriesName)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property SystemName() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If
                m_SystemName = Input
                DirtyFields("SystemName") = "SystemName"
                AssignmentParams.Item("@param_SystemName") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_SystemName)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' PrinterName is independent of CopiesPrinterName; setting one does not change the other.
    ''' </summary>
    Public Property PrinterName() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrinterName") Then
                    Throw New ExpressionFoundException("PrinterName")
                End If
                m_PrinterName = Input
                DirtyFields("PrinterName") = "PrinterName"
                AssignmentParams.Item("@param_PrinterName") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_PrinterName)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property LastModifiedUser() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                End If
                m_LastModifiedUser = Input
                DirtyFields("LastModifiedUser") = "LastModifiedUser"
                AssignmentParams.Item("@param_LastModifiedUser") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_LastModifiedUser)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' LastModifiedDate is only what the caller assigns; changing other properties does not update
    ''' it here.
    ''' </summary>
    Public Property LastModifiedDate() As Date
        Set(ByVal Input As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                End If
                m_LastModifiedDate = Input
                DirtyFields("LastModifiedDate") = "LastModifiedDate"
                AssignmentParams.Item("@param_LastModifiedDate") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_LastModifiedDate)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each Boolean setter records True or False as passed, and assigning False still marks the
    ''' column dirty.
    ''' </summary>
    Public Property IsPrintAllowed() As Boolean
        Set(ByVal Input As Boolean)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_IsPrintAllowed") Then
                    Throw New ExpressionFoundException("IsPrintAllowed")
                End If
                m_IsPrintAllowed = Input
                DirtyFields("IsPrintAllowed") = "IsPrintAllowed"
                AssignmentParams.Item("@param_IsPrintAllowed") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_IsPrintAllowed)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property IsPreviewAllowed() As Boolean
        Set(ByVal Input As Boolean)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_IsPreviewAllowed") Then
                    Throw New ExpressionFoundException("IsPreviewAllowed")
                End If
                m_IsPreviewAllowed = Input
                DirtyFields("IsPreviewAllowed") = "IsPreviewAllowed"
                AssignmentParams.Item("@param_IsPreviewAllowed") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_IsPreviewAllowed)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property IsPromptAllowed() As Boolean
        Set(ByVal Input As Boolean)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_IsPromptAllowed") Then
                    Throw New ExpressionFoundException("IsPromptAllowed")
                End If
                m_IsPromptAllowed = Input
                DirtyFields("IsPromptAllowed") = "IsPromptAllowed"
                AssignmentParams.Item("@param_IsPromptAllowed") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_IsPromptAllowed)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' PrintOption accepts any Byte; no allowed set of values is checked here.
    ''' </summary>
    Public Property PrintOption() As Byte
        Set(ByVal Input As Byte)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintOption") Then
                    Throw New ExpressionFoundException("PrintOption")
                End If
                m_PrintOption = Input
                DirtyFields("PrintOption") = "PrintOption"
                AssignmentParams.Item("@param_PrintOption") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_PrintOption)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property CopiesPrinterName() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopiesPrinterName") Then
                    Throw New ExpressionFoundException("CopiesPrinterName")
                End If
                m_CopiesPrinterName = Input
                DirtyFields("CopiesPrinterName") = "CopiesPrinterName"
                AssignmentParams.Item("@param_CopiesPrinterName") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_CopiesPrinterName)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property CopiesPrintOption() As Byte
        Set(ByVal Input As Byte)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopiesPrintOption") Then
                    Throw New ExpressionFoundException("CopiesPrintOption")
                End If
                m_CopiesPrintOption = Input
                DirtyFields("CopiesPrintOption") = "CopiesPrintOption"
                AssignmentParams.Item("@param_CopiesPrintOption") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_CopiesPrintOption)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' A caller converting a wider number must keep it within 0 to 255, or the conversion throws
    ''' OverflowException before the setter body runs.
    ''' </summary>
    Public Property PrintMode() As Byte
        Set(ByVal Input As Byte)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintMode") Then
                    Throw New ExpressionFoundException("PrintMode")
                End If
                m_PrintMode = Input
                DirtyFields("PrintMode") = "PrintMode"
                AssignmentParams.Item("@param_PrintMode") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_PrintMode)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    Public Property FormatName() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FormatName") Then
                    Throw New ExpressionFoundException("FormatName")
                End If
                m_FormatName = Input
                DirtyFields("FormatName") = "FormatName"
                AssignmentParams.Item("@param_FormatName") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_FormatName)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property

    ''' <summary>
    ''' FormatType is stored as given and is not checked against FormatName.
    ''' </summary>
    Public Property FormatType() As Byte
        Set(ByVal Input As Byte)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FormatType") Then
                    Throw New ExpressionFoundException("FormatType")
                End If
                m_FormatType = Input
                DirtyFields("FormatType") = "FormatType"
                AssignmentParams.Item("@param_FormatType") = Input
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_FormatType)
            Else
                Throw New NoCurrentPrinterMasterException
            End If
        End Get
    End Property


    ''' <summary>
    ''' Table is given its value only after MyBase.New has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PrinterMaster"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to GenericWrapper unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PrinterMaster"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, converting each non-NULL
    ''' value to the field's type. NULL columns are skipped, so their fields keep earlier values.
    ''' The setters are bypassed, so nothing is added to DirtyFields or AssignmentParams. Derived
    ''' classes may override this.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws for a missing column, so the copy stops there with earlier fields
            ' already assigned.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DocumentId"))) Then
                ' CInt rounds a fractional value to the nearest even integer on a tie, so 6.5
                ' becomes 6.
                m_DocumentId = CInt(Reader.GetValue(Reader.GetOrdinal("DocumentId")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SystemName"))) Then
                m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PrinterName"))) Then
                m_PrinterName = CStr(Reader.GetValue(Reader.GetOrdinal("PrinterName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser"))) Then
                m_LastModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate"))) Then
                ' CDate keeps a stored Date as it is and parses a string, throwing on text that is
                ' not a date.
                m_LastModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPrintAllowed"))) Then
                ' CBool turns a non-zero number into True and 0 into False, so a stored 1 or -1
                ' both give True. A Boolean column value is taken as it is.
                m_IsPrintAllowed = CBool(Reader.GetValue(Reader.GetOrdinal("IsPrintAllowed")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPreviewAllowed"))) Then
                m_IsPreviewAllowed = CBool(Reader.GetValue(Reader.GetOrdinal("IsPreviewAllowed")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPromptAllowed"))) Then
                m_IsPromptAllowed = CBool(Reader.GetValue(Reader.GetOrdinal("IsPromptAllowed")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintOption"))) Then
                ' CByte throws OverflowException for values outside 0 to 255, so a stored 256
                ' stops the load at this column.
                m_PrintOption = CByte(Reader.GetValue(Reader.GetOrdinal("PrintOption")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrinterName"))) Then
                m_CopiesPrinterName = CStr(Reader.GetValue(Reader.GetOrdinal("CopiesPrinterName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrintOption"))) Then
                m_CopiesPrintOption = CByte(Reader.GetValue(Reader.GetOrdinal("CopiesPrintOption")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintMode"))) Then
                m_PrintMode = CByte(Reader.GetValue(Reader.GetOrdinal("PrintMode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatName"))) Then
                m_FormatName = CStr(Reader.GetValue(Reader.GetOrdinal("FormatName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatType"))) Then
                m_FormatType = CByte(Reader.GetValue(Reader.GetOrdinal("FormatType")))
            End If


        Catch ex As Exception
            ' Any failure is passed on to the caller; fields assigned before the failing column
            ' are not restored.
            Throw ex
        End Try
    End Sub

End Class
