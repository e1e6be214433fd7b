' Holds the header values of a group and of a record, with helpers to copy them and measure their
' byte size. GetSize adds up fixed header widths, counting Type as 4 bytes and never reading
' GroupSize or RecordSize, and clsRecord adds its fields' sizes. Clone copies every header value,
' and clsRecord builds a new field list from each field's Clone.
Namespace clsTES5Mod
    Public Class clsGroup
        Public Type As String
        Public GroupSize As UInt32
        Public Label As String
        Public GroupType As Int32
        Public Stamp As UInt32
        Public Version As UInt16
        Public Unknown As UInt16
        Public Function Clone() As clsGroup
            Dim Result As New clsGroup
            Result.Type = Type
            Result.GroupSize = GroupSize
            Result.Label = Label
            Result.GroupType = GroupType
            Result.Stamp = Stamp
            Result.Version = Version
            Result.Unknown = Unknown
            Return Result
        End Function
        ''' <summary>
        ''' 4+4+4+4+4+2+2 gives 24 bytes for every group, whatever it contains.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 4
            Result += 4
            Result += 4
            Result += 4
            Result += 2
            Result += 2
            Return Result
        End Function
    End Class
    Public Class clsRecord
        Public Type As String
        Public RecordSize As UInt32
        Public Flags As UInt32
        Public ID As UInt32
        Public Revision As UInt32
        Public Version As UInt16
        Public Unknown As UInt16
        Public Fields As New List(Of clsField)
        ''' <summary>
        ''' The clone gets its own list, so adding or removing fields on one record leaves the other
        ''' record's list unchanged.
        ''' </summary>
        Public Function Clone() As clsRecord
            Dim Result As New clsRecord
            Result.Type = Type
            Result.RecordSize = RecordSize
            Result.Flags = Flags
            Result.ID = ID
            Result.Revision = Revision
            Result.Version = Version
            Result.Unknown = Unknown
            For n As Int32 = 0 To Fields.Count - 1
                Result.Fields.Add(Fields(n).Clone)
            Next
            Return Result
        End Function
        ''' <summary>
        ''' The same 24-byte header as a group plus each field's GetSize: fields of 10 and 6 bytes
        ''' give 40.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 4
            Result += 4
            Result += 4
            Result += 4
            Result += 2
            Result += 2
            For n As Int32 = 0 To Fields.Count - 1
                Result += Fields(n).GetSize
            Next
            Return Result
        End Function
    End Class
End Namespace
