' Stand-in for DevExpress XtraTab: a tab control and its pages over the Windows Forms TabControl.
Imports System.ComponentModel

Namespace DevExpress.XtraTab

    ''' <summary>
    ''' Only Top and Bottom, numbered as TabAlignment so HeaderLocation casts directly; the
    ''' library's enum also offers Left and Right.
    ''' </summary>
    Public Enum TabHeaderLocation
        Top = TabAlignment.Top
        Bottom = TabAlignment.Bottom
    End Enum

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return CType(Alignment, TabHeaderLocation)
            End Get
            Set(value As TabHeaderLocation)
                Alignment = CType(value, TabAlignment)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
    End Class

End Namespace
