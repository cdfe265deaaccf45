' Reads a collection of code items from disk, in either XML or binary form, and defines the
' collection and item types that both formats store. Both readers return Nothing when the file is
' missing or anything fails, so callers only need a null check. The binary reader passes every
' type name in the stream through CodeItemsBinder, which maps only the collection, the item, and
' their list and array types, and throws for any other name. CRCodeItem writes and reads its own
' four named fields, so a field absent from a stream comes back as Nothing instead of failing the
' whole read.
Imports System
Imports System.IO
Imports System.Collections
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization

Namespace CRAdmin

    Public Class CRCodeItems

        Public Sub New()
            MyBase.New()
        End Sub

        Public Function GetCodeItemsXML(ByVal m_FileName As String) As CRCodeItemCollection
            Dim streamMe As FileStream = Nothing
            Dim retCodeItems As CRCodeItemCollection

            Try
                retCodeItems = Nothing

                ' A missing file is not treated as an error; the caller just gets Nothing.
                If File.Exists(m_FileName) = False Then
                    retCodeItems = Nothing
                    Return retCodeItems
                    Exit Function
                End If

                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(CRCodeItemCollection))
                streamMe = New FileStream(m_FileName, FileMode.Open, FileAccess.Read)
                retCodeItems = CType(mySerializer.Deserialize(streamMe), CRCodeItemCollection)
                ' Closing again in Finally is harmless for a FileStream and covers the path where
                ' Deserialize throws.
                streamMe.Close()
            Catch
                retCodeItems = Nothing
            Finally
                If Not IsNothing(streamMe) Then
                    streamMe.Close()
                End If
            End Try

            Return retCodeItems

        End Function

        Public Function GetCodeItemsBinary(ByVal m_FileName As String) As CRCodeItemCollection
            Dim streamMe As FileStream = Nothing
            Dim retCodeItems As CRCodeItemCollection

            Try
                retCodeItems = Nothing

                If File.Exists(m_FileName) = False Then
                    retCodeItems = Nothing
                    Return retCodeItems
                    Exit Function
                End If

                Dim binFormatter As BinaryFormatter = New BinaryFormatter
                ' The binder has to be set before Deserialize, because it decides which local type
                ' each type name in the stream becomes.
                binFormatter.Binder = New CodeItemsBinder()
                streamMe = New FileStream(m_FileName, FileMode.Open, FileAccess.Read)
                retCodeItems = CType(binFormatter.Deserialize(streamMe), CRCodeItemCollection)
                streamMe.Close()
            Catch
                ' A disallowed type makes the binder throw SerializationException, which lands
                ' here and becomes a Nothing result.
                retCodeItems = Nothing
            Finally
                If Not IsNothing(streamMe) Then
                    streamMe.Close()
                End If
            End Try

            Return retCodeItems

        End Function

        ' only the types of a code item collection may be read from a binary file
        Private Class CodeItemsBinder
            Inherits SerializationBinder

            ''' <summary>
            ''' Matches only on the type's full name and ignores assemblyName, so an allowed name
            ''' resolves to the local type whatever assembly the stream records. ArrayList has to be
            ''' allowed because CollectionBase keeps its items in one.
            ''' </summary>
            Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
                Dim allowed As Type() = {GetType(CRCodeItemCollection), GetType(CRCodeItem), GetType(ArrayList), GetType(Object())}
                For Each t As Type In allowed
                    If t.FullName = typeName Then
                        Return t
                    End If
                Next
                Throw New SerializationException("Type not allowed: " & typeName)
            End Function

        End Class

    End Class


    ''' <summary>
    ''' XmlInclude tells XmlSerializer to expect CRCodeItem elements in the untyped inner list.
    ''' </summary>
    <Serializable(), XmlInclude(GetType(CRCodeItem))> Public Class CRCodeItemCollection
        Inherits CollectionBase

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Accepts any object but casts it first, so anything other than a CRCodeItem or Nothing
        ''' throws InvalidCastException before the list changes.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            InnerList.Add(CType(Value, CRCodeItem))
        End Sub

        Public Function Add(ByVal Value As CRCodeItem) As CRCodeItem
            InnerList.Add(Value)
            Return Value
        End Function

        Public Function CodeItemCount() As Integer
            Return InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As CRCodeItem
            Get
                Return CType(InnerList(idx), CRCodeItem)
            End Get
            Set(ByVal Value As CRCodeItem)
                InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored entry equal to ci. If ci is not in the list, IndexOf gives -1 and the
        ''' lookup throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Function ItemData(ByVal ci As CRCodeItem) As CRCodeItem
            Dim i As Integer
            i = InnerList.IndexOf(ci)
            Return CType(InnerList(i), CRCodeItem)
        End Function


        Public Function ItemData(ByVal key As String) As CRCodeItem
            Dim retidx As Integer = -1
            Dim ecp As CRCodeItem
            ' The loop does not stop at a match, so with duplicate keys the last one wins. VB
            ' string comparison treats a Nothing key and an empty key as equal.
            For Each ecp In InnerList
                If ecp.CodeKey = key Then
                    retidx = Me.InnerList.IndexOf(ecp)
                End If
            Next
            If retidx <> -1 Then
                ItemData = CType(Me.InnerList(retidx), CRCodeItem)
            Else
                ItemData = Nothing
            End If
            Return ItemData
        End Function

        Public Function IndexOf(ByVal ci As CRCodeItem) As Integer
            Return InnerList.IndexOf(ci)
        End Function

        ''' <summary>
        ''' Same last-match search as ItemData(key); returns -1 when no item has the key.
        ''' </summary>
        Public Function IndexOf(ByVal Index As String) As Integer
            Dim retidx As Integer = -1
            Dim ecp As CRCodeItem
            For Each ecp In InnerList
                If ecp.CodeKey = Index Then
                    retidx = Me.InnerList.IndexOf(ecp)
                End If
            Next
            IndexOf = retidx
            Return IndexOf
        End Function

        Public Sub Remove(ByVal ci As CRCodeItem)
            InnerList.Remove(ci)
        End Sub

        ''' <summary>
        ''' Removes by value, not by position: InnerList.Remove drops the first equal entry, so for
        ''' [A, B, A] Remove(2) takes out the A at index 0. An index outside 0 to count minus 1
        ''' throws.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim CCi As CRCodeItem
            CCi = CType(InnerList.Item(Index), CRCodeItem)
            If Not CCi Is Nothing Then
                InnerList.Remove(CCi)
            End If
        End Sub

    End Class


    ''' <summary>
    ''' The four fields travel under fixed names, so the names used in GetObjectData and in the
    ''' deserializing constructor must stay identical.
    ''' </summary>
    <Serializable()> Public Class CRCodeItem : Implements ISerializable

        Public CodeKey As String
        Public Version As Double
        Public LastUpdated As String
        Public CodeItem As String

        Public Sub New()
            CodeKey = ""
            Version = 1.0
            ' Now.ToString uses the current culture's format, so the stored text depends on the
            ' machine's settings.
            LastUpdated = Now.ToString
            CodeItem = ""
        End Sub

        Public Function GetCode() As String
            Dim retstr As String
            ' Converts bare line feeds to CR LF, so "a" & vbLf & "b" becomes "a" & vbCrLf & "b".
            retstr = CodeItem.Replace(vbLf, vbCrLf)
            Return retstr
        End Function

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                ' Each field is read in its own Try so that one missing entry does not stop the
                ' others; GetValue throws for an absent name.
                CodeKey = CType(info.GetValue("CodeKey", GetType(String)), String)
            Catch ex As Exception
                CodeKey = Nothing
            End Try

            Try
                Version = CType(info.GetValue("Version", GetType(Double)), Double)
            Catch ex As Exception
                ' Nothing assigned to a Double gives 0, so a missing version reads as 0 and not as
                ' the 1.0 default.
                Version = Nothing
            End Try

            Try
                LastUpdated = CType(info.GetValue("LastUpdated", GetType(String)), String)
            Catch ex As Exception
                LastUpdated = Nothing
            End Try

            Try
                CodeItem = CType(info.GetValue("CodeItem", GetType(String)), String)
            Catch ex As Exception
                CodeItem = Nothing
            End Try

        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

            info.AddValue("CodeKey", CodeKey)
            info.AddValue("Version", Version)
            info.AddValue("LastUpdated", LastUpdated)
            info.AddValue("CodeItem", CodeItem)

        End Sub

    End Class

End Namespace
