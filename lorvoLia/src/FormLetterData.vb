Option Strict Off
Option Explicit On

Partial Public Class FormLetterData
End Class
