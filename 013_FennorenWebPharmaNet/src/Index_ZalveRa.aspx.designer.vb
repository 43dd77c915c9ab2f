Option Strict On
Option Explicit On

Partial Public Class Index_ZalveRa
End Class
