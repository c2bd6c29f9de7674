''' <summary>
''' Holds program-wide shared state: a set of numeric message codes, one Company.Company instance,
''' and server, database, credential, folder and language settings whose strings all start empty.
''' </summary>
Module KhaiBao

    Public Const srError = 522
    Public Const srInsertData = 523
    Public Const srOpenData = 524
    Public Const srUpdateData = 525
    Public Const srDeleteData = 526
    Public Const srConnectData = 527
    Public Const srWrongFormat = 529

    Public mCompany As Company.Company = New Company.Company
    Public ServerPath As String = ""

    Public sSERVER As String = ""
    Public sDatabase As String = ""
    Public sUID As String = ""
    Public sPWD As String = ""
    Public sThuMucBaoCao As String = ""
    Public sBackupFolder As String = ""
    Public sThuMucBaoCao_Excel As String = ""

    Public sNgonNgu As String = ""
End Module
