''' <summary>
''' Values that Form1 and the other forms share: registration, data folders, the category being
''' shown and each category's latest import (pass) and stored date (D_).
''' </summary>
Public Module Module1

    Public regdata As String
    Public chouri As String
    Public datacheck As String
    Public DataFolder As String
    Public DataFolderP As String
    Public DataFolderPM As String
    Public DataFolderPT As String
    Public DataFolderTemp As String
    Public RecFolder As String
    Public DF As String
    Public SiteAdd As String
    Public RootAdd As String
    Public Kubun As String
    Public Syotoku As String
    Public Gensen As String
    Public Jouto As String
    Public Souzoku As String
    Public Zaisan As String
    Public Houjin As String
    Public Syouhi As String
    Public Inshi As String
    Public Houtei As String
    Public D_Syotoku As String
    Public D_Gensen As String
    Public D_Jouto As String
    Public D_Souzoku As String
    Public D_Zaisan As String
    Public D_Houjin As String
    Public D_Syouhi As String
    Public D_Inshi As String
    Public D_Houtei As String

End Module
