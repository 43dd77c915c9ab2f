Option Strict On
Option Explicit On

Partial Public Class Index_Zenvelio
End Class
