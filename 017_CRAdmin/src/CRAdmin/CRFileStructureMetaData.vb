' Holds the metadata of one file structure and keeps its structures in two forms: the
' CRFileStructure collection and the public Fs array. BuildFsArray copies the collection into the
' array and BuildFsCollection copies the array back, so the matching one must be called before
' saving or after loading.
Namespace CRAdmin
#Region "CRFileStructureMetaData"
 <Serializable()> _
 Public Class CRFileStructureMetaData
  Private m_FileStruct As New DrataRa.CRStructure.CRFileStructure
  Private FsObject As Object
  Public Fs() As DrataRa.CRStructure.FileStructure
  Public DataType As String
  Public Name As String
  Public Catalog As String
  Public Schema As String
  Public Tablename As String
  Public ApplicationDomain As String
  Public CreatedOn As String
  Public CurrentVersion As String
  Public UserWhoCreated As String
  Public DSN As String
  Public FilePath As String

  Public Sub BuildFsArray()
   If Me.m_FileStruct Is Nothing Then        ' if there is no collection then just return
    Return
   End If
   Dim ndx As Integer = 0
   Dim colIEnumerator As System.Collections.IEnumerator
   colIEnumerator = Me.m_FileStruct.GetEnumerator()
   Dim Fstructure As DrataRa.CRStructure.FileStructure
   ' Fs grows by one slot per item through ReDim Preserve, so after three items its upper bound is
   ' 2.
   While colIEnumerator.MoveNext()
    Fstructure = CType(colIEnumerator.Current, DrataRa.CRStructure.FileStructure)
    ReDim Preserve Me.Fs(ndx)
    Me.Fs(ndx) = Fstructure
    ndx += 1
   End While
  End Sub
  Public Sub BuildFsCollection()
   If Me.Fs Is Nothing Then        ' if the array is empty then just return
    Return
   End If
   Dim FStruct1 As DrataRa.CRStructure.FileStructure
   ' Clearing first keeps repeated calls from adding the items twice; FsObject then refers to this
   ' same collection.
   Me.m_FileStruct.Clear()
   For Each FStruct1 In Fs
    Me.m_FileStruct.Add(FStruct1)
   Next
   Me.FsObject = Me.m_FileStruct
  End Sub

  Public Function GetFileStructureCollection() As DrataRa.CRStructure.CRFileStructure
   Return Me.m_FileStruct
  End Function
  Public Function GetFsObject() As Object
   Return Me.FsObject
  End Function
  Public Sub SetFileStructureCollection(ByVal vDrataRa As DrataRa.CRStructure.CRFileStructure)
   Me.m_FileStruct = vDrataRa
  End Sub
  Public Sub SetFileStructureCollection(ByVal vDrataRa As Object)
   ' CType throws InvalidCastException when the object is not a CRFileStructure.
   Me.m_FileStruct = CType(vDrataRa, DrataRa.CRStructure.CRFileStructure)
  End Sub
  Public Sub AddFileStructure(ByVal pFs As DrataRa.CRStructure.FileStructure)
   Me.m_FileStruct.Add(pFs)
  End Sub
 End Class
#End Region

End Namespace
