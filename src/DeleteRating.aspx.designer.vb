Option Strict On
Option Explicit On


Partial Public Class DeleteRating
End Class
