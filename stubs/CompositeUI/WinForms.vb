' Stand-in for Microsoft.Practices.CompositeUI.WinForms: how a window workspace shows a smart part.

Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI.WinForms

    ''' <summary>
    ''' Only Modal and ControlBox are kept here; the library's window info also sets size, location
    ''' and the minimize and maximize boxes.
    ''' </summary>
    Public Class WindowSmartPartInfo
        Inherits SmartPartInfo

        Private _modal As Boolean
        Private _controlBox As Boolean = True

        Public Property Modal() As Boolean
            Get
                Return _modal
            End Get
            Set(ByVal value As Boolean)
                _modal = value
            End Set
        End Property

        Public Property ControlBox() As Boolean
            Get
                Return _controlBox
            End Get
            Set(ByVal value As Boolean)
                _controlBox = value
            End Set
        End Property

    End Class

End Namespace
