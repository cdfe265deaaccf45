' Saves and restores the state of one dataset-query shape on the design surface. That state covers
' pointer and drawing flags, grid and icon sizes, position, name, alias, filter and comments, the
' geometry of its image, text, edit-text and select parts, its query type, and a local data-source
' object. GetObjectData writes every field under a key equal to its name. The deserialization
' constructor reads each key back inside its own Try/Catch, so a stream missing any entry still
' loads, with that field falling back to 0, False, Nothing, an empty string or a fixed enum
' member. Both methods must use the same key strings for a field to survive a save and reload.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid.Rows
Imports BeldeTia
Imports PelreTo
Imports PBLib

Imports VIS.VISUtils

Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid

Imports Infragistics.Win
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace QueryDesignObjects

    ' these classes are used for writing to/reading from xml

    <System.Serializable()> Public Class xmlDatasetQuery

        Implements ISerializable

        ''' <summary>
        ''' Pointer and interaction state is persisted like the layout fields, so a loaded object
        ''' carries whatever values were current when it was saved.
        ''' </summary>
        Public MouseDownX As Long
        Public MouseDownY As Long
        Public blnMoving As Boolean
        Public blnDrawing As Boolean
        Public m_GridSize As Long
        Public m_LargeIconSize As Long
        Public m_SmallIconSize As Long
        Public m_ViewIconSize As DatasetQuery.DatasetQuerySize
        Public m_Top As Long
        Public m_Left As Long
        Public m_LineButtonStatus As Boolean
        Public m_previousX As Long
        Public m_previousY As Long
        Public m_X1 As Long
        Public m_X2 As Long
        Public m_Y1 As Long
        Public m_Y2 As Long
        Public m_Tag As String
        Public m_Alias As String
        Public m_Name As String
        Public m_IsSelected As Boolean
        Public m_FilterCode As String
        Public m_Comments As String
        ''' <summary>
        ''' The shape geometry is saved as four groups (image, text, edit text and select area),
        ''' each with its own size and X/Y position. These are Integer, while the fields above are
        ''' Long.
        ''' </summary>
        Public DatasetQueryImageIndex As Integer
        Public DatasetQueryWidth As Integer
        Public DatasetQueryHeight As Integer
        Public DatasetQueryX As Integer
        Public DatasetQueryY As Integer
        Public DatasetQueryTextText As String
        Public DatasetQueryTextHeight As Integer
        Public DatasetQueryTextWidth As Integer
        Public DatasetQueryTextX As Integer
        Public DatasetQueryTextY As Integer
        Public DatasetQueryEditTextText As String
        Public DatasetQueryEditTextHeight As Integer
        Public DatasetQueryEditTextWidth As Integer
        Public DatasetQueryEditTextX As Integer
        Public DatasetQueryEditTextY As Integer
        Public DatasetQuerySelectText As String
        Public DatasetQuerySelectHeight As Integer
        Public DatasetQuerySelectWidth As Integer
        Public DatasetQuerySelectX As Integer
        Public DatasetQuerySelectY As Integer
        Public DatasetQuerySelectVisible As Boolean
        Public DatasetQueryType As DatasetQuery.DatasetQueryTypes


        ' Database Table
        Public LocalDataObject As BrasaZa.DatabaseClasses.LocalDataSourceObject


        ''' <summary>
        ''' Leaves every field at its type default: 0, False and Nothing, with LocalDataObject
        ''' Nothing. m_ViewIconSize and DatasetQueryType get their enums' zero value, which need not
        ''' match the fallbacks used during deserialization.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' The Try blocks are independent on purpose: a missing or unreadable key resets only its
        ''' own field, and the fields after it still load. The order of the blocks does not matter,
        ''' because each reads by key.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            ' For example, a stream with no "MouseDownX" entry makes GetValue throw, and
            ' MouseDownX becomes 0 while MouseDownY is still read normally. GetValue returns
            ' Object and the assignment converts it implicitly, so a stored value of another
            ' numeric type is converted rather than rejected unless the conversion fails.
            Try
                MouseDownX = info.GetValue("MouseDownX", GetType(Long))
            Catch e As Exception
                MouseDownX = 0
            End Try



            Try
                MouseDownY = info.GetValue("MouseDownY", GetType(Long))
            Catch e As Exception
                MouseDownY = 0
            End Try

            Try
                blnMoving = info.GetValue("blnMoving", GetType(Boolean))
            Catch e As Exception
                blnMoving = False
            End Try

            Try
                blnDrawing = info.GetValue("blnDrawing", GetType(Boolean))
            Catch e As Exception
                blnDrawing = False
            End Try


            Try
                m_GridSize = info.GetValue("m_GridSize", GetType(Long))
            Catch e As Exception
                m_GridSize = 0
            End Try


            Try
                m_LargeIconSize = info.GetValue("m_LargeIconSize", GetType(Long))
            Catch e As Exception
                m_LargeIconSize = 0
            End Try

            Try
                m_SmallIconSize = info.GetValue("m_SmallIconSize", GetType(Long))
            Catch e As Exception
                m_SmallIconSize = 0
            End Try

            Try
                ' A missing or unconvertible view size falls back to LargeIcons rather than to the
                ' enum's zero value.
                m_ViewIconSize = info.GetValue("m_ViewIconSize", GetType(DatasetQuery.DatasetQuerySize))
            Catch e As Exception
                m_ViewIconSize = DatasetQuery.DatasetQuerySize.LargeIcons
            End Try

            Try
                m_Top = info.GetValue("m_Top", GetType(Long))
            Catch e As Exception
                m_Top = 0
            End Try


            Try
                m_Left = info.GetValue("m_Left", GetType(Long))
            Catch e As Exception
                m_Left = 0
            End Try

            Try
                m_LineButtonStatus = info.GetValue("m_LineButtonStatus", GetType(Boolean))
            Catch e As Exception
                m_LineButtonStatus = False
            End Try

            Try
                m_previousX = info.GetValue("m_previousX", GetType(Long))
            Catch e As Exception
                m_previousX = 0
            End Try

            Try
                m_previousY = info.GetValue("m_previousY", GetType(Long))
            Catch e As Exception
                m_previousY = 0
            End Try


            Try
                m_X1 = info.GetValue("m_X1", GetType(Long))
            Catch e As Exception
                m_X1 = 0
            End Try


            Try
                m_X2 = info.GetValue("m_X2", GetType(Long))
            Catch e As Exception
                m_X2 = 0
            End Try

            Try
                m_Y1 = info.GetValue("m_Y1", GetType(Long))
            Catch e As Exception
                m_Y1 = 0
            End Try

            Try
                m_Y2 = info.GetValue("m_Y2", GetType(Long))
            Catch e As Exception
                m_Y2 = 0
            End Try


            Try
                m_Tag = info.GetValue("m_Tag", GetType(String))
            Catch e As Exception
                m_Tag = Nothing
            End Try


            Try
                m_Alias = info.GetValue("m_Alias", GetType(String))
            Catch e As Exception
                m_Alias = Nothing
            End Try


            Try
                m_Name = info.GetValue("m_Name", GetType(String))
            Catch e As Exception
                m_Name = Nothing
            End Try

            Try
                m_IsSelected = info.GetValue("m_IsSelected", GetType(Boolean))
            Catch e As Exception
                m_IsSelected = False
            End Try


            Try
                m_FilterCode = info.GetValue("m_FilterCode", GetType(String))
            Catch e As Exception
                m_FilterCode = Nothing
            End Try


            ' Unlike the other string fields, which fall back to Nothing, a missing comment
            ' becomes an empty string.
            Try
                m_Comments = info.GetValue("m_Comments", GetType(String))
            Catch e As Exception
                ' older files would throw an exception here if 
                ' the comments did not exist
                m_Comments = ""
            End Try




            ' This key and the image, text, edit-text and select keys that follow are read as
            ' Integer, matching the field types. A value that will not fit an Integer throws and
            ' is replaced by 0.
            Try
                DatasetQueryImageIndex = info.GetValue("DatasetQueryImageIndex", GetType(Integer))
            Catch ex As Exception
                DatasetQueryImageIndex = 0
            End Try

            Try
                DatasetQueryWidth = info.GetValue("DatasetQueryWidth", GetType(Integer))
            Catch ex As Exception
                DatasetQueryWidth = 0
            End Try

            Try
                DatasetQueryHeight = info.GetValue("DatasetQueryHeight", GetType(Integer))
            Catch ex As Exception
                DatasetQueryHeight = 0
            End Try

            Try
                DatasetQueryX = info.GetValue("DatasetQueryX", GetType(Integer))
            Catch ex As Exception
                DatasetQueryX = 0
            End Try

            Try
                DatasetQueryY = info.GetValue("DatasetQueryY", GetType(Integer))
            Catch ex As Exception
                DatasetQueryY = 0
            End Try

            Try
                DatasetQueryTextText = info.GetValue("DatasetQueryTextText", GetType(String))
            Catch ex As Exception
                DatasetQueryTextText = Nothing
            End Try

            Try
                DatasetQueryTextHeight = info.GetValue("DatasetQueryTextHeight", GetType(Integer))
            Catch ex As Exception
                DatasetQueryTextHeight = 0
            End Try

            Try
                DatasetQueryTextWidth = info.GetValue("DatasetQueryTextWidth", GetType(Integer))
            Catch ex As Exception
                DatasetQueryTextWidth = 0
            End Try

            Try
                DatasetQueryTextX = info.GetValue("DatasetQueryTextX", GetType(Integer))
            Catch ex As Exception
                DatasetQueryTextX = 0
            End Try

            Try
                DatasetQueryTextY = info.GetValue("DatasetQueryTextY", GetType(Integer))
            Catch ex As Exception
                DatasetQueryTextY = 0
            End Try

            Try
                DatasetQueryEditTextText = info.GetValue("DatasetQueryEditTextText", GetType(String))
            Catch ex As Exception
                DatasetQueryEditTextText = Nothing
            End Try

            Try
                DatasetQueryEditTextHeight = info.GetValue("DatasetQueryEditTextHeight", GetType(Integer))
            Catch ex As Exception
                DatasetQueryEditTextHeight = 0
            End Try

            Try
                DatasetQueryEditTextWidth = info.GetValue("DatasetQueryEditTextWidth", GetType(Integer))
            Catch ex As Exception
                DatasetQueryEditTextWidth = 0
            End Try

            Try
                DatasetQueryEditTextX = info.GetValue("DatasetQueryEditTextX", GetType(Integer))
            Catch ex As Exception
                DatasetQueryEditTextX = 0
            End Try

            Try
                DatasetQueryEditTextY = info.GetValue("DatasetQueryEditTextY", GetType(Integer))
            Catch ex As Exception
                DatasetQueryEditTextY = 0
            End Try

            Try
                DatasetQuerySelectText = info.GetValue("DatasetQuerySelectText", GetType(String))
            Catch ex As Exception
                DatasetQuerySelectText = Nothing
            End Try

            Try
                DatasetQuerySelectHeight = info.GetValue("DatasetQuerySelectHeight", GetType(Integer))
            Catch ex As Exception
                DatasetQuerySelectHeight = 0
            End Try

            Try
                DatasetQuerySelectWidth = info.GetValue("DatasetQuerySelectWidth", GetType(Integer))
            Catch ex As Exception
                DatasetQuerySelectWidth = 0
            End Try

            Try
                DatasetQuerySelectX = info.GetValue("DatasetQuerySelectX", GetType(Integer))
            Catch ex As Exception
                DatasetQuerySelectX = 0
            End Try

            Try
                DatasetQuerySelectY = info.GetValue("DatasetQuerySelectY", GetType(Integer))
            Catch ex As Exception
                DatasetQuerySelectY = 0
            End Try

            Try
                DatasetQuerySelectVisible = info.GetValue("DatasetQuerySelectVisible", GetType(Boolean))
            Catch ex As Exception
                DatasetQuerySelectVisible = False
            End Try

            Try
                DatasetQueryType = info.GetValue("DatasetQueryType", GetType(DatasetQuery.DatasetQueryTypes))
            Catch ex As Exception
                ' A missing or unreadable query type defaults to World.
                DatasetQueryType = DatasetQuery.DatasetQueryTypes.World
            End Try


            ' the local datasource object (local database)
            Try
                LocalDataObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject
                ' When the key is absent or the stored object cannot be read, the Catch assigns a
                ' freshly constructed object, so a failed read never leaves LocalDataObject
                ' Nothing. A stream that stored Nothing under this key does read back as Nothing.
                LocalDataObject = info.GetValue("LocalDataObject", GetType(BrasaZa.DatabaseClasses.LocalDataSourceObject))

            Catch ex As Exception
                ' in this case we want to create a localdataobject
                LocalDataObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject
            End Try

        End Sub


        ''' <summary>
        ''' Writes one entry per field, using the same key string the deserialization constructor
        ''' looks up. Renaming a key on only one side would make every reload quietly take the
        ''' fallback value for that field.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData


            info.AddValue("MouseDownX", MouseDownX)
            info.AddValue("MouseDownY", MouseDownY)
            info.AddValue("blnMoving", blnMoving)
            info.AddValue("blnDrawing", blnDrawing)
            info.AddValue("m_GridSize", m_GridSize)
            info.AddValue("m_LargeIconSize", m_LargeIconSize)
            info.AddValue("m_SmallIconSize", m_SmallIconSize)
            ' Enum fields are written as their enum type, which the constructor requests back with
            ' the same type.
            info.AddValue("m_ViewIconSize", m_ViewIconSize)
            info.AddValue("m_Top", m_Top)
            info.AddValue("m_Left", m_Left)
            info.AddValue("m_LineButtonStatus", m_LineButtonStatus)
            info.AddValue("m_previousX", m_previousX)
            info.AddValue("m_previousY", m_previousY)
            info.AddValue("m_X1", m_X1)
            info.AddValue("m_X2", m_X2)
            info.AddValue("m_Y1", m_Y1)
            info.AddValue("m_Y2", m_Y2)
            ' String fields may hold Nothing; AddValue accepts it, and the value reads back as
            ' Nothing rather than throwing.
            info.AddValue("m_Tag", m_Tag)
            info.AddValue("m_Alias", m_Alias)
            info.AddValue("m_Name", m_Name)
            info.AddValue("m_IsSelected", m_IsSelected)
            info.AddValue("m_FilterCode", m_FilterCode)
            info.AddValue("m_Comments", m_Comments)

            info.AddValue("DatasetQueryImageIndex", DatasetQueryImageIndex)
            info.AddValue("DatasetQueryWidth", DatasetQueryWidth)
            info.AddValue("DatasetQueryHeight", DatasetQueryHeight)
            info.AddValue("DatasetQueryX", DatasetQueryX)
            info.AddValue("DatasetQueryY", DatasetQueryY)
            info.AddValue("DatasetQueryTextText", DatasetQueryTextText)
            info.AddValue("DatasetQueryTextHeight", DatasetQueryTextHeight)
            info.AddValue("DatasetQueryTextWidth", DatasetQueryTextWidth)
            info.AddValue("DatasetQueryTextX", DatasetQueryTextX)
            info.AddValue("DatasetQueryTextY", DatasetQueryTextY)
            info.AddValue("DatasetQueryEditTextText", DatasetQueryEditTextText)
            info.AddValue("DatasetQueryEditTextHeight", DatasetQueryEditTextHeight)
            info.AddValue("DatasetQueryEditTextWidth", DatasetQueryEditTextWidth)
            info.AddValue("DatasetQueryEditTextX", DatasetQueryEditTextX)
            info.AddValue("DatasetQueryEditTextY", DatasetQueryEditTextY)
            info.AddValue("DatasetQuerySelectText", DatasetQuerySelectText)
            info.AddValue("DatasetQuerySelectHeight", DatasetQuerySelectHeight)
            info.AddValue("DatasetQuerySelectWidth", DatasetQuerySelectWidth)
            info.AddValue("DatasetQuerySelectX", DatasetQuerySelectX)
            info.AddValue("DatasetQuerySelectY", DatasetQuerySelectY)
            info.AddValue("DatasetQuerySelectVisible", DatasetQuerySelectVisible)
            info.AddValue("DatasetQueryType", DatasetQueryType)


            ' the database object
            info.AddValue("LocalDataObject", LocalDataObject)


        End Sub

    End Class

End Namespace
