' The new-row members of GenericProductGroup that 025's ProductGroup uses when it copies a group:
' the columns a new row takes, and Add.

Partial Public Class GenericProductGroup

    ' Columns of a new row, set before it is written; loading a row does not fill them (no caller
    ' loads them).
    Private m_ParentCode As Integer
    Private m_EnterprisesCode As Integer
    Private m_AverageShelfLife As Integer
    Private m_MaximumShelfLife As Integer
    Private m_MinRepOrdLvl As Double
    Private m_ProductMargin As Double
    Private m_OnDuty As Boolean
    Private m_ApplySD As Boolean
    Private m_ApplyCD As Boolean
    Private m_ApplyED As Boolean
    Private m_ApplyVAT As Boolean

    ''' <summary>
    ''' Starts a new row: the next Update inserts it. Values already set are kept; after an
    ''' Update the object is made ready again to take values.
    ''' </summary>
    Public Sub Add()
        ' DirtyFields is created only when missing, so names recorded before this call survive.
        ' Setting an existing key on a NameValueCollection through its indexer replaces the value,
        ' so each column name appears once however often it is set.
        If DirtyFields Is Nothing Then DirtyFields = New System.Collections.Specialized.NameValueCollection
        If AssignmentParams Is Nothing Then AssignmentParams = New Hashtable
        If ExpressionParams Is Nothing Then ExpressionParams = New Hashtable
        ' CreateCommand runs only on the first Add; later calls reuse the command object already
        ' held.
        If ActionCommand Is Nothing Then ActionCommand = CreateCommand()
        ' Clearing IsAffected is what lets every getter and setter in this file run; while it is
        ' True, each of them throws NoCurrentProductGroupException instead.
        IsAffected = False
        ' UpdateMode is set last, after the three collections and the command are in place.
        UpdateMode = 1
    End Sub

    ''' <summary>
    ''' The getter returns the value set since the last Add, or 0 if none was set, because loading a
    ''' row leaves m_ParentCode untouched.
    ''' </summary>
    Public Property ParentCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ParentCode = Me.m_ParentCode
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The check uses the same "@param_" key that the assignment below
                ' writes, so this setter never puts a key into AssignmentParams that
                ' ExpressionParams already holds.
                If (Me.ExpressionParams.ContainsKey("@param_ParentCode")) Then
                    Throw New ExpressionFoundException("ParentCode")
                Else
                    Me.m_ParentCode = Value
                    ' Example: setting ParentCode to 5 and then to 7 leaves one DirtyFields entry
                    ' "ParentCode" and AssignmentParams("@param_ParentCode") = 7, since both
                    ' indexers overwrite rather than add.
                    Me.DirtyFields("ParentCode") = ("ParentCode")
                    Me.AssignmentParams("@param_ParentCode") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    Public Property EnterprisesCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                EnterprisesCode = Me.m_EnterprisesCode
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_EnterprisesCode")) Then
                    Throw New ExpressionFoundException("EnterprisesCode")
                Else
                    Me.m_EnterprisesCode = Value
                    Me.DirtyFields("EnterprisesCode") = ("EnterprisesCode")
                    Me.AssignmentParams("@param_EnterprisesCode") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AverageShelfLife and MaximumShelfLife are stored independently; nothing here checks one
    ''' against the other. Any Integer, including a negative one or an average above the maximum, is
    ''' accepted.
    ''' </summary>
    Public Property AverageShelfLife() As Integer
        Get
            If (Not Me.IsAffected) Then
                AverageShelfLife = Me.m_AverageShelfLife
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_AverageShelfLife")) Then
                    Throw New ExpressionFoundException("AverageShelfLife")
                Else
                    Me.m_AverageShelfLife = Value
                    Me.DirtyFields("AverageShelfLife") = ("AverageShelfLife")
                    Me.AssignmentParams("@param_AverageShelfLife") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    Public Property MaximumShelfLife() As Integer
        Get
            If (Not Me.IsAffected) Then
                MaximumShelfLife = Me.m_MaximumShelfLife
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_MaximumShelfLife")) Then
                    Throw New ExpressionFoundException("MaximumShelfLife")
                Else
                    Me.m_MaximumShelfLife = Value
                    Me.DirtyFields("MaximumShelfLife") = ("MaximumShelfLife")
                    Me.AssignmentParams("@param_MaximumShelfLife") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MinRepOrdLvl is a Double, so it goes into AssignmentParams boxed as a Double; an Integer
    ''' argument of 2 is widened to 2.0 before it is stored.
    ''' </summary>
    Public Property MinRepOrdLvl() As Double
        Get
            If (Not Me.IsAffected) Then
                MinRepOrdLvl = Me.m_MinRepOrdLvl
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_MinRepOrdLvl")) Then
                    Throw New ExpressionFoundException("MinRepOrdLvl")
                Else
                    Me.m_MinRepOrdLvl = Value
                    Me.DirtyFields("MinRepOrdLvl") = ("MinRepOrdLvl")
                    ' The Hashtable holds the value as Object, so whatever reads AssignmentParams
                    ' sees a boxed Double here and a boxed Integer for the Integer columns above.
                    Me.AssignmentParams("@param_MinRepOrdLvl") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductMargin accepts any Double with no range check here, and reads back as 0.0 when it was
    ''' never set after Add.
    ''' </summary>
    Public Property ProductMargin() As Double
        Get
            If (Not Me.IsAffected) Then
                ProductMargin = Me.m_ProductMargin
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ProductMargin")) Then
                    Throw New ExpressionFoundException("ProductMargin")
                Else
                    Me.m_ProductMargin = Value
                    Me.DirtyFields("ProductMargin") = ("ProductMargin")
                    Me.AssignmentParams("@param_ProductMargin") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean columns read back False until they are set, so the getter cannot tell "set to False"
    ''' from "never set". Only DirtyFields and AssignmentParams record which columns were assigned.
    ''' </summary>
    Public Property OnDuty() As Boolean
        Get
            If (Not Me.IsAffected) Then
                OnDuty = Me.m_OnDuty
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OnDuty")) Then
                    Throw New ExpressionFoundException("OnDuty")
                Else
                    Me.m_OnDuty = Value
                    Me.DirtyFields("OnDuty") = ("OnDuty")
                    Me.AssignmentParams("@param_OnDuty") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The flag setters run in a fixed order: the IsAffected guard, then the expression check, then
    ''' the field, DirtyFields and AssignmentParams, in that order.
    ''' </summary>
    Public Property ApplySD() As Boolean
        Get
            If (Not Me.IsAffected) Then
                ApplySD = Me.m_ApplySD
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ApplySD")) Then
                    Throw New ExpressionFoundException("ApplySD")
                Else
                    Me.m_ApplySD = Value
                    Me.DirtyFields("ApplySD") = ("ApplySD")
                    Me.AssignmentParams("@param_ApplySD") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    Public Property ApplyCD() As Boolean
        Get
            If (Not Me.IsAffected) Then
                ApplyCD = Me.m_ApplyCD
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ApplyCD")) Then
                    Throw New ExpressionFoundException("ApplyCD")
                Else
                    Me.m_ApplyCD = Value
                    Me.DirtyFields("ApplyCD") = ("ApplyCD")
                    Me.AssignmentParams("@param_ApplyCD") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each Apply flag is independent: setting ApplyED does not touch ApplySD, ApplyCD or ApplyVAT.
    ''' </summary>
    Public Property ApplyED() As Boolean
        Get
            If (Not Me.IsAffected) Then
                ApplyED = Me.m_ApplyED
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ApplyED")) Then
                    Throw New ExpressionFoundException("ApplyED")
                Else
                    Me.m_ApplyED = Value
                    Me.DirtyFields("ApplyED") = ("ApplyED")
                    Me.AssignmentParams("@param_ApplyED") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

    Public Property ApplyVAT() As Boolean
        Get
            If (Not Me.IsAffected) Then
                ApplyVAT = Me.m_ApplyVAT
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' If ExpressionParams holds "@param_ApplyVAT", the exception is thrown before any of
            ' the three stores, so a refused set leaves the field, DirtyFields and
            ' AssignmentParams unchanged.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ApplyVAT")) Then
                    Throw New ExpressionFoundException("ApplyVAT")
                Else
                    Me.m_ApplyVAT = Value
                    Me.DirtyFields("ApplyVAT") = ("ApplyVAT")
                    ' This is the last store in each setter. The key is the column name prefixed
                    ' with "@param_", which pairs it with the bare name kept in DirtyFields.
                    Me.AssignmentParams("@param_ApplyVAT") = Value
                End If
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property

End Class
