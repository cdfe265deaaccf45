' Typed list of VISFilePiece objects built on CollectionBase and serialized with the package;
' every member works directly on InnerList, indexing by zero-based position and finding pieces by
' Equals.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable(), System.Xml.Serialization.XmlInclude(GetType(VISFilePiece))> _
Public Class VISFilePieceCollection
  Inherits CollectionBase


#Region " VISFilePiece Collection Functionality "
  '----- Constructor(s) --------------------------------------

  Public Sub New()
    ' no real work to do here
  End Sub


  '----- Collection Routines ---------------------------------

  Public Overloads Sub Add(ByVal Value As Object)
    ' CType throws InvalidCastException for anything but a VISFilePiece; Nothing is added as a
    ' null entry.
    InnerList.Add(CType(Value, VISFilePiece))
  End Sub


  Public Overloads Function Add(ByVal Value As VISFilePiece) As VISFilePiece
    InnerList.Add(Value)

    Return Value
  End Function


  Public Function PieceCount() As Integer
    Return InnerList.Count
  End Function

  '----- Default Property ------------------------------------

  Default Public Property Item(ByVal idx As Integer) As VISFilePiece
    Get
      Return CType(InnerList(idx), VISFilePiece)
    End Get
    Set(ByVal Value As VISFilePiece)
      InnerList(idx) = Value
    End Set
  End Property


  '----- Named Property --------------------------------------

  Public Function ItemData(ByVal fp As VISFilePiece) As VISFilePiece
    ' IndexOf gives -1 for a piece not in the list, so InnerList(-1) then throws
    ' ArgumentOutOfRangeException.
    Dim idx As Integer = InnerList.IndexOf(fp)

    Return CType(InnerList(idx), VISFilePiece)
  End Function

  '----- Functions -------------------------------------------

  Public Function IndexOf(ByVal fp As VISFilePiece) As Integer
    Dim idx As Integer

    idx = InnerList.IndexOf(fp)
    Return idx
  End Function


  '----- Sub Routines ----------------------------------------

  Public Overloads Sub Remove(ByVal fp As VISFilePiece)

    InnerList.Remove(fp)
  End Sub


  Public Overloads Sub Remove(ByVal Index As Integer)
    Dim fp As VISFilePiece

    ' An out-of-range Index throws, and a Nothing entry at Index is left in place; otherwise the
    ' first entry equal to that piece is removed.
    fp = CType(InnerList(Index), VISFilePiece)
    If Not fp Is Nothing Then
      InnerList.Remove(fp)
    End If

  End Sub


#End Region

End Class
