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

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(page As XtraTabPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As XtraTabPage
    End Class

    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Public Property HeaderAutoFill As DefaultBoolean = DefaultBoolean.Default
        Public Property HeaderButtonsShowMode As TabButtonShowMode = TabButtonShowMode.Default
        Public Property HeaderOrientation As TabOrientation = TabOrientation.Default
        Public Property ShowTabHeader As DefaultBoolean = DefaultBoolean.Default

        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
            Get
                Return New XtraTabPageCollection(MyBase.TabPages)
            End Get
        End Property

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return CType(CInt(Alignment), TabHeaderLocation)
            End Get
            Set(value As TabHeaderLocation)
                Alignment = CType(CInt(value), TabAlignment)
            End Set
        End Property

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value IsNot Nothing AndAlso MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(SelectedTabPage))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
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
        Public Sub AddRange(pages As XtraTabPage())
            m_Pages.AddRange(pages)
        End Sub
        Public Sub Remove(page As XtraTabPage)
            m_Pages.Remove(page)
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
                        m_Owner.TabPages.Remove(Me)
                    End If
                ElseIf m_Owner IsNot Nothing AndAlso Not m_Owner.TabPages.Contains(Me) Then
                    m_Owner.TabPages.Insert(Math.Min(m_Index, m_Owner.TabPages.Count), Me)
                End If
            End Set
        End Property
    End Class
End Namespace
