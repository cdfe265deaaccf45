Imports BrasaZa.DatabaseClasses

''' <summary>
''' Callers read Status and SelectedCatalog after the form closes.
''' </summary>
Public Class CatalogSelectionList
    Private m_Conn As ConnectionObject
    Private m_Status As Boolean
    Private m_SelectedCatalog As String

    'Constructor
    Public Sub New(conn As ConnectionObject)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        m_Conn = conn
        ' Stays False unless OK is clicked, so closing the form any other way reports no choice.
        m_Status = False
        m_SelectedCatalog = ""
    End Sub

    Private Sub CatalogSelectionList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCatalogs()
    End Sub

    ''' <summary>
    ''' Gets the status of the selection
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Status = m_Status
        End Get
    End Property
    Public ReadOnly Property SelectedCatalog() As String
        Get
            SelectedCatalog = m_SelectedCatalog
        End Get
    End Property
    
    ''' <summary>
    ''' Loads the catalog list
    ''' </summary>
    Private Sub LoadCatalogs()
        Dim instance As DatabaseClasses.DBInstance = Nothing
        Dim catalog As String = ""
        Dim catalogs As SortedList

        Try
            'Clear the existing tables
            lstCatalogs.Items.Clear()
            ' This blank entry is selected by default, so OK without picking gives Status True
            ' with an empty catalog.
            lstCatalogs.Items.Add("")

            instance = New DatabaseClasses.DBInstance(m_Conn.BuildConnectString(), m_Conn.ConnectionType)
            instance.Connect()

            'Get the databases on the server and add them to the collection.  First clear it out.
            catalogs = New SortedList
            If (instance.Databases IsNot Nothing) Then
                For Each catalog In instance.Databases
                    ' SortedList.Add throws on a duplicate key and the indexer returns Nothing for
                    ' a missing one, so duplicates are skipped. Keys come out in sorted order.
                    If (catalogs(catalog) Is Nothing) Then
                        catalogs.Add(catalog, catalog)
                    End If
                Next
            End If

            'Now add each database to the list
            For Each catalog In catalogs.Values
                lstCatalogs.Items.Add((catalog))
            Next

            'Set the first one to be selected.
            If (lstCatalogs.Items.Count > 0) Then lstCatalogs.SelectedIndex = 0

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs even when loading fails, so the connection is always closed.
            If (instance IsNot Nothing) Then
                instance.Close()
                instance = Nothing
            End If
        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        ' Gives Nothing if no item is selected.
        m_SelectedCatalog = CType(lstCatalogs.SelectedItem, String)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        m_SelectedCatalog = ""
        Me.Close()
    End Sub
End Class
