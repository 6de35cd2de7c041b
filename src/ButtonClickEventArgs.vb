' Event data for one arrow click: which arrow was pressed, and the nudge distance parsed from the
' text box when the click fired.
Option Explicit On
Imports System.Runtime.InteropServices
<ProgIdAttribute("ButtonClickEventArgs_NET.ButtonClickEventArgs")>
Public NotInheritable Class ButtonClickEventArgs
    Inherits System.EventArgs
    Public Arrow As Nudge.eArrowType
    Public Distance As Single

    Public Sub New(ByRef Arrow As Nudge.eArrowType, ByRef Distance As Single)
        MyBase.New()
        Me.Arrow = Arrow
        Me.Distance = Distance
    End Sub

End Class
