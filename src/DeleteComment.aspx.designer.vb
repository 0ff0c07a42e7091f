Option Strict On
Option Explicit On


Partial Public Class DeleteComment
End Class
