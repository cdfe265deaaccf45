' Holds sticky-note data in two forms and keeps ordered lists of each: xmlStickyNoteObject is a
' plain record of a note's text, look and position, and the two collection classes store
' StickyNote controls and those records respectively. Both collections write straight to
' InnerList, look items up by integer position or by alias string, and make deep copies by a
' binary serialize/deserialize round trip. The record class controls its own binary serialization,
' so both its parameterless constructor and its deserializing constructor fill every field with
' the same defaults.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors

Namespace Controls

    ''' <summary>
    ''' Flat record with public fields, one per saved note setting, that can be stored and rebuilt
    ''' without a live StickyNote control.
    ''' </summary>
    <Serializable()> _
    Public Class xmlStickyNoteObject
        Implements System.Runtime.Serialization.ISerializable
        Public m_Alias As String
        Public m_HeaderText As String
        Public m_Skin As StickyNote.SkinTypes
        Public m_WrapText As Boolean
        Public m_FontSize As Single
        Public m_StickyNoteText As String
        Public m_Height As Integer
        Public m_Width As Integer
        Public m_BubbleHelpText As String
        Public m_Tag As String
        Public X As Integer
        Public Y As Integer

        ''' <summary>
        ''' Defaults for a new record: empty strings, the StickyNote skin, wrapped text, font size
        ''' 8, a 200 by 200 size and position 0,0.
        ''' </summary>
        Public Sub New()
            m_Alias = ""
            m_HeaderText = ""
            m_Skin = StickyNote.SkinTypes.StickyNote
            m_WrapText = True
            m_FontSize = 8.0!
            m_StickyNoteText = ""
            m_Height = 200
            m_Width = 200
            m_BubbleHelpText = ""
            m_Tag = ""
            X = 0
            Y = 0
        End Sub

        'Code to handle the serialization constructor
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Each field is read in its own Try, so a stream that lacks a key or holds the wrong
            ' type for it falls back to that field's default and the remaining fields still load.
            Try : m_Alias = CType(info.GetValue("m_Alias", GetType(String)), String) : Catch ex As Exception : m_Alias = "" : End Try
            Try : m_HeaderText = CType(info.GetValue("m_HeaderText", GetType(String)), String) : Catch ex As Exception : m_HeaderText = "" : End Try
            Try : m_Skin = CType(info.GetValue("m_Skin", GetType(StickyNote.SkinTypes)), StickyNote.SkinTypes) : Catch ex As Exception : m_Skin = StickyNote.SkinTypes.StickyNote : End Try
            Try : m_WrapText = CType(info.GetValue("m_WrapText", GetType(Boolean)), Boolean) : Catch ex As Exception : m_WrapText = True : End Try
            Try : m_FontSize = CType(info.GetValue("m_FontSize", GetType(Single)), Single) : Catch ex As Exception : m_FontSize = 8.0! : End Try
            Try : m_StickyNoteText = CType(info.GetValue("m_StickyNoteText", GetType(String)), String) : Catch ex As Exception : m_StickyNoteText = "" : End Try
            Try : m_Height = CType(info.GetValue("m_Height", GetType(Integer)), Integer) : Catch ex As Exception : m_Height = 200 : End Try
            Try : m_Width = CType(info.GetValue("m_Width", GetType(Integer)), Integer) : Catch ex As Exception : m_Width = 200 : End Try
            Try : m_BubbleHelpText = CType(info.GetValue("m_BubbleHelpText", GetType(String)), String) : Catch ex As Exception : m_BubbleHelpText = "" : End Try
            Try : m_Tag = CType(info.GetValue("m_Tag", GetType(String)), String) : Catch ex As Exception : m_Tag = "" : End Try
            Try : X = CType(info.GetValue("X", GetType(Integer)), Integer) : Catch ex As Exception : X = 0 : End Try
            Try : Y = CType(info.GetValue("Y", GetType(Integer)), Integer) : Catch ex As Exception : Y = 0 : End Try
        End Sub

        ''' <summary>
        ''' The key strings written here must match the ones read in the deserializing constructor;
        ''' a renamed key would silently load as its default.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            info.AddValue("m_Alias", m_Alias)
            info.AddValue("m_HeaderText", m_HeaderText)
            info.AddValue("m_Skin", m_Skin)
            info.AddValue("m_WrapText", m_WrapText)
            info.AddValue("m_FontSize", m_FontSize)
            info.AddValue("m_StickyNoteText", m_StickyNoteText)
            info.AddValue("m_Height", m_Height)
            info.AddValue("m_Width", m_Width)
            info.AddValue("m_BubbleHelpText", m_BubbleHelpText)
            info.AddValue("m_Tag", m_Tag)
            info.AddValue("X", X)
            info.AddValue("Y", Y)
        End Sub

    End Class

    ''' <summary>
    ''' List of live StickyNote objects; the XmlInclude names StickyNote as a known type for
    ''' XmlSerializer.
    ''' </summary>
    <Serializable()> _
    <System.Xml.Serialization.XmlInclude(GetType(StickyNote))> _
    Public Class CRCollectionStickyNotes
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' The cast throws InvalidCastException for a value that is not a StickyNote, so only notes
        ''' or Nothing reach the list.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, StickyNote))
        End Sub

        Public Function Add(ByVal Value As StickyNote) As StickyNote
            Me.InnerList.Add(Value)
            Return Value
        End Function

        ''' <summary>
        ''' Deep copy: serializes the whole collection into memory and reads it back as new objects,
        ''' so every stored element must be serializable by BinaryFormatter or Serialize throws.
        ''' </summary>
        Public Function Clone() As CRCollectionStickyNotes
            Dim tmpBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim tmpMemoryStream As New System.IO.MemoryStream
            tmpBinaryFormatter.Serialize(tmpMemoryStream, Me)
            ' Serialize leaves the stream at its end; without rewinding, Deserialize would start
            ' at the end and fail.
            tmpMemoryStream.Seek(0, IO.SeekOrigin.Begin)
            Return CType(tmpBinaryFormatter.Deserialize(tmpMemoryStream), CRCollectionStickyNotes)
        End Function

        ''' <summary>
        ''' Returns the same value as Count.
        ''' </summary>
        Public Function StickyNoteCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As StickyNote
            Get
                Return CType(Me.InnerList(idx), StickyNote)
            End Get
            Set(ByVal Value As StickyNote)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Finds a note by its Alias. The loop never exits early, so the last match wins: aliases
        ''' "A","B","A" give idx 2, provided IndexOf finds that same object at 2. No match leaves
        ''' idx at -1 and returns Nothing.
        ''' </summary>
        Public Function ItemData(ByVal Index As String) As StickyNote
            Dim StickyNote As StickyNote = Nothing
            Dim idx As Integer = -1
            For Each StickyNote In Me.InnerList
                ' The For Each casts every element to StickyNote, so a Nothing element in the list
                ' throws here when Alias is read.
                If StickyNote.Alias = Index Then
                    idx = Me.InnerList.IndexOf(StickyNote)
                End If
            Next StickyNote

            If idx >= 0 Then
                StickyNote = CType(Me.InnerList(idx), StickyNote)
            Else
                StickyNote = Nothing
            End If
            Return StickyNote
        End Function

        ''' <summary>
        ''' A note not in the list gives IndexOf -1, and reading InnerList(-1) throws
        ''' ArgumentOutOfRangeException rather than returning Nothing.
        ''' </summary>
        Public Function ItemData(ByVal sn As StickyNote) As StickyNote
            'Get the Index of the stickynote
            Dim idx As Integer = Me.InnerList.IndexOf(sn)
            'Return the item from the collection
            Return CType(Me.InnerList(idx), StickyNote)
        End Function

        'Returns the Index of a passed stickynote from the collection 
        Public Function IndexOf(ByVal sn As StickyNote) As Integer
            'Use the default implementation of the Indexof method for the collection
            Return Me.InnerList.IndexOf(sn)
        End Function

        ''' <summary>
        ''' InnerList.Remove drops only the first equal element and does nothing if there is none.
        ''' </summary>
        Public Sub Remove(ByVal sn As StickyNote)
            Me.InnerList.Remove(sn)
        End Sub

        ''' <summary>
        ''' Removes the last note whose Alias matches and returns Nothing in every case, because the
        ''' Finally block sets the result after any path.
        ''' </summary>
        Public Function Remove(ByVal Index As String) As StickyNote

            Dim StickyNote As StickyNote
            Dim idx As Integer = -1

            Try
                'Find item based on alias (Index)
                For Each StickyNote In Me.InnerList
                    If StickyNote.Alias = Index Then
                        idx = Me.InnerList.IndexOf(StickyNote)
                    End If
                Next StickyNote

                'Get the item from the collection
                StickyNote = CType(Me.InnerList(idx), StickyNote)
                ' When no alias matched, idx is -1, InnerList(-1) above throws, the Catch swallows
                ' it, and nothing is removed.
                If Not StickyNote Is Nothing Then
                    Me.InnerList.Remove(StickyNote)
                End If

            Catch Ex As Exception
                'Suppress the error
            Finally
                Remove = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Removes by value, not by position: if one note object sits at both index 0 and index 3,
        ''' Remove(3) takes out the copy at index 0. An index out of range throws and is not caught.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            'Get the item from the collection
            Dim sn As StickyNote = CType(Me.InnerList(Index), StickyNote)
            If Not sn Is Nothing Then
                Me.InnerList.Remove(sn)
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Same list logic as CRCollectionStickyNotes, but holding xmlStickyNoteObject records, so it
    ''' can be saved and cloned without any control objects.
    ''' </summary>
    <Serializable()> _
    <System.Xml.Serialization.XmlInclude(GetType(xmlStickyNoteObject))> _
    Public Class StickyNoteDefinitionCollection
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' The cast throws InvalidCastException for any value that is not an xmlStickyNoteObject.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, xmlStickyNoteObject))
        End Sub

        Public Function Add(ByVal Value As xmlStickyNoteObject) As xmlStickyNoteObject
            Me.InnerList.Add(Value)
            Return Value
        End Function

        ''' <summary>
        ''' Deep copy through a memory stream; the records' own GetObjectData and deserializing
        ''' constructor do the per-field work.
        ''' </summary>
        Public Function Clone() As StickyNoteDefinitionCollection
            Dim tmpBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim tmpMemoryStream As New System.IO.MemoryStream
            tmpBinaryFormatter.Serialize(tmpMemoryStream, Me)
            tmpMemoryStream.Seek(0, IO.SeekOrigin.Begin)
            Return CType(tmpBinaryFormatter.Deserialize(tmpMemoryStream), StickyNoteDefinitionCollection)
        End Function

        Public Function StickyNoteCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As xmlStickyNoteObject
            Get
                Return CType(Me.InnerList(idx), xmlStickyNoteObject)
            End Get
            Set(ByVal Value As xmlStickyNoteObject)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Matches on the record's m_Alias field. The last match wins, and the result is Nothing
        ''' when no record matches.
        ''' </summary>
        Public Function ItemData(ByVal Index As String) As xmlStickyNoteObject
            Dim idx As Integer = -1
            Dim StickyNote As xmlStickyNoteObject
            ' The typed loop variable means a Nothing element throws when m_Alias is read.
            For Each StickyNote In Me.InnerList
                If StickyNote.m_Alias = Index Then
                    idx = Me.InnerList.IndexOf(StickyNote)
                End If
            Next StickyNote

            If idx < 0 Then
                Return Nothing
            End If

            'Get the item from the collection
            StickyNote = CType(Me.InnerList(idx), xmlStickyNoteObject)
            Return StickyNote
        End Function

        ''' <summary>
        ''' A record not in the list gives index -1, so the indexer throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Function ItemData(ByVal sn As xmlStickyNoteObject) As xmlStickyNoteObject
            'Get the Index of the stickynote
            Dim idx As Integer = Me.InnerList.IndexOf(sn)
            'Return the item from the collection
            Return CType(Me.InnerList(idx), xmlStickyNoteObject)
        End Function

        'Returns the Index of a passed stickynote from the collection 
        Public Function IndexOf(ByVal sn As xmlStickyNoteObject) As Integer
            'Use the default implementation of the Indexof method for the collection
            Return Me.InnerList.IndexOf(sn)
        End Function

        Public Sub Remove(ByVal sn As xmlStickyNoteObject)
            Me.InnerList.Remove(sn)
        End Sub

        ''' <summary>
        ''' Removes the last record with a matching m_Alias. An unmatched alias reaches
        ''' InnerList(-1), whose exception is swallowed below. The result is Nothing on every path.
        ''' </summary>
        Public Function Remove(ByVal Index As String) As xmlStickyNoteObject
            Dim idx As Integer = -1
            Dim StickyNote As xmlStickyNoteObject

            Try
                'Find item based on alias (Index)
                For Each StickyNote In Me.InnerList
                    If StickyNote.m_Alias = Index Then
                        idx = Me.InnerList.IndexOf(StickyNote)
                    End If
                Next StickyNote

                'Get the item from the collection
                StickyNote = CType(Me.InnerList(idx), xmlStickyNoteObject)
                If Not StickyNote Is Nothing Then
                    Me.InnerList.Remove(StickyNote)
                End If

            Catch Ex As Exception
                'Suppress the error
            Finally
                Remove = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Like the StickyNote version, this looks up the record at Index and then removes its
        ''' first equal occurrence, which can be at an earlier position than Index.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            'Get the item from the collection
            Dim sn As xmlStickyNoteObject = CType(Me.InnerList(Index), xmlStickyNoteObject)
            If Not sn Is Nothing Then
                Me.InnerList.Remove(sn)
            End If

        End Sub

    End Class
End Namespace
