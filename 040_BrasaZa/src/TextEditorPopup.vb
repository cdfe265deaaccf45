''' <summary>
''' Modal rich-text editor built around the txtTextEditor control's RichTextBox. A caller fills it
''' through RTFValue or TextValue, calls ShowDialog, then reads Status and RTFValue. Status is
''' cleared on Load, so only pressing OK leaves it True.
''' </summary>
Public Class TextEditorPopup

    Dim m_Status As Boolean


    Private Sub TextEditorPopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Resetting here discards any Status set before the form was shown, so closing the form
        ' any way other than OK reports False.
        m_Status = False
        With txtTextEditor.RichTextBox
            .BringToFront()
        End With
    End Sub

    Public Property [Status]() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal value As Boolean)
            m_Status = value
        End Set
    End Property

    Public Property RTFValue() As String
        Get
            Return txtTextEditor.RichTextBox.Rtf
        End Get
        Set(ByVal value As String)
            ' If the value cannot be loaded as RTF, it is loaded as plain text.
            Try
                txtTextEditor.RichTextBox.Rtf = value
            Catch ex As Exception
                txtTextEditor.Text = value
            End Try
        End Set
    End Property

    Public Property TextValue() As String
        Get
            ' This returns plain text without formatting, whereas RTFValue returns the full
            ' markup.
            Return txtTextEditor.RichTextBox.Text
        End Get
        Set(ByVal value As String)
            value = FixNewlines(value)
            txtTextEditor.RichTextBox.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This is the only place Status becomes True.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
