' Stand-in for DevExpress.XtraTab (no registry serves DevExpress): a TabControl whose pages can be hidden and shown.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraTab
    Public Enum TabOrientation
        [Default]
        Horizontal
        Vertical
    End Enum

    Public Enum TabHeaderLocation
        Top
        Left
        Right
        Bottom
    End Enum

    Public Enum TabButtonShowMode
        [Default]
        Always
        WhenNeeded
        Never
    End Enum

    Public Enum ClosePageButtonShowMode
        [Default]
        InAllTabPageHeaders
        InActiveTabPageHeader
        InAllTabPagesAndTabControlHeader
        InActiveTabPageAndTabControlHeader
    End Enum

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage
            Me.Page = page
        End Sub
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
    End Class

    ''' <summary>The looks of a page's parts.</summary>
    Public Class PageAppearance
        Public ReadOnly Property Header As New AppearanceObject
        Public ReadOnly Property HeaderActive As New AppearanceObject
        Public ReadOnly Property PageClient As New AppearanceObject
    End Class

    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    ''' <summary>A tab control; with a ClosePageButtonShowMode other than Default the page headers draw a close mark whose
    ''' click raises CloseButtonClick with a ClosePageButtonEventArgs.</summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Private Const CloseMark As Integer = 14
        Private m_PrevPage As XtraTabPage
        Private m_CloseMode As ClosePageButtonShowMode = ClosePageButtonShowMode.Default
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Public Event CloseButtonClick As EventHandler
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public Property ClosePageButtonShowMode As ClosePageButtonShowMode
            Get
                Return m_CloseMode
            End Get
            Set(value As ClosePageButtonShowMode)
                m_CloseMode = value
                If value <> ClosePageButtonShowMode.Default Then
                    DrawMode = TabDrawMode.OwnerDrawFixed
                    Padding = New Point(CloseMark, Padding.Y)
                End If
            End Set
        End Property

        Private Function ShowsCloseMark(index As Integer) As Boolean
            If m_CloseMode = ClosePageButtonShowMode.Default Then Return False
            Dim page As XtraTabPage = TryCast(MyBase.TabPages(index), XtraTabPage)
            If page IsNot Nothing AndAlso page.ShowCloseButton = DefaultBoolean.False Then Return False
            If m_CloseMode = ClosePageButtonShowMode.InActiveTabPageHeader OrElse m_CloseMode = ClosePageButtonShowMode.InActiveTabPageAndTabControlHeader Then Return index = SelectedIndex
            Return True
        End Function

        Private Function CloseMarkRect(index As Integer) As Rectangle
            Dim r As Rectangle = GetTabRect(index)
            Return New Rectangle(r.Right - CloseMark - 2, r.Top + (r.Height - CloseMark) \ 2, CloseMark, CloseMark)
        End Function

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            MyBase.OnDrawItem(e)
            Dim r As Rectangle = GetTabRect(e.Index)
            TextRenderer.DrawText(e.Graphics, MyBase.TabPages(e.Index).Text, Font, New Rectangle(r.Left + 4, r.Top, r.Width - CloseMark - 6, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            If ShowsCloseMark(e.Index) Then TextRenderer.DrawText(e.Graphics, "x", Font, CloseMarkRect(e.Index), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            For i As Integer = 0 To MyBase.TabPages.Count - 1
                If ShowsCloseMark(i) AndAlso CloseMarkRect(i).Contains(e.Location) Then
                    RaiseEvent CloseButtonClick(Me, New ViewInfo.ClosePageButtonEventArgs(MyBase.TabPages(i)))
                    Return
                End If
            Next
        End Sub

        ''' <summary>The page header under a point of the control, if any.</summary>
        Public Function CalcHitInfo(pt As Point) As ViewInfo.XtraTabHitInfo
            Dim info As New ViewInfo.XtraTabHitInfo
            For i As Integer = 0 To MyBase.TabPages.Count - 1
                If GetTabRect(i).Contains(pt) Then
                    info.Page = TryCast(MyBase.TabPages(i), XtraTabPage)
                    info.HitTest = ViewInfo.XtraTabHitTest.PageHeader
                End If
            Next
            Return info
        End Function
        Public Property HeaderAutoFill As DefaultBoolean = DefaultBoolean.Default
        Public Property HeaderButtonsShowMode As TabButtonShowMode = TabButtonShowMode.Default
        Public Property HeaderOrientation As TabOrientation = TabOrientation.Default
        Public Property ShowTabHeader As DefaultBoolean = DefaultBoolean.Default

        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
            Get
                Return New XtraTabPageCollection(MyBase.TabPages)
            End Get
        End Property

        ''' <summary>Where the page headers stand: the tab alignment of the same name (the two enums number their members apart).</summary>
        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return CType([Enum].Parse(GetType(TabHeaderLocation), Alignment.ToString), TabHeaderLocation)
            End Get
            Set(value As TabHeaderLocation)
                Alignment = CType([Enum].Parse(GetType(TabAlignment), value.ToString), TabAlignment)
            End Set
        End Property

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                ' Nothing leaves no page selected until a page is selected again.
                If value Is Nothing OrElse MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            ' Until a page has been selected, the page shown is the first one.
            Dim prev As XtraTabPage = If(m_PrevPage, If(MyBase.TabPages.Count > 0, TryCast(MyBase.TabPages(0), XtraTabPage), Nothing))
            m_PrevPage = SelectedTabPage
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(prev, SelectedTabPage))
            If m_CloseMode <> ClosePageButtonShowMode.Default Then Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ''' <summary>Every page in the order it was added, hidden ones (PageVisible = False) included: the page index
        ''' counts them all.</summary>
        Friend ReadOnly AllPages As New List(Of TabPage)

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is TabPage AndAlso Not AllPages.Contains(DirectCast(e.Control, TabPage)) Then AllPages.Add(DirectCast(e.Control, TabPage))
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim page As XtraTabPage = TryCast(e.Control, XtraTabPage)
            If page Is Nothing OrElse page.PageVisible Then AllPages.Remove(TryCast(e.Control, TabPage))
        End Sub

        ''' <summary>The selected page's index among all pages, hidden ones included; a hidden page is not selected.</summary>
        Public Property SelectedTabPageIndex As Integer
            Get
                Return If(SelectedTab Is Nothing, -1, AllPages.IndexOf(SelectedTab))
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < AllPages.Count AndAlso MyBase.TabPages.Contains(AllPages(value)) Then SelectedTab = AllPages(value)
            End Set
        End Property
    End Class

    Public Class XtraTabPageCollection
        Implements IEnumerable
        Private ReadOnly m_Pages As TabControl.TabPageCollection
        Friend Sub New(pages As TabControl.TabPageCollection)
            m_Pages = pages
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_Pages.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As XtraTabPage
            Get
                Return DirectCast(m_Pages(index), XtraTabPage)
            End Get
        End Property
        Public Sub Add(page As XtraTabPage)
            m_Pages.Add(page)
        End Sub

        ''' <summary>Adds a new page with the text given.</summary>
        Public Function Add(text As String) As XtraTabPage
            Dim page As New XtraTabPage With {.Text = text}
            m_Pages.Add(page)
            Return page
        End Function

        Public Function IndexOf(page As XtraTabPage) As Integer
            Return m_Pages.IndexOf(page)
        End Function

        ''' <summary>Puts the page at position newIndex.</summary>
        Public Sub Move(newIndex As Integer, page As XtraTabPage)
            If Not m_Pages.Contains(page) Then Return
            Dim owner As TabControl = DirectCast(page.Parent, TabControl)
            Dim selected As Boolean = owner.SelectedTab Is page
            m_Pages.Remove(page)
            m_Pages.Insert(Math.Max(0, Math.Min(newIndex, m_Pages.Count)), page)
            If selected Then owner.SelectedTab = page
        End Sub
        Public Sub AddRange(pages As XtraTabPage())
            m_Pages.AddRange(pages)
        End Sub
        Public Sub Remove(page As XtraTabPage)
            m_Pages.Remove(page)
        End Sub
        Public Sub RemoveAt(index As Integer)
            m_Pages.RemoveAt(index)
        End Sub
        Public Sub Clear()
            m_Pages.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Pages.GetEnumerator()
        End Function
    End Class

    ''' <summary>A tab page; PageVisible = False takes it out of its tab control and True puts it back in place.</summary>
    Public Class XtraTabPage
        Inherits TabPage
        Private m_Owner As TabControl
        Private m_Index As Integer
        Private m_Visible As Boolean = True
        Public Property Image As Image
        Public Property ShowCloseButton As DefaultBoolean = DefaultBoolean.Default
        Public ReadOnly Property Appearance As New PageAppearance

        Public Sub New()
            AddHandler Appearance.PageClient.Changed, Sub() Appearance.PageClient.ApplyTo(Me)
        End Sub

        Public Property Tooltip As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property

        ''' <summary>The tab control that shows the page.</summary>
        Public ReadOnly Property TabControl As XtraTabControl
            Get
                Return TryCast(Parent, XtraTabControl)
            End Get
        End Property

        Public Property PageVisible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                If value = m_Visible Then Return
                m_Visible = value
                If Not value Then
                    m_Owner = TryCast(Parent, TabControl)
                    If m_Owner IsNot Nothing Then
                        m_Index = m_Owner.TabPages.IndexOf(Me)
                        Dim selected As Boolean = m_Owner.SelectedTab Is Me
                        m_Owner.TabPages.Remove(Me)
                        ' The page that takes the selected place is shown (the TabControl leaves it hidden).
                        If selected AndAlso m_Owner.SelectedTab IsNot Nothing Then CType(m_Owner.SelectedTab, Control).Visible = True
                    End If
                ElseIf m_Owner IsNot Nothing AndAlso Not m_Owner.TabPages.Contains(Me) Then
                    ' Back in its place among the pages shown: after the shown pages that stand before it.
                    Dim x As XtraTabControl = TryCast(m_Owner, XtraTabControl)
                    If x IsNot Nothing Then m_Index = x.AllPages.TakeWhile(Function(p) p IsNot Me).Count(Function(p) m_Owner.TabPages.Contains(p))
                    m_Owner.TabPages.Insert(Math.Min(m_Index, m_Owner.TabPages.Count), Me)
                End If
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraTab.ViewInfo
    Public Enum XtraTabHitTest
        None
        PageHeader
    End Enum

    Public Class XtraTabHitInfo
        Public Property Page As XtraTabPage
        Public Property HitTest As XtraTabHitTest = XtraTabHitTest.None
    End Class

    Public Class ClosePageButtonEventArgs
        Inherits EventArgs
        Public Sub New(page As TabPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As TabPage
    End Class
End Namespace
