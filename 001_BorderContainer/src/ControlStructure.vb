''' <summary>
''' Holds a control together with a name and a visibility flag as plain, independently settable
''' fields. Nothing here ties CtrlName to the control's own Name, or Visible to the control's
''' Visible property.
''' </summary>
Public Class ControlStructure
    Private _Ctrl As System.Windows.Forms.Control
    Private _CtrlName As String
    Private _Visible As Boolean

    Public Property Ctrl() As System.Windows.Forms.Control
        Get
            Ctrl = _Ctrl
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            _Ctrl = Value
        End Set
    End Property

    Public Property CtrlName() As String
        Get
            CtrlName = _CtrlName
        End Get
        Set(ByVal Value As String)
            _CtrlName = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Visible = _Visible
        End Get
        Set(ByVal Value As Boolean)
            _Visible = Value
        End Set
    End Property

End Class
