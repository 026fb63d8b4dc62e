Option Strict On
Option Explicit On

Partial Public Class List1
End Class
