' A WPF user control with four arrow buttons and a text box for a nudge amount. Each text change
' reparses the box into a Single using the current culture's separators. Each arrow click then
' raises ButtonClick with the arrow's direction and that last parsed value. Parsing depends on the
' separators that UserControl_Initialize stores. DisplayAsStrip switches the buttons between a
' cross layout and a single horizontal row, and UnitsString rewrites the label.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Windows.Controls

Partial Public Class Nudge
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Refreshed on every text change; non-numeric text gives 0, because Val reads no digits from
    ''' it.
    ''' </summary>
    Private m_TextBoxValue As Single

    Private m_UnitsString As String
    ''' <summary>
    ''' Separators of the current culture, read by CIntlSafeDbl and set in UserControl_Initialize.
    ''' </summary>
    Private gsDecimalPoint As String
    Private gsThousandSep As String
    Private m_DisplayAsStrip As Boolean

    Public Enum eArrowType
        eUp
        eRight
        eDown
        eLeft
    End Enum

    Public Event ButtonClick(ByVal Sender As System.Object, ByVal e As ButtonClickEventArgs)
    Private Function CIntlSafeDbl(ByVal Expression As String) As Double
        ' A safe CDbl function that strips the thousand separator of the current locale
        ' and converts its decimal separator to the dot before converting
        ' Performance penalty is minor

        Dim ikey As Integer
        ikey = InStr(1, Expression, gsThousandSep)
        ' Removes every group separator, e.g. "1.234,5" under a culture that groups with "."
        ' becomes "1234,5".
        Do While ikey > 0
            Expression = Microsoft.VisualBasic.Left(Expression, ikey - 1) & Microsoft.VisualBasic.Mid(Expression, ikey + 1)
            ikey = InStr(1, Expression, gsThousandSep)
        Loop

        ikey = InStr(1, Expression, gsDecimalPoint)  ' Convert decimal separator in current locale to "."
        ' Only the first decimal separator is replaced, so "1234,5" becomes "1234.5". Val then
        ' gives 1234.5, stopping at the first character it cannot read.
        If ikey > 0 Then Mid(Expression, ikey, 1) = "."

        CIntlSafeDbl = Val(Expression)

    End Function
    Private Function CIntlSafeSng(ByRef Expression As String) As Single

        ' Single precision number version of the above
        CIntlSafeSng = CSng(CIntlSafeDbl(Expression))

    End Function

    ''' <summary>
    ''' Returns the text before the first null character, e.g. "abc" &amp; vbNullChar &amp; "x"
    ''' gives "abc"; text without a null is returned whole.
    ''' </summary>
    Private Function ProcessNullTermSting(ByRef sNTermStr As String) As String

        Dim lTmpLen As Integer
        ProcessNullTermSting = sNTermStr

        lTmpLen = InStr(ProcessNullTermSting, vbNullChar)
        If lTmpLen > 0 Then
            ProcessNullTermSting = Microsoft.VisualBasic.Left(ProcessNullTermSting, lTmpLen - 1)
        End If

    End Function

    Private Sub bArrow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bArrow2.Click, bArrow3.Click, bArrow1.Click, bArrow0.Click
        ' DirectCast throws if this handler is ever attached to something other than a Button.
        Dim bButton As Button = DirectCast(eventSender, Button)
        Dim MyArrowType As eArrowType
        ' The button's index follows the enum order: bArrow0 is up, bArrow1 right, bArrow2 down
        ' and bArrow3 left.
        If (Object.ReferenceEquals(bButton, bArrow0)) Then
            MyArrowType = eArrowType.eUp
        ElseIf (Object.ReferenceEquals(bButton, bArrow2)) Then
            MyArrowType = eArrowType.eDown
        ElseIf (Object.ReferenceEquals(bButton, bArrow3)) Then
            MyArrowType = eArrowType.eLeft
        ElseIf (Object.ReferenceEquals(bButton, bArrow1)) Then
            MyArrowType = eArrowType.eRight
        End If

        ' The distance is the value stored at the last text change, not a fresh read of the box.
        RaiseEvent ButtonClick(Me, New ButtonClickEventArgs(MyArrowType, m_TextBoxValue))

    End Sub

    Private Sub tbNudge_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbNudge.TextChanged
        m_TextBoxValue = CIntlSafeSng(tbNudge.Text)
    End Sub

    Private Sub UserControl_Initialize()

        gsDecimalPoint = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        gsThousandSep = CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        lbNudge.Content = "Nudge amount (mm)"
        m_DisplayAsStrip = False

    End Sub

    Public ReadOnly Property NudgeTextAsString() As String
        Get
            Return tbNudge.Text
        End Get
    End Property

    Public Property UnitsString() As String
        Get
            Return m_UnitsString
        End Get
        Set(ByVal Value As String)
            m_UnitsString = Value
            ' Setting "in", for example, shows "Nudge amount (in)" in place of the millimetre
            ' label.
            lbNudge.Content = "Nudge amount (" & m_UnitsString & ")"
        End Set

    End Property

    Public Property DisplayAsStrip() As Boolean
        Get
            Return m_DisplayAsStrip
        End Get
        Set(ByVal value As Boolean)
            ' Rearranging is skipped when the value is unchanged, so setting False while already
            ' False leaves the current layout as it is.
            If m_DisplayAsStrip <> value Then
                m_DisplayAsStrip = value
                ArrangeControls()
            End If
        End Set
    End Property

    Private Sub ArrangeControls()
        ' The arrows in the strip's order, ◄ ▲ ▼ ►, with the row and column of each in the cross of htfsnudge.xaml
        Dim bButtons() As Button = {bArrow3, bArrow0, bArrow2, bArrow1}
        Dim iCrossRow() As Integer = {1, 0, 1, 1}
        Dim iCrossColumn() As Integer = {0, 1, 1, 2}
        Dim i As Integer
        If (m_DisplayAsStrip) Then
            spNudge.Orientation = Orientation.Horizontal
            ' A fourth column of width 24 is opened so the arrows sit side by side, each spanning
            ' both rows.
            gArrows.ColumnDefinitions(3).Width = New GridLength(24)
            For i = 0 To 3
                Grid.SetRow(bButtons(i), 0)
                Grid.SetRowSpan(bButtons(i), 2)
                Grid.SetColumn(bButtons(i), i)
            Next
        Else
            spNudge.Orientation = Orientation.Vertical
            ' The cross uses only columns 0 to 2, so the fourth column is collapsed to zero width.
            gArrows.ColumnDefinitions(3).Width = New GridLength(0)
            For i = 0 To 3
                Grid.SetRow(bButtons(i), iCrossRow(i))
                Grid.SetRowSpan(bButtons(i), 1)
                Grid.SetColumn(bButtons(i), iCrossColumn(i))
            Next
        End If
    End Sub

End Class
