Option Strict On
Option Explicit On

Partial Public Class Index_Pelmevel
End Class
