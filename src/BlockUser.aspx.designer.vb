Option Strict On
Option Explicit On


Partial Public Class BlockUser
End Class
