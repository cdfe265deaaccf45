Namespace CRDocument

    ''' <summary>The property form the canvas opens for a step or the design: a property grid and a Code Store button.</summary>
    Public Class PropertyForm
        Inherits Form

        Public Event CodeStoreClick()
        Public Event PropertyValueChanged()

        Private ReadOnly m_Grid As New PropertyGrid With {.Dock = DockStyle.Fill}

        Public Sub New()
            Text = "Properties"
            Size = New Size(420, 520)
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            Dim close As New Button With {.Text = "Close", .AutoSize = True}
            Dim store As New Button With {.Text = "Code Store...", .AutoSize = True}
            AddHandler close.Click, Sub() Hide()
            AddHandler store.Click, Sub() RaiseEvent CodeStoreClick()
            AddHandler m_Grid.PropertyValueChanged, Sub() RaiseEvent PropertyValueChanged()
            bar.Controls.Add(close)
            bar.Controls.Add(store)
            Controls.Add(m_Grid)
            Controls.Add(bar)
        End Sub

        Public Property SelectedObject() As Object
            Get
                Return m_Grid.SelectedObject
            End Get
            Set(ByVal value As Object)
                m_Grid.SelectedObject = value
                Dim icon As CRObjectIcon = TryCast(value, CRObjectIcon)
                Text = If(icon IsNot Nothing, icon.Name & " (" & icon.Alias & ")", "Properties")
            End Set
        End Property

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            ' The document keeps its form; closing by the user only hides it.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
