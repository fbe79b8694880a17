' Cut the tabheader from windows Tab control
<System.Drawing.ToolboxBitmap(GetType(TabControl))> Public Class ucHideableTabControl
    Inherits TabControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Backing field for HideTabs; the Multiline and DisplayRectangle overrides read it through the
    ''' property.
    ''' </summary>
    Private m_HideTabs As Boolean

    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All), System.ComponentModel.DefaultValue(False)> Public Property HideTabs() As Boolean
        Get
            Return m_HideTabs
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the current value returns before UpdateStyles, so repeated sets do no
            ' restyling.
            If m_HideTabs = Value Then
                Exit Property
            End If
            m_HideTabs = Value
            ' Hiding forces base Multiline to True, and switching back off leaves it True until
            ' set again.
            If Value Then
                Me.Multiline = True
            End If
            Me.UpdateStyles()
        End Set
    End Property

    ''' <summary>
    ''' Because this Shadows rather than overrides, code holding the control as a plain TabControl
    ''' reaches the base Multiline and skips the HideTabs rule.
    ''' </summary>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> Public Shadows Property Multiline() As Boolean
        Get
            If Me.HideTabs Then
                Return True
            Else
                Return MyBase.Multiline
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.HideTabs Then
                MyBase.Multiline = True
            Else
                MyBase.Multiline = Value
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DisplayRectangle() As Drawing.Rectangle
        Get
            ' With tabs hidden, pages fill the whole control with no header or border inset.
            If Me.HideTabs Then
                Return New Drawing.Rectangle(0, 0, Me.Width, Me.Height)
            End If
            Dim RowSize, HeaderSize As Integer
            ' Top and Bottom come first in TabAlignment, so horizontal headers measure rows by
            ' item height and vertical ones by item width.
            If Me.Alignment <= TabAlignment.Bottom Then
                RowSize = ItemSize.Height
            Else
                RowSize = ItemSize.Width
            End If
            If Me.Appearance = TabAppearance.Normal Then
                ' For example, item height 18 with 2 rows gives 5 + 36 = 41, while the button form
                ' gives (3 + 18) * 2 = 42.
                HeaderSize = 5 + RowSize * Me.RowCount
            Else
                HeaderSize = (3 + RowSize) * Me.RowCount
            End If
            Select Case Me.Alignment
                Case TabAlignment.Top
                    Return New Drawing.Rectangle(4, HeaderSize, Me.Width - 8, Me.Height - HeaderSize - 4)
                Case TabAlignment.Bottom
                    Return New Drawing.Rectangle(4, 4, Me.Width - 8, Me.Height - HeaderSize - 4)
                Case TabAlignment.Left
                    Return New Drawing.Rectangle(HeaderSize, 4, Me.Width - HeaderSize - 4, Me.Height - 8)
                Case TabAlignment.Right
                    Return New Drawing.Rectangle(4, 4, Me.Width - HeaderSize - 4, Me.Height - 8)
            End Select
            ' Any alignment outside the four cases yields an all-zero rectangle.
            Return Nothing
        End Get
    End Property

End Class
