' Stand-in for DevExpress.XtraNavBar (no registry serves DevExpress): a side bar of groups whose items are link
' labels; clicking one raises the item's LinkClicked.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraNavBar
    Public Enum NavBarGroupStyle
        [Default]
        LargeIconsText
        SmallIconsText
        SmallIconsList
        LargeIconsList
        ControlContainer
    End Enum

    Public Enum NavBarImage
        [Default]
        Small
        Large
    End Enum

    Public Class NavBarLinkEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    Public Class NavBarItem
        Inherits System.ComponentModel.Component
        Public Event LinkClicked As NavBarLinkEventHandler
        Friend Event Changed As EventHandler
        Private m_Visible As Boolean = True
        Private m_Caption As String = ""
        Public Property Name As String = ""
        Public Property Hint As String = ""
        Public Property LargeImageIndex As Integer = -1

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Sub OnLinkClicked()
            RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs)
        End Sub
    End Class

    Public Class NavBarItemLink
        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As NavBarItem
    End Class

    Public Class NavBarItemLinkCollection
        Inherits List(Of NavBarItemLink)
        Friend Event Changed As EventHandler
        Public Shadows Sub AddRange(links() As NavBarItemLink)
            MyBase.AddRange(links)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class NavBarGroup
        Inherits System.ComponentModel.Component
        Friend Event Changed As EventHandler
        Private m_Visible As Boolean = True
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property Expanded As Boolean
        Public Property GroupStyle As NavBarGroupStyle = NavBarGroupStyle.Default
        Public Property GroupCaptionUseImage As NavBarImage = NavBarImage.Default
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ItemLinks As New NavBarItemLinkCollection

        Public Sub New()
            AddHandler ItemLinks.Changed, Sub() RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class NavBarGroupCollection
        Inherits List(Of NavBarGroup)
        Friend Event Changed As EventHandler
        Public Shadows Sub AddRange(groups() As NavBarGroup)
            MyBase.AddRange(groups)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class NavBarItemCollection
        Inherits List(Of NavBarItem)
    End Class

    Public Class OptionsNavPane
        Public Property ExpandedWidth As Integer
    End Class

    ''' <summary>Lays out each visible group as a caption over link labels for its visible items.</summary>
    Public Class NavBarControl
        Inherits FlowLayoutPanel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property Groups As New NavBarGroupCollection
        Public ReadOnly Property Items As New NavBarItemCollection
        Public ReadOnly Property OptionsNavPane As New OptionsNavPane
        Public Property ActiveGroup As NavBarGroup
        Public Property LargeImages As Object
        Public Property ContentButtonHint As Object

        Public Sub New()
            FlowDirection = FlowDirection.TopDown
            WrapContents = False
            AutoScroll = True
            AddHandler Groups.Changed, Sub() Rebuild()
        End Sub

        Private Sub Rebuild()
            SuspendLayout()
            Controls.Clear()
            For Each g As NavBarGroup In Groups
                RemoveHandler g.Changed, AddressOf GroupChanged
                AddHandler g.Changed, AddressOf GroupChanged
                If Not g.Visible Then Continue For
                Controls.Add(New Label With {.Text = g.Caption, .Font = New Font(Font, FontStyle.Bold), .AutoSize = True})
                For Each l As NavBarItemLink In g.ItemLinks
                    Dim link As NavBarItemLink = l
                    RemoveHandler link.Item.Changed, AddressOf GroupChanged
                    AddHandler link.Item.Changed, AddressOf GroupChanged
                    If Not link.Item.Visible Then Continue For
                    Dim ll As New LinkLabel With {.Text = link.Item.Caption, .AutoSize = True, .Name = link.Item.Name}
                    AddHandler ll.LinkClicked, Sub() link.Item.OnLinkClicked()
                    Controls.Add(ll)
                Next
            Next
            ResumeLayout()
        End Sub

        Private Sub GroupChanged(sender As Object, e As EventArgs)
            Rebuild()
        End Sub
    End Class
End Namespace
