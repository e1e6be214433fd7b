' Holds binary record data and archive entries in memory: typed fields with payloads, the payload
' classes clsHEDR, clsSNAM and clsCNTO, string and list entries, archive folders and files, and
' lookup collections for head parts, texture sets and colors. clsField keeps a type tag, a
' declared size and a Data object, and the runtime type of Data decides how Clone copies it and
' how GetSize measures it. The three payload classes each supply their own Clone and GetSize,
' which clsField calls late-bound. The collection classes wrap a List and find items by linear
' scan, returning the first match or Nothing.
Namespace clsTES5Mod
    Public Class clsField
        Public FieldType As String
        Public Size As UInt16
        Public Data As Object

        Public Function Clone() As clsField
            Dim NewField As New clsField
            NewField.FieldType = FieldType
            NewField.Size = Size

            ' A Byte() payload and clsHEDR, clsSNAM and clsCNTO objects are copied, so the clone
            ' shares none of them with the original. Any other Data (strings and numbers) is
            ' assigned as is.
            Select Case TypeName(Data)
                Case "Byte()"
                    ' An empty payload gives an upper bound of -1, which yields a zero-length
                    ' array rather than an error.
                    NewField.Data = New Byte(Data.Length - 1) {}
                    Array.Copy(Data, NewField.Data, Data.Length)
                Case "clsHEDR", "clsSNAM", "clsCNTO"
                    ' Data is typed as Object, so this late-bound call reaches the payload class's
                    ' own Clone.
                    NewField.Data = Data.Clone
                Case Else
                    ' A Nothing payload has TypeName "Nothing" and lands here, so the clone also
                    ' holds Nothing.
                    NewField.Data = Data
            End Select

            Return NewField
        End Function

        ''' <summary>
        ''' Returns the serialized byte count: 4 for the type tag, 2 for the size, plus the payload
        ''' measured from Data, not from the Size field. A String "Iron" gives 4 + 2 + 4 + 1 = 11,
        ''' and a clsSNAM with 3 flag bytes gives 6 + 4 + 1 + 3 = 14.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 2 'Size UInt16

            Select Case TypeName(Data)
                Case "Byte"
                    Result += 1
                Case "String" '0x00 terminated string
                    Result += Data.Length + 1
                Case "Byte()"
                    Result += Data.Length
                ' TypeName reports VB names such as Short and Integer, and the .NET names are
                ' listed too so either form matches.
                Case "UInt16", "Int16", "Short", "UShort"
                    Result += 2
                Case "UInt32", "Int32", "Single", "Integer", "UInteger"
                    Result += 4
                Case "UInt64", "Int64", "Double", "Long", "ULong"
                    Result += 8
                Case "clsHEDR"
                    ' The payload classes measure themselves through the same late-bound GetSize
                    ' call.
                    Result += Data.GetSize
                Case "clsSNAM"
                    Result += Data.GetSize
                Case "clsCNTO"
                    Result += Data.GetSize
                Case Else
                    Result += Data.Length 'Default: Byte Array
            End Select

            Return Result
        End Function
    End Class

    Public Class clsHEDR
        Public Version As Single
        Public RecordCount As Integer
        Public Unknown As UInt32

        Public Function Clone() As clsHEDR
            Dim NewField As New clsHEDR
            NewField.Version = Version
            NewField.RecordCount = RecordCount
            NewField.Unknown = Unknown

            Return NewField
        End Function

        ''' <summary>
        ''' A fixed 12 bytes: 4 each for Version, RecordCount and Unknown.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 4
            Result += 4
            Return Result
        End Function
    End Class

    Public Class clsSNAM
        Public ID As UInt32
        Public Rank As Byte
        Public Flags() As Byte

        Public Function Clone() As clsSNAM
            Dim NewField As New clsSNAM
            NewField.ID = ID
            NewField.Rank = Rank
            ' Flags must be set before cloning; the bytes are copied one by one, so the clone gets
            ' its own array, and an empty Flags gives a zero-length copy.
            ReDim NewField.Flags(Flags.Count - 1)
            For i = 0 To Flags.Count - 1
                NewField.Flags(i) = Flags(i)
            Next
            Return NewField
        End Function

        ''' <summary>
        ''' 4 bytes for ID, 1 for Rank and one per flag byte, so 2 flags give 7.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 1
            Result += Flags.Count
            Return Result
        End Function
    End Class

    Public Class clsCNTO
        Public ID As UInt32
        Public Count As Int32

        Public Function Clone() As clsCNTO
            Dim NewField As New clsCNTO
            NewField.ID = ID
            NewField.Count = Count
            Return NewField
        End Function

        ''' <summary>
        ''' A fixed 8 bytes: 4 for ID and 4 for Count.
        ''' </summary>
        Public Function GetSize() As UInt32
            Dim Result As UInt32 = 4
            Result += 4
            Return Result
        End Function
    End Class

    Public Class clsString
        Public ID As UInt32
        Public Offset As UInt32
        Public Value As String
    End Class

    Public Class clsListItem
        Public ID As UInt32
        Public Value As String
        Public RecordSize As UInt32
    End Class

    'BSA
    Public Class clsBSA
        Public FolderCount As UInt32
        Public FileCount As UInt32
        Public Folders As New List(Of clsBSAFolder)
    End Class
    Public Class clsBSAFolder
        Public FileCount As UInt32
        Public Offset As UInt32
        Public Path As String
        Public Files As New List(Of clsBSAFile)

        ''' <summary>
        ''' Scans Files in order with an exact string comparison, so the cost grows with the file
        ''' count.
        ''' </summary>
        Public Function Contains(ByVal Filename As String) As Boolean
            For i = 0 To Files.Count - 1
                If Files(i).FileName = Filename Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns the first file whose name matches, or Nothing if none does.
        ''' </summary>
        Public Function GetFile(ByVal FileName As String) As clsBSAFile
            For i = 0 To Files.Count - 1
                If Files(i).FileName = FileName Then Return Files(i)
            Next
            Return Nothing
        End Function
    End Class
    Public Class clsBSAFile
        Public Size As UInt32
        Public FileName As String
        Public Offset As UInt32
        Public OriginalSize As UInt32
        Public Data() As Byte
    End Class

    'HDPT
    Public Class clsHeadPartFormIDs
        ''' <summary>
        ''' Every form ID starts at -1 rather than 0, so a fresh instance is not equal to one whose
        ''' IDs were set to 0.
        ''' </summary>
        Public RaceFormID As Integer = -1
        Public Gender As Boolean
        Public HairFormID As Integer = -1
        Public HairColorFormID As Integer = -1
        Public ComplexionFormID As Integer = -1
        Public MarksFormID As Integer = -1
        Public BrowsFormID As Integer = -1
        Public EyesFormID As Integer = -1
        Public FacialHairFormID As Integer = -1

        ''' <summary>
        ''' Compares all nine fields and stops at the first difference; both operands are
        ''' dereferenced, so neither may be Nothing.
        ''' </summary>
        Public Shared Operator =(ByVal x As clsHeadPartFormIDs, ByVal y As clsHeadPartFormIDs) As Boolean
            If x.RaceFormID <> y.RaceFormID Then Return False
            If x.Gender <> y.Gender Then Return False
            If x.HairFormID <> y.HairFormID Then Return False
            If x.HairColorFormID <> y.HairColorFormID Then Return False
            If x.ComplexionFormID <> y.ComplexionFormID Then Return False
            If x.MarksFormID <> y.MarksFormID Then Return False
            If x.BrowsFormID <> y.BrowsFormID Then Return False
            If x.EyesFormID <> y.EyesFormID Then Return False
            If x.FacialHairFormID <> y.FacialHairFormID Then Return False
            Return True
        End Operator
        ''' <summary>
        ''' The exact negation of =, checking the same fields in the same order, so both operators
        ''' must change together.
        ''' </summary>
        Public Shared Operator <>(ByVal x As clsHeadPartFormIDs, ByVal y As clsHeadPartFormIDs) As Boolean
            If x.RaceFormID <> y.RaceFormID Then Return True
            If x.Gender <> y.Gender Then Return True
            If x.HairFormID <> y.HairFormID Then Return True
            If x.HairColorFormID <> y.HairColorFormID Then Return True
            If x.ComplexionFormID <> y.ComplexionFormID Then Return True
            If x.MarksFormID <> y.MarksFormID Then Return True
            If x.BrowsFormID <> y.BrowsFormID Then Return True
            If x.EyesFormID <> y.EyesFormID Then Return True
            If x.FacialHairFormID <> y.FacialHairFormID Then Return True
            Return False
        End Operator

        ''' <summary>
        ''' Checks the same fields as = except HairColorFormID, so two sets that differ only in hair
        ''' color still count as having the same meshes.
        ''' </summary>
        Public Function HasSameMeshFormIDs(ByVal Source As clsHeadPartFormIDs) As Boolean
            If RaceFormID <> Source.RaceFormID Then Return False
            If Gender <> Source.Gender Then Return False
            If HairFormID <> Source.HairFormID Then Return False
            If ComplexionFormID <> Source.ComplexionFormID Then Return False
            If MarksFormID <> Source.MarksFormID Then Return False
            If BrowsFormID <> Source.BrowsFormID Then Return False
            If EyesFormID <> Source.EyesFormID Then Return False
            If FacialHairFormID <> Source.FacialHairFormID Then Return False
            Return True
        End Function
    End Class
    Public Class clsHDPT
        Public FormID As UInt32
        Public EDID As String
        Public NifPath As String
        Public Type As UInt32
        Public PartsID As New List(Of UInt32)
        Public TriTypes As New List(Of UInt32)
        Public TriPaths As New List(Of String)
        Public TextureID As UInt32
    End Class
    Public Class clsHDPTs
        Public Items As New List(Of clsHDPT)

        Public Function GetHDPT(ByVal EDID As String) As clsHDPT
            ' An empty or Nothing name returns Nothing before the scan, so items with no EDID are
            ' never matched.
            If String.IsNullOrEmpty(EDID) = True Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).EDID = EDID Then Return Items(i)
            Next
            Return Nothing
        End Function

        Public Function GetHDPT(ByVal FormID As UInt32) As clsHDPT
            ' A FormID of 0 returns Nothing at once, so 0 never selects an item.
            If FormID = 0 Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).FormID = FormID Then Return Items(i)
            Next
            Return Nothing
        End Function
    End Class

    'TXST
    Public Class clsTXST
        Public FormID As UInt32
        Public EDID As String
        ''' <summary>
        ''' Each path starts as an empty string, so a new texture set never holds Nothing in these
        ''' fields.
        ''' </summary>
        Public DiffusePath As String = ""
        Public NormalPath As String = ""
        Public SkinPath As String = ""
        Public ComplexionPath As String = ""
        Public SpecularPath As String = ""
    End Class
    Public Class clsTXSTs
        Public Items As New List(Of clsTXST)

        ''' <summary>
        ''' Follows the same lookup rules as clsHDPTs: an empty name or a FormID of 0 finds nothing,
        ''' and otherwise the first match is returned.
        ''' </summary>
        Public Function GetTXST(ByVal EDID As String) As clsTXST
            If String.IsNullOrEmpty(EDID) = True Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).EDID = EDID Then Return Items(i)
            Next
            Return Nothing
        End Function
        Public Function GetTXST(ByVal FormID As UInt32) As clsTXST
            If FormID = 0 Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).FormID = FormID Then Return Items(i)
            Next
            Return Nothing
        End Function
    End Class

    'CLFM
    Public Class clsCLFM
        Public FormID As UInt32
        Public EDID As String
        Public Color As New clsColor3
    End Class
    Public Class clsCLFMs
        Public Items As New List(Of clsCLFM)

        ''' <summary>
        ''' Uses the same lookup rules as the head-part and texture-set collections, scanning Items
        ''' in order.
        ''' </summary>
        Public Function GetCLFM(ByVal EDID As String) As clsCLFM
            If String.IsNullOrEmpty(EDID) = True Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).EDID = EDID Then Return Items(i)
            Next
            Return Nothing
        End Function
        Public Function GetCLFM(ByVal FormID As UInt32) As clsCLFM
            If FormID = 0 Then Return Nothing
            For i = 0 To Items.Count - 1
                If Items(i).FormID = FormID Then Return Items(i)
            Next
            Return Nothing
        End Function
    End Class
    Public Enum HDPTTypes
        FacialHair = 4
    End Enum
End Namespace
