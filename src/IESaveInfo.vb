''' <summary>
''' Holds a save mode, defaulting to MODE_SAVE, and a backup directory path, defaulting to empty.
''' Both are exposed through read/write properties that store any value without checking it.
''' </summary>
Public Class IESaveInfo
    Public Const MODE_SAVE As Integer = 1
    Public Const MODE_NOSAVE As Integer = 2
    Protected iMode As Integer = MODE_SAVE
    Protected sBackUpDir As String = ""
    Public Property Mode() As Integer
        Get
            Return iMode
        End Get
        Set(ByVal Value As Integer)
            iMode = Value
        End Set
    End Property

    Public Property SavaPathAll() As String
        Get
            Return sBackUpDir
        End Get
        Set(ByVal Value As String)
            sBackUpDir = Value
        End Set
    End Property

End Class
