Option Strict On
Option Explicit On

Partial Public Class Index_Ixtavia
End Class
