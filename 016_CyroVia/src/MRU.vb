' Keeps a ten-slot most-recently-used list of jobs. Each slot holds a name, a server path, a type
' string and an integer id, stored as four parallel groups of fields numbered 1 (newest) to 10
' (oldest). Push inserts at slot 1 and shifts older slots down. Remove deletes slots matched by id
' and type and moves later slots up to close the gap. Push and Remove move all four fields of a
' slot together, so a change to one group's shifting must be mirrored in the other three. The
' ISerializable pair writes and reads all forty fields under keys spelled like the field names,
' and GetFileNameNoExt is a standalone helper that touches no slot.
Imports System.Runtime.Serialization

''' <summary>
''' Slot numbers are positions: slot 1 is the most recently pushed entry and slot 10 the oldest one
''' kept. The Serializable attribute is needed alongside ISerializable for formatters to accept the
''' type; they then call GetObjectData to write and the (SerializationInfo, StreamingContext)
''' constructor to read.
''' </summary>
<Serializable()> Public Class MRU
    Implements ISerializable

    ''' <summary>
    ''' The name is the only key Push uses to detect duplicates. "&lt;empty&gt;" marks an unused
    ''' slot, both here and where Remove clears slot 10. Because Push compares names only, pushing
    ''' the literal name "&lt;empty&gt;" changes nothing while any slot still holds that marker.
    ''' </summary>
    Public PrevJob1Name As String = "<empty>"
    Public PrevJob2Name As String = "<empty>"
    Public PrevJob3Name As String = "<empty>"
    Public PrevJob4Name As String = "<empty>"
    Public PrevJob5Name As String = "<empty>"
    Public PrevJob6Name As String = "<empty>"
    Public PrevJob7Name As String = "<empty>"
    Public PrevJob8Name As String = "<empty>"
    Public PrevJob9Name As String = "<empty>"
    Public PrevJob10Name As String = "<empty>"

    ''' <summary>
    ''' Server path of each slot, an empty string while the slot is unused; Push stores FilePath
    ''' here without checking it.
    ''' </summary>
    Public PrevJob1ServerPath As String = ""
    Public PrevJob2ServerPath As String = ""
    Public PrevJob3ServerPath As String = ""
    Public PrevJob4ServerPath As String = ""
    Public PrevJob5ServerPath As String = ""
    Public PrevJob6ServerPath As String = ""
    Public PrevJob7ServerPath As String = ""
    Public PrevJob8ServerPath As String = ""
    Public PrevJob9ServerPath As String = ""
    Public PrevJob10ServerPath As String = ""

    ''' <summary>
    ''' Type of each slot. Remove requires both this and the Id to match, so two entries with the
    ''' same Id but different types are removed independently.
    ''' </summary>
    Public PrevJob1Type As String = ""
    Public PrevJob2Type As String = ""
    Public PrevJob3Type As String = ""
    Public PrevJob4Type As String = ""
    Public PrevJob5Type As String = ""
    Public PrevJob6Type As String = ""
    Public PrevJob7Type As String = ""
    Public PrevJob8Type As String = ""
    Public PrevJob9Type As String = ""
    Public PrevJob10Type As String = ""

    ''' <summary>
    ''' -1 is the Id of a slot that has never been filled, while Remove writes 0 into the slot it
    ''' vacates. An unused slot can therefore hold either value, depending on how it became empty.
    ''' </summary>
    Public PrevJob1Id As Integer = -1
    Public PrevJob2Id As Integer = -1
    Public PrevJob3Id As Integer = -1
    Public PrevJob4Id As Integer = -1
    Public PrevJob5Id As Integer = -1
    Public PrevJob6Id As Integer = -1
    Public PrevJob7Id As Integer = -1
    Public PrevJob8Id As Integer = -1
    Public PrevJob9Id As Integer = -1
    Public PrevJob10Id As Integer = -1

    ''' <summary>
    ''' Leaves every slot at the field initializer values: ten "&lt;empty&gt;" names, empty paths
    ''' and types, and Id -1.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each of the forty values is read in its own Try, so one missing or unconvertible entry only
    ''' resets that field and does not stop the rest from loading. SerializationInfo.GetValue throws
    ''' when the key is absent or the stored value cannot be converted to the requested type. A
    ''' stream written with other key names or fewer slots therefore loads as a partly empty list
    ''' with no error reported.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            ' The key strings must match those written in GetObjectData exactly; a mismatch shows
            ' up only as "<empty>" here, never as an exception.
            PrevJob1Name = CType(info.GetValue("PrevJob1Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob1Name = "<empty>"
        End Try

        Try
            PrevJob2Name = CType(info.GetValue("PrevJob2Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob2Name = "<empty>"
        End Try

        Try
            PrevJob3Name = CType(info.GetValue("PrevJob3Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob3Name = "<empty>"
        End Try

        Try
            PrevJob4Name = CType(info.GetValue("PrevJob4Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob4Name = "<empty>"
        End Try

        Try
            PrevJob5Name = CType(info.GetValue("PrevJob5Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob5Name = "<empty>"
        End Try

        Try
            PrevJob6Name = CType(info.GetValue("PrevJob6Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob6Name = "<empty>"
        End Try

        Try
            PrevJob7Name = CType(info.GetValue("PrevJob7Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob7Name = "<empty>"
        End Try

        Try
            PrevJob8Name = CType(info.GetValue("PrevJob8Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob8Name = "<empty>"
        End Try

        Try
            PrevJob9Name = CType(info.GetValue("PrevJob9Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob9Name = "<empty>"
        End Try

        Try
            PrevJob10Name = CType(info.GetValue("PrevJob10Name", GetType(String)), String)
        Catch ex As Exception
            PrevJob10Name = "<empty>"
        End Try

        ' A missing path falls back to an empty string, the same value the field initializer
        ' gives.
        Try
            PrevJob1ServerPath = CType(info.GetValue("PrevJob1ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob1ServerPath = ""
        End Try

        Try
            PrevJob2ServerPath = CType(info.GetValue("PrevJob2ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob2ServerPath = ""
        End Try

        Try
            PrevJob3ServerPath = CType(info.GetValue("PrevJob3ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob3ServerPath = ""
        End Try

        Try
            PrevJob4ServerPath = CType(info.GetValue("PrevJob4ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob4ServerPath = ""
        End Try

        Try
            PrevJob5ServerPath = CType(info.GetValue("PrevJob5ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob5ServerPath = ""
        End Try

        Try
            PrevJob6ServerPath = CType(info.GetValue("PrevJob6ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob6ServerPath = ""
        End Try

        Try
            PrevJob7ServerPath = CType(info.GetValue("PrevJob7ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob7ServerPath = ""
        End Try

        Try
            PrevJob8ServerPath = CType(info.GetValue("PrevJob8ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob8ServerPath = ""
        End Try

        Try
            PrevJob9ServerPath = CType(info.GetValue("PrevJob9ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob9ServerPath = ""
        End Try

        Try
            PrevJob10ServerPath = CType(info.GetValue("PrevJob10ServerPath", GetType(String)), String)
        Catch ex As Exception
            PrevJob10ServerPath = ""
        End Try

        ' A missing type falls back to an empty string. A slot whose type is lost this way will no
        ' longer match a Remove call that passes its real type.
        Try
            PrevJob1Type = CType(info.GetValue("PrevJob1Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob1Type = ""
        End Try

        Try
            PrevJob2Type = CType(info.GetValue("PrevJob2Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob2Type = ""
        End Try

        Try
            PrevJob3Type = CType(info.GetValue("PrevJob3Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob3Type = ""
        End Try

        Try
            PrevJob4Type = CType(info.GetValue("PrevJob4Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob4Type = ""
        End Try

        Try
            PrevJob5Type = CType(info.GetValue("PrevJob5Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob5Type = ""
        End Try

        Try
            PrevJob6Type = CType(info.GetValue("PrevJob6Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob6Type = ""
        End Try

        Try
            PrevJob7Type = CType(info.GetValue("PrevJob7Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob7Type = ""
        End Try

        Try
            PrevJob8Type = CType(info.GetValue("PrevJob8Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob8Type = ""
        End Try

        Try
            PrevJob9Type = CType(info.GetValue("PrevJob9Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob9Type = ""
        End Try

        Try
            PrevJob10Type = CType(info.GetValue("PrevJob10Type", GetType(String)), String)
        Catch ex As Exception
            PrevJob10Type = ""
        End Try

        ' Ids are requested as Integer. If the key is missing or conversion fails, the slot gets
        ' -1, the constructor default, not the 0 that Remove writes.
        Try
            PrevJob1Id = CType(info.GetValue("PrevJob1Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob1Id = -1
        End Try

        Try
            PrevJob2Id = CType(info.GetValue("PrevJob2Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob2Id = -1
        End Try

        Try
            PrevJob3Id = CType(info.GetValue("PrevJob3Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob3Id = -1
        End Try

        Try
            PrevJob4Id = CType(info.GetValue("PrevJob4Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob4Id = -1
        End Try

        Try
            PrevJob5Id = CType(info.GetValue("PrevJob5Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob5Id = -1
        End Try

        Try
            PrevJob6Id = CType(info.GetValue("PrevJob6Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob6Id = -1
        End Try

        Try
            PrevJob7Id = CType(info.GetValue("PrevJob7Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob7Id = -1
        End Try

        Try
            PrevJob8Id = CType(info.GetValue("PrevJob8Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob8Id = -1
        End Try

        Try
            PrevJob9Id = CType(info.GetValue("PrevJob9Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob9Id = -1
        End Try

        Try
            PrevJob10Id = CType(info.GetValue("PrevJob10Id", GetType(Integer)), Integer)
        Catch ex As Exception
            PrevJob10Id = -1
        End Try
    End Sub

    ''' <summary>
    ''' Writes all forty fields unconditionally, including unused slots, so a round trip keeps the
    ''' "&lt;empty&gt;" markers and the -1 or 0 ids exactly as they were. Adding a field means
    ''' adding a key here and a matching guarded read in the deserialization constructor.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("PrevJob1Name", PrevJob1Name)
        info.AddValue("PrevJob2Name", PrevJob2Name)
        info.AddValue("PrevJob3Name", PrevJob3Name)
        info.AddValue("PrevJob4Name", PrevJob4Name)
        info.AddValue("PrevJob5Name", PrevJob5Name)
        info.AddValue("PrevJob6Name", PrevJob6Name)
        info.AddValue("PrevJob7Name", PrevJob7Name)
        info.AddValue("PrevJob8Name", PrevJob8Name)
        info.AddValue("PrevJob9Name", PrevJob9Name)
        info.AddValue("PrevJob10Name", PrevJob10Name)

        info.AddValue("PrevJob1ServerPath", PrevJob1ServerPath)
        info.AddValue("PrevJob2ServerPath", PrevJob2ServerPath)
        info.AddValue("PrevJob3ServerPath", PrevJob3ServerPath)
        info.AddValue("PrevJob4ServerPath", PrevJob4ServerPath)
        info.AddValue("PrevJob5ServerPath", PrevJob5ServerPath)
        info.AddValue("PrevJob6ServerPath", PrevJob6ServerPath)
        info.AddValue("PrevJob7ServerPath", PrevJob7ServerPath)
        info.AddValue("PrevJob8ServerPath", PrevJob8ServerPath)
        info.AddValue("PrevJob9ServerPath", PrevJob9ServerPath)
        info.AddValue("PrevJob10ServerPath", PrevJob10ServerPath)

        info.AddValue("PrevJob1Type", PrevJob1Type)
        info.AddValue("PrevJob2Type", PrevJob2Type)
        info.AddValue("PrevJob3Type", PrevJob3Type)
        info.AddValue("PrevJob4Type", PrevJob4Type)
        info.AddValue("PrevJob5Type", PrevJob5Type)
        info.AddValue("PrevJob6Type", PrevJob6Type)
        info.AddValue("PrevJob7Type", PrevJob7Type)
        info.AddValue("PrevJob8Type", PrevJob8Type)
        info.AddValue("PrevJob9Type", PrevJob9Type)
        info.AddValue("PrevJob10Type", PrevJob10Type)

        info.AddValue("PrevJob1Id", PrevJob1Id)
        info.AddValue("PrevJob2Id", PrevJob2Id)
        info.AddValue("PrevJob3Id", PrevJob3Id)
        info.AddValue("PrevJob4Id", PrevJob4Id)
        info.AddValue("PrevJob5Id", PrevJob5Id)
        info.AddValue("PrevJob6Id", PrevJob6Id)
        info.AddValue("PrevJob7Id", PrevJob7Id)
        info.AddValue("PrevJob8Id", PrevJob8Id)
        info.AddValue("PrevJob9Id", PrevJob9Id)
        info.AddValue("PrevJob10Id", PrevJob10Id)
    End Sub

    ''' <summary>
    ''' Adds an entry as slot 1 only when FileName differs from all ten stored names. If the name is
    ''' already listed, nothing changes: the existing slot keeps its position, path, type and id,
    ''' and the new FileId, FilePath and FileType are ignored. Duplicates are detected by name
    ''' alone, so an entry with a new name but an Id and type already present is still added.
    ''' </summary>
    Public Sub Push(ByVal FileName As String, ByVal FileId As Integer, ByVal FilePath As String, ByVal FileType As String)
        ' VB's And evaluates all ten comparisons; the insert happens only when every one is true,
        ' meaning no slot holds this name.
        If (FileName <> PrevJob1Name) And _
            (FileName <> PrevJob2Name) And _
            (FileName <> PrevJob3Name) And _
            (FileName <> PrevJob4Name) And _
            (FileName <> PrevJob5Name) And _
            (FileName <> PrevJob6Name) And _
            (FileName <> PrevJob7Name) And _
            (FileName <> PrevJob8Name) And _
            (FileName <> PrevJob9Name) And _
            (FileName <> PrevJob10Name) Then

            PrevJob10Name = PrevJob9Name
            PrevJob9Name = PrevJob8Name
            PrevJob8Name = PrevJob7Name
            PrevJob7Name = PrevJob6Name
            PrevJob6Name = PrevJob5Name
            PrevJob5Name = PrevJob4Name
            PrevJob4Name = PrevJob3Name
            PrevJob3Name = PrevJob2Name
            PrevJob2Name = PrevJob1Name

            ' The path group is shifted in the same top-down order as the names, keeping each path
            ' aligned with its name.
            PrevJob10ServerPath = PrevJob9ServerPath
            PrevJob9ServerPath = PrevJob8ServerPath
            PrevJob8ServerPath = PrevJob7ServerPath
            PrevJob7ServerPath = PrevJob6ServerPath
            PrevJob6ServerPath = PrevJob5ServerPath
            PrevJob5ServerPath = PrevJob4ServerPath
            PrevJob4ServerPath = PrevJob3ServerPath
            PrevJob3ServerPath = PrevJob2ServerPath
            PrevJob2ServerPath = PrevJob1ServerPath

            ' Types follow the same top-down shift, which keeps the Id-and-type pair that Remove
            ' matches on intact for every moved slot.
            PrevJob10Type = PrevJob9Type
            PrevJob9Type = PrevJob8Type
            PrevJob8Type = PrevJob7Type
            PrevJob7Type = PrevJob6Type
            PrevJob6Type = PrevJob5Type
            PrevJob5Type = PrevJob4Type
            PrevJob4Type = PrevJob3Type
            PrevJob3Type = PrevJob2Type
            PrevJob2Type = PrevJob1Type

            ' Ids shift last in the same order. After this, slot 2 holds a full copy of the old
            ' slot 1, ready to be overwritten.
            PrevJob10Id = PrevJob9Id
            PrevJob9Id = PrevJob8Id
            PrevJob8Id = PrevJob7Id
            PrevJob7Id = PrevJob6Id
            PrevJob6Id = PrevJob5Id
            PrevJob5Id = PrevJob4Id
            PrevJob4Id = PrevJob3Id
            PrevJob3Id = PrevJob2Id
            PrevJob2Id = PrevJob1Id

            ' Slot 1 is written only after its previous values were copied to slot 2.
            PrevJob1Name = FileName
            PrevJob1ServerPath = FilePath
            PrevJob1Type = FileType
            PrevJob1Id = FileId
        End If

    End Sub

    ''' <summary>
    ''' Removes entries whose Id and Type both equal the arguments, testing slots 1 through 10 once
    ''' each in order. Each match moves every later slot up by one and clears slot 10. A slot is
    ''' never re-tested after a shift, so the entry pulled into the matched slot escapes the check.
    ''' With matches in slots 1 and 2, the first is removed and the second ends in slot 1 and stays.
    ''' With matches in slots 1 and 3, both go, because the second moves to slot 2, which is tested
    ''' next.
    ''' </summary>
    Public Sub Remove(ByVal Id As Integer, ByVal FileType As String)
        ' Name and path play no part in matching. If no slot matches, all fields stay unchanged.
        If (Id = PrevJob1Id) And (FileType = PrevJob1Type) Then

            ' Copying proceeds from the matched slot toward slot 10, so each slot takes its
            ' successor's values before the successor is overwritten.
            PrevJob1Name = PrevJob2Name
            PrevJob1ServerPath = PrevJob2ServerPath
            PrevJob1Type = PrevJob2Type
            PrevJob1Id = PrevJob2Id

            PrevJob2Name = PrevJob3Name
            PrevJob2ServerPath = PrevJob3ServerPath
            PrevJob2Type = PrevJob3Type
            PrevJob2Id = PrevJob3Id

            PrevJob3Name = PrevJob4Name
            PrevJob3ServerPath = PrevJob4ServerPath
            PrevJob3Type = PrevJob4Type
            PrevJob3Id = PrevJob4Id

            PrevJob4Name = PrevJob5Name
            PrevJob4ServerPath = PrevJob5ServerPath
            PrevJob4Type = PrevJob5Type
            PrevJob4Id = PrevJob5Id

            PrevJob5Name = PrevJob6Name
            PrevJob5ServerPath = PrevJob6ServerPath
            PrevJob5Type = PrevJob6Type
            PrevJob5Id = PrevJob6Id

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            ' Slot 10 is cleared with the same marker and empty strings as the constructors, but
            ' with Id 0 rather than -1.
            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' Slot 2 is tested against its current contents. After a match at slot 1, those are the
        ' entry that was in slot 3.
        If (Id = PrevJob2Id) And (FileType = PrevJob2Type) Then
            PrevJob2Name = PrevJob3Name
            PrevJob2ServerPath = PrevJob3ServerPath
            PrevJob2Type = PrevJob3Type
            PrevJob2Id = PrevJob3Id

            PrevJob3Name = PrevJob4Name
            PrevJob3ServerPath = PrevJob4ServerPath
            PrevJob3Type = PrevJob4Type
            PrevJob3Id = PrevJob4Id

            PrevJob4Name = PrevJob5Name
            PrevJob4ServerPath = PrevJob5ServerPath
            PrevJob4Type = PrevJob5Type
            PrevJob4Id = PrevJob5Id

            PrevJob5Name = PrevJob6Name
            PrevJob5ServerPath = PrevJob6ServerPath
            PrevJob5Type = PrevJob6Type
            PrevJob5Id = PrevJob6Id

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' The same upward shift starts at slot 3. Each later block copies one slot fewer, because
        ' fewer slots lie after the match.
        If (Id = PrevJob3Id) And (FileType = PrevJob3Type) Then
            PrevJob3Name = PrevJob4Name
            PrevJob3ServerPath = PrevJob4ServerPath
            PrevJob3Type = PrevJob4Type
            PrevJob3Id = PrevJob4Id

            PrevJob4Name = PrevJob5Name
            PrevJob4ServerPath = PrevJob5ServerPath
            PrevJob4Type = PrevJob5Type
            PrevJob4Id = PrevJob5Id

            PrevJob5Name = PrevJob6Name
            PrevJob5ServerPath = PrevJob6ServerPath
            PrevJob5Type = PrevJob6Type
            PrevJob5Id = PrevJob6Id

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' Matching at slot 4 leaves slots 1 to 3 untouched. Only slots 4 to 10 move.
        If (Id = PrevJob4Id) And (FileType = PrevJob4Type) Then

            PrevJob4Name = PrevJob5Name
            PrevJob4ServerPath = PrevJob5ServerPath
            PrevJob4Type = PrevJob5Type
            PrevJob4Id = PrevJob5Id

            PrevJob5Name = PrevJob6Name
            PrevJob5ServerPath = PrevJob6ServerPath
            PrevJob5Type = PrevJob6Type
            PrevJob5Id = PrevJob6Id

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' As above, from slot 5. Slots before the match keep their order.
        If (Id = PrevJob5Id) And (FileType = PrevJob5Type) Then

            PrevJob5Name = PrevJob6Name
            PrevJob5ServerPath = PrevJob6ServerPath
            PrevJob5Type = PrevJob6Type
            PrevJob5Id = PrevJob6Id

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' As above, from slot 6.
        If (Id = PrevJob6Id) And (FileType = PrevJob6Type) Then

            PrevJob6Name = PrevJob7Name
            PrevJob6ServerPath = PrevJob7ServerPath
            PrevJob6Type = PrevJob7Type
            PrevJob6Id = PrevJob7Id

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' As above, from slot 7.
        If (Id = PrevJob7Id) And (FileType = PrevJob7Type) Then

            PrevJob7Name = PrevJob8Name
            PrevJob7ServerPath = PrevJob8ServerPath
            PrevJob7Type = PrevJob8Type
            PrevJob7Id = PrevJob8Id

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' As above, from slot 8. Only two slots move before slot 10 is cleared.
        If (Id = PrevJob8Id) And (FileType = PrevJob8Type) Then

            PrevJob8Name = PrevJob9Name
            PrevJob8ServerPath = PrevJob9ServerPath
            PrevJob8Type = PrevJob9Type
            PrevJob8Id = PrevJob9Id

            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' A match at slot 9 pulls slot 10 up and then clears slot 10.
        If (Id = PrevJob9Id) And (FileType = PrevJob9Type) Then
            PrevJob9Name = PrevJob10Name
            PrevJob9ServerPath = PrevJob10ServerPath
            PrevJob9Type = PrevJob10Type
            PrevJob9Id = PrevJob10Id

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

        ' Slot 10 has no successor, so a match only clears it. After any earlier match in this
        ' call, slot 10 already holds the cleared values, so this test then compares against Id 0
        ' and an empty type.
        If (Id = PrevJob10Id) And (FileType = PrevJob10Type) Then

            PrevJob10Name = "<empty>"
            PrevJob10ServerPath = ""
            PrevJob10Type = ""
            PrevJob10Id = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns the last path segment without its final extension; for example,
    ''' "C:\jobs\plan.v2.txt" gives "plan.v2". It neither reads nor changes any slot.
    ''' </summary>
    Public Function GetFileNameNoExt(ByVal FullPath As String) As String
        Try
            Return System.IO.Path.GetFileNameWithoutExtension(FullPath)
        Catch ex As Exception
            ' If System.IO.Path throws, for instance on characters it rejects in a path, the input
            ' string comes back unchanged instead of an error.
            Return FullPath
        End Try
    End Function

End Class
