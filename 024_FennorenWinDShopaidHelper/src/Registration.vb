''' <summary>
''' Both partial halves of this class declare Inherits Form; they must agree or it won't compile.
''' </summary>
Public Class Registration
    Inherits System.Windows.Forms.Form
    Public bRegChg As Boolean = False
    Public ChgServerIP As String
    Public ChgDatabase As String
    Public ChgTerminalNo As Short
    Public ChgLocationId As Short
    Public ChgLoginName As String
    Public ChgRememberUser As Boolean
    Public ChgPwd As String
    Dim SerialNumber As String
    Dim LoginCount As Integer = 0
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


End Class
