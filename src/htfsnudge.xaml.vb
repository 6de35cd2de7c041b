Option Strict On
Option Explicit On
Partial Public Class Nudge

End Class
