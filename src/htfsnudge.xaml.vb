Option Strict On
Option Explicit On
Partial Public Class Nudge

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent, so the elements loaded from XAML already exist.
        UserControl_Initialize()
    End Sub

End Class
