''' <summary>
''' Keeps backup items in parallel ArrayLists that share one index: the item name, its save
''' directory and, optionally, a selection flag and a subfolder flag, with a running count beside
''' them. The two-argument Add and Remove change only the name and directory lists. The
''' four-argument Add and RemoveCk change all four lists, so one instance should use one pair, or
''' the lists drift apart. SaveInfoExt replaces the flags with a per-item extension string and keeps
''' a separate extension list.
''' </summary>
Public Class SaveInfo

    Public Const MODE_ALL As Integer = 1
    Public Const MODE_ITEM As Integer = 2
    Protected iMode As Integer = MODE_ALL
    ''' <summary>
    ''' Counts successful adds minus removes; Count returns this value, not a list length.
    ''' </summary>
    Protected iBackUpCnt As Integer = 0
    Protected sBackUpDir As String = ""
    Protected sBackUpItem As New ArrayList
    Protected sBackUpItemSaveDir As New ArrayList
    Protected bChkSelect As New ArrayList
    Protected bSubBackup As New ArrayList

    Public Overridable Sub Add(ByVal sBkItem As String, ByVal sBkDir As String)
        ' Exceptions are swallowed, so a failed add reports nothing to the caller.
        Try
            sBackUpItem.Add(sBkItem)
            sBackUpItemSaveDir.Add(sBkDir)
            iBackUpCnt = iBackUpCnt + 1
        Catch ex As Exception
        End Try
    End Sub
    Public Overridable Sub Add(ByVal sBkItem As String, ByVal sBkDir As String, ByVal bChk As Boolean, ByVal bSubF As Boolean)
        Try
            sBackUpItem.Add(sBkItem)
            sBackUpItemSaveDir.Add(sBkDir)
            bChkSelect.Add(bChk)
            bSubBackup.Add(bSubF)
            iBackUpCnt = iBackUpCnt + 1
        Catch ex As Exception
        End Try
    End Sub
    Public Overridable Sub Remove(ByVal iCnt As Integer)
        ' An out-of-range index makes the first RemoveAt throw, which is caught, so the lists and
        ' count stay unchanged; for example, Remove(3) with Count 2 does nothing.
        Try
            sBackUpItem.RemoveAt(iCnt)
            sBackUpItemSaveDir.RemoveAt(iCnt)
            iBackUpCnt = iBackUpCnt - 1
        Catch ex As Exception
        End Try
    End Sub
    Public Overridable Sub RemoveCk(ByVal iCnt As Integer)
        Try
            sBackUpItem.RemoveAt(iCnt)
            sBackUpItemSaveDir.RemoveAt(iCnt)
            bChkSelect.RemoveAt(iCnt)
            bSubBackup.RemoveAt(iCnt)
            iBackUpCnt = iBackUpCnt - 1
        Catch ex As Exception
        End Try
    End Sub

    Public Property Mode() As Integer
        Get
            Return iMode
        End Get
        Set(ByVal Value As Integer)
            iMode = Value
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return iBackUpCnt
        End Get
    End Property

    Public Property SavaPathAll() As String
        Get
            Return sBackUpDir
        End Get
        Set(ByVal Value As String)
            sBackUpDir = Value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so info(0) reads the first item name; these indexers have no Try, so a bad
    ''' index throws to the caller.
    ''' </summary>
    Default Public Property Item(ByVal iCnt As Integer) As String
        Get
            Return CStr(sBackUpItem(iCnt))
        End Get
        Set(ByVal Value As String)
            sBackUpItem(iCnt) = Value
        End Set
    End Property
    Public Property ItemSavaPath(ByVal iCnt As Integer) As String
        Get
            Return CStr(sBackUpItemSaveDir(iCnt))
        End Get
        Set(ByVal Value As String)
            sBackUpItemSaveDir(iCnt) = Value
        End Set
    End Property
    ''' <summary>
    ''' Works only for items added through the four-argument Add; otherwise the flag list is shorter
    ''' and the index throws.
    ''' </summary>
    Public Property ItemChk(ByVal iCnt As Integer) As Boolean
        Get
            Return CBool(bChkSelect(iCnt))
        End Get
        Set(ByVal Value As Boolean)
            bChkSelect(iCnt) = Value
        End Set
    End Property
    Public Property SubFolders(ByVal iCnt As Integer) As Boolean
        Get
            Return CBool(bSubBackup(iCnt))
        End Get
        Set(ByVal Value As Boolean)
            bSubBackup(iCnt) = Value
        End Set
    End Property
End Class
Public Class SaveInfoExt
    Inherits SaveInfo

    Protected arrBackUpItemExt As New ArrayList
    Protected iExtCnt As Integer = 0
    Protected arrExt As New ArrayList

    ''' <summary>
    ''' Replaces the inherited lists with fresh ones; bChkSelect is not replaced and stays the base
    ''' class's empty list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        iMode = MODE_ALL
        iBackUpCnt = 0
        sBackUpDir = ""
        sBackUpItem = New ArrayList
        sBackUpItemSaveDir = New ArrayList
        bSubBackup = New ArrayList
    End Sub
    ''' <summary>
    ''' Adds a three-string overload beside the inherited Adds; the extension goes into
    ''' arrBackUpItemExt, kept parallel to the name list.
    ''' </summary>
    Public Overloads Sub Add(ByVal sBkItem As String, ByVal sBkDir As String, ByVal sExt As String)
        Try
            sBackUpItem.Add(sBkItem)
            sBackUpItemSaveDir.Add(sBkDir)
            arrBackUpItemExt.Add(sExt)
            iBackUpCnt = iBackUpCnt + 1
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Overridden so that removal also drops the item's extension, keeping the three lists aligned.
    ''' </summary>
    Public Overrides Sub Remove(ByVal iCnt As Integer)
        Try
            sBackUpItem.RemoveAt(iCnt)
            sBackUpItemSaveDir.RemoveAt(iCnt)
            arrBackUpItemExt.RemoveAt(iCnt)
            iBackUpCnt = iBackUpCnt - 1
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' arrExt is separate from the item lists and is not included in Count.
    ''' </summary>
    Public Sub Ext_Add(ByVal sExt As String)
        Try
            arrExt.Add(sExt)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Ext_Remove(ByVal iCnt As Integer)
        Try
            arrExt.RemoveAt(iCnt)
        Catch ex As Exception
        End Try
    End Sub

End Class
