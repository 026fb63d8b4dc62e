Option Strict On
Option Explicit On

Partial Public Class Homepage
End Class
