Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Comparers"

    ''' <summary>
    ''' The list comparers order by the editor ID text each list shows.
    ''' </summary>
    Private Function Sort_GenericListItem(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        ' String.Compare here is culture-sensitive and case-sensitive. A Nothing Value sorts
        ' before any string, and two Nothing values compare equal.
        Return String.Compare(x.Value, y.Value)
    End Function

    ''' <summary>
    ''' Each of the nine per-type comparers, SHOU through FACT, only delegates to
    ''' Sort_GenericListItem, so changing it reorders all of those lists at once.
    ''' </summary>
    Private Function Sort_SHOU(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_SPEL(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_OTFT(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_CSTY(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_CLAS(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_PACK(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_Race(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_VTYP(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    Private Function Sort_FACT(ByVal x As clsTES5Mod.clsListItem, ByVal y As clsTES5Mod.clsListItem) As Integer
        Return Sort_GenericListItem(x, y)
    End Function

    ''' <summary>
    ''' These three record comparers order by EDID with the same culture-sensitive comparison, and
    ''' an EDID of Nothing sorts first.
    ''' </summary>
    Private Function Sort_TXST(ByVal x As clsTES5Mod.clsTXST, ByVal y As clsTES5Mod.clsTXST) As Integer
        Return String.Compare(x.EDID, y.EDID)
    End Function

    Private Function Sort_CLFM(ByVal x As clsTES5Mod.clsCLFM, ByVal y As clsTES5Mod.clsCLFM) As Integer
        Return String.Compare(x.EDID, y.EDID)
    End Function

    Private Function Sort_HDPT(ByVal x As clsTES5Mod.clsHDPT, ByVal y As clsTES5Mod.clsHDPT) As Integer
        Return String.Compare(x.EDID, y.EDID)
    End Function

    ''' <summary>
    ''' Orders archive entries by FileName as stored, so names that differ only in case are not
    ''' treated as equal.
    ''' </summary>
    Private Function CompareFilenames(ByVal x As clsTES5Mod.clsBSAFile, ByVal y As clsTES5Mod.clsBSAFile) As Integer
        Return String.Compare(x.FileName, y.FileName)
    End Function

    ''' <summary>
    ''' This comparer and CompareFacialHairPartsStrucName order by Name in the same way, so as
    ''' written either can sort either list.
    ''' </summary>
    Private Function ComparePartsStrucName(ByVal x As clsNPCHeadPartStructure, ByVal y As clsNPCHeadPartStructure) As Integer
        Return String.Compare(x.Name, y.Name)
    End Function

    Private Function CompareFacialHairPartsStrucName(ByVal x As clsNPCHeadPartStructure, ByVal y As clsNPCHeadPartStructure) As Integer
        Return String.Compare(x.Name, y.Name)
    End Function

#End Region

End Class
