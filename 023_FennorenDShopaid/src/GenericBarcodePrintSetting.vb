' Maps one row of the BarcodePrintSettings table onto typed properties built on GenericWrapper: a
' setting name, paper type, paper size and margins, label size and spacing, and the three string
' columns Controls, ControlProperties and ControlValues. SetFieldValuesToFieldMembers fills the
' private fields from a data reader by column name without marking them dirty. Each property
' setter writes its field, adds the column name to DirtyFields and queues the value in
' AssignmentParams under "@param_" plus that name. A setter refuses a column that ExpressionParams
' already holds, and every getter and setter throws NoCurrentBarcodePrintSettingException while
' IsAffected is true. Unlike GenericBarcode, it has no ID column and no SetProperties or
' GetProperties.
Option Explicit On
Option Strict On
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so instances come from a derived class. No member
''' here treats any column as a key.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBarcodePrintSetting
    Inherits GenericWrapper

    ''' <summary>
    ''' The fields hold the last loaded or assigned values. A DBNull column leaves its field as it
    ''' was, so m_SettingName and the three control strings may still be Nothing and the Double
    ''' fields 0.
    ''' </summary>
    Private m_SettingName As String
    ''' <summary>
    ''' An Int32 kept exactly as read or set; neither the setter nor the loader checks it against
    ''' any set of allowed values.
    ''' </summary>
    Private m_PaperType As Int32
    ''' <summary>
    ''' The paper and label measurements are Doubles with no unit conversion or rounding here; each
    ''' is stored exactly as set or read.
    ''' </summary>
    Private m_PaperHeight As Double
    Private m_PaperWidth As Double
    Private m_PaperTopmargin As Double
    Private m_PaperLeftmargin As Double
    Private m_PaperRightmargin As Double
    Private m_LabelHeight As Double
    Private m_LabelWidth As Double
    Private m_LabelHorizontalspace As Double
    Private m_LabelVerticalspace As Double
    ''' <summary>
    ''' The three control columns are opaque strings to this class; nothing here parses, splits or
    ''' validates them.
    ''' </summary>
    Private m_Controls As String
    Private m_ControlProperties As String
    Private m_ControlValues As String

    Public Property [SettingName]() As String
        Get
            If Not IsAffected Then
                Return Me.m_SettingName
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SettingName") Then
                    Throw New ExpressionFoundException("SettingName")
                Else
                    ' The field name, the DirtyFields entry and the parameter suffix all use the
                    ' same spelling as the loader's GetOrdinal call, so loaded and assigned values
                    ' refer to the same column.
                    Me.m_SettingName = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("SettingName") = "SettingName"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_SettingName") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'SettingName

    ''' <summary>
    ''' Any Int32 is accepted, including zero and negatives, and is queued as given.
    ''' </summary>
    Public Property [PaperType]() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_PaperType
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperType") Then
                    Throw New ExpressionFoundException("PaperType")
                Else
                    Me.m_PaperType = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperType") = "PaperType"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperType") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperType

    ''' <summary>
    ''' Doubles are accepted without checks, so 0, negatives, NaN and infinities all reach
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Property [PaperHeight]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PaperHeight
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperHeight") Then
                    Throw New ExpressionFoundException("PaperHeight")
                Else
                    Me.m_PaperHeight = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperHeight") = "PaperHeight"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperHeight") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperHeight

    ''' <summary>
    ''' Width is independent of the margin properties; setting it neither clamps nor rechecks
    ''' PaperLeftmargin or PaperRightmargin.
    ''' </summary>
    Public Property [PaperWidth]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PaperWidth
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperWidth") Then
                    Throw New ExpressionFoundException("PaperWidth")
                Else
                    Me.m_PaperWidth = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperWidth") = "PaperWidth"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperWidth") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperWidth

    ''' <summary>
    ''' Only top, left and right margins are held; there is no bottom margin property or column.
    ''' </summary>
    Public Property [PaperTopmargin]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PaperTopmargin
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperTopmargin") Then
                    Throw New ExpressionFoundException("PaperTopmargin")
                Else
                    Me.m_PaperTopmargin = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperTopmargin") = "PaperTopmargin"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperTopmargin") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperTopmargin

    Public Property [PaperLeftmargin]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PaperLeftmargin
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperLeftmargin") Then
                    Throw New ExpressionFoundException("PaperLeftmargin")
                Else
                    Me.m_PaperLeftmargin = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperLeftmargin") = "PaperLeftmargin"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperLeftmargin") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperLeftmargin

    Public Property [PaperRightmargin]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PaperRightmargin
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaperRightmargin") Then
                    Throw New ExpressionFoundException("PaperRightmargin")
                Else
                    Me.m_PaperRightmargin = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("PaperRightmargin") = "PaperRightmargin"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_PaperRightmargin") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'PaperRightmargin

    ''' <summary>
    ''' Label size and spacing are not compared with paper size here, so a label larger than the
    ''' paper is accepted.
    ''' </summary>
    Public Property [LabelHeight]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_LabelHeight
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LabelHeight") Then
                    Throw New ExpressionFoundException("LabelHeight")
                Else
                    Me.m_LabelHeight = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("LabelHeight") = "LabelHeight"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_LabelHeight") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'LabelHeight

    Public Property [LabelWidth]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_LabelWidth
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LabelWidth") Then
                    Throw New ExpressionFoundException("LabelWidth")
                Else
                    Me.m_LabelWidth = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("LabelWidth") = "LabelWidth"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_LabelWidth") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'LabelWidth

    ''' <summary>
    ''' The horizontal and vertical spacing are separate columns, and each is marked dirty only when
    ''' its own setter runs.
    ''' </summary>
    Public Property [LabelHorizontalspace]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_LabelHorizontalspace
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LabelHorizontalspace") Then
                    Throw New ExpressionFoundException("LabelHorizontalspace")
                Else
                    Me.m_LabelHorizontalspace = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("LabelHorizontalspace") = "LabelHorizontalspace"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_LabelHorizontalspace") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'LabelHorizontalspace

    Public Property [LabelVerticalspace]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_LabelVerticalspace
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LabelVerticalspace") Then
                    Throw New ExpressionFoundException("LabelVerticalspace")
                Else
                    Me.m_LabelVerticalspace = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("LabelVerticalspace") = "LabelVerticalspace"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_LabelVerticalspace") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'LabelVerticalspace

    ''' <summary>
    ''' Controls, ControlProperties and ControlValues are set separately. A caller changing all
    ''' three makes three calls, each marking its own column dirty, and nothing keeps their contents
    ''' consistent with one another.
    ''' </summary>
    Public Property [Controls]() As String
        Get
            If Not IsAffected Then
                Return Me.m_Controls
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Controls") Then
                    Throw New ExpressionFoundException("Controls")
                Else
                    Me.m_Controls = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("Controls") = "Controls"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_Controls") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'Controls

    Public Property [ControlProperties]() As String
        Get
            If Not IsAffected Then
                Return Me.m_ControlProperties
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ControlProperties") Then
                    Throw New ExpressionFoundException("ControlProperties")
                Else
                    Me.m_ControlProperties = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("ControlProperties") = "ControlProperties"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_ControlProperties") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'ControlProperties

    Public Property [ControlValues]() As String
        Get
            If Not IsAffected Then
                Return Me.m_ControlValues
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ControlValues") Then
                    Throw New ExpressionFoundException("ControlValues")
                Else
                    Me.m_ControlValues = Value

                    ' create a dirty field, if the current key is not in it.
                    Me.DirtyFields.Item("ControlValues") = "ControlValues"

                    ' Add/Set assignment
                    Me.AssignmentParams.Item("@param_ControlValues") = Value
                End If
            Else
                Throw New NoCurrentBarcodePrintSettingException
            End If
        End Set
    End Property 'ControlValues

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so it reads "BarcodePrintSettings" from
    ''' then on. That plural name, which differs from the class name, appears in the loader's
    ''' missing-column message.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BarcodePrintSettings"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; Transaction
    ''' defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BarcodePrintSettings"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, so all fourteen named
    ''' columns must exist in the result set, in any order. The setters are bypassed, so loaded
    ''' values are neither marked dirty nor queued, and a DBNull column keeps whatever its field
    ''' held before.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' GetOrdinal runs twice per column, once for the null test and once for the read. The
            ' caller must already have moved the reader onto a row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettingName")) Then
                Me.m_SettingName = CStr(Reader.GetValue(Reader.GetOrdinal("SettingName")))
            End If 'SettingName

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperType")) Then
                ' CInt rounds fractional numbers to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4. It raises OverflowException outside the Int32 range and
                ' InvalidCastException for a non-numeric string.
                Me.m_PaperType = CInt(Reader.GetValue(Reader.GetOrdinal("PaperType")))
            End If 'PaperType

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperHeight")) Then
                ' CDbl accepts any numeric column type and numeric strings, so a decimal column
                ' value of 210.5 becomes the Double 210.5. Decimals with more significant digits
                ' than a Double holds are rounded.
                Me.m_PaperHeight = CDbl(Reader.GetValue(Reader.GetOrdinal("PaperHeight")))
            End If 'PaperHeight

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperWidth")) Then
                Me.m_PaperWidth = CDbl(Reader.GetValue(Reader.GetOrdinal("PaperWidth")))
            End If 'PaperWidth

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperTopmargin")) Then
                Me.m_PaperTopmargin = CDbl(Reader.GetValue(Reader.GetOrdinal("PaperTopmargin")))
            End If 'PaperTopmargin

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperLeftmargin")) Then
                Me.m_PaperLeftmargin = CDbl(Reader.GetValue(Reader.GetOrdinal("PaperLeftmargin")))
            End If 'PaperLeftmargin

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperRightmargin")) Then
                Me.m_PaperRightmargin = CDbl(Reader.GetValue(Reader.GetOrdinal("PaperRightmargin")))
            End If 'PaperRightmargin

            If Not Reader.IsDBNull(Reader.GetOrdinal("LabelHeight")) Then
                Me.m_LabelHeight = CDbl(Reader.GetValue(Reader.GetOrdinal("LabelHeight")))
            End If 'LabelHeight

            If Not Reader.IsDBNull(Reader.GetOrdinal("LabelWidth")) Then
                Me.m_LabelWidth = CDbl(Reader.GetValue(Reader.GetOrdinal("LabelWidth")))
            End If 'LabelWidth

            If Not Reader.IsDBNull(Reader.GetOrdinal("LabelHorizontalspace")) Then
                Me.m_LabelHorizontalspace = CDbl(Reader.GetValue(Reader.GetOrdinal("LabelHorizontalspace")))
            End If 'LabelHorizontalspace

            If Not Reader.IsDBNull(Reader.GetOrdinal("LabelVerticalspace")) Then
                Me.m_LabelVerticalspace = CDbl(Reader.GetValue(Reader.GetOrdinal("LabelVerticalspace")))
            End If 'LabelVerticalspace

            If Not Reader.IsDBNull(Reader.GetOrdinal("Controls")) Then
                ' CStr returns a text column's value unchanged, including an empty string, which
                ' differs from a DBNull column that leaves the field as it was.
                Me.m_Controls = CStr(Reader.GetValue(Reader.GetOrdinal("Controls")))
            End If 'Controls

            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlProperties")) Then
                Me.m_ControlProperties = CStr(Reader.GetValue(Reader.GetOrdinal("ControlProperties")))
            End If 'ControlProperties

            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlValues")) Then
                Me.m_ControlValues = CStr(Reader.GetValue(Reader.GetOrdinal("ControlValues")))
            End If 'ControlValues

        Catch nfe As IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed, and an ApplicationException is thrown whose text is built from that
            ' exception's message and Me.Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & nfe.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Conversion failures and any other exception also close the reader before being
            ' rethrown, so each exception path here hands the caller a closed reader.
            Reader.Close()
            Throw ex
        End Try
    End Sub


End Class 'GenericBarcodePrintSetting
