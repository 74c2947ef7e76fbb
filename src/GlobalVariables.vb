''' <summary>
''' Keeps the program's shared state as public module fields, so any code in the program reads and
''' writes one single copy without creating an object. Nothing here enforces an order of assignment,
''' so a reader sees whatever the last writer stored. Booleans without an initializer start as
''' False, and the initialized strings start empty rather than Nothing.
''' </summary>
Module GlobalVariables
    ''' <summary>
    ''' Integers start at 0 until assigned, so a stored 0 cannot be told apart from a position that
    ''' was never set.
    ''' </summary>
    Public XLocationStart As Integer
    Public YLocationStart As Integer
    Public XLocationActual As Integer
    Public YLocationActual As Integer

    Public gvDomaene As Boolean
    Public gvHiberfil As Boolean

    Public gvOfflineFilesActive As Boolean
    Public gvUnsecureAppsAllowed As Boolean
    Public gvTrustedSitesOK As Boolean
    Public gvPrintersettingOK As Boolean
    Public gvWinUpdatesOK As Boolean
    Public gvIsDomainCtrl As Boolean
    Public gvIsCFServer As Boolean

    Public gvEneryHighPowerExists As Boolean
    ''' <summary>
    ''' These four strings have no initializer and start as Nothing, unlike the later strings, so
    ''' check for Nothing before calling string members on them.
    ''' </summary>
    Public gvsql_tool As String
    Public gvsql_version As String
    Public gvsql_dl_dropbox As String
    Public gvsql_dl_dv As String

    'PageFile Special
    Public gvPageFileIsMultistring As Boolean
    Public gvIsPcVirtual As Boolean

    'SystemInfo
    Public gvOS As String = ""
    Public gvBits As String = ""
    Public gvIPv6 As String = ""
    Public gvDomName As String = ""

    'NetDriveData
    Public gvServer As String = ""
    Public gvShare As String = ""
    Public gvNetdriveletter As String = ""

    'Win8 Defender
    Public gvDefender As String = ""

    'Revert function
    Public gvRestartRequired As Boolean = False
    Public gvActiveEnergyplanID As String = ""
    Public gvEnergyHighPowerPlanID As String = ""
    Public gvInstanceIDminimalProcPower As String = ""
    Public gvMinimalPowerAC As String = ""
    Public gvInstanceIDRuhezustand As String = ""
    Public gvRuhezustandNach As String = ""
    Public gvInstanceIDProzessor As String = ""

    'Folder structure
    Public gvLocalPath As String = ""
    ''' <summary>
    ''' Unlike every other string, this starts with a fixed absolute path, and nothing in this
    ''' module creates its folder.
    ''' </summary>
    Public gvLogfile As String = "C:\Users\Public\Quarozo\log\DordeTro.log"
    Public gvArgumente As String = ""

    'Word
    Public gvPathToWinword As String = ""
    Public gvWordNetworkFolder As String = ""
    Public gvWordExceptionOK As Boolean = False
    Public gvWordExceptionWithoutSubfolder As Boolean = False
    Public gvWordVersion As String = ""
    Public gvWordLocation As String = ""

    'Reset positions
    Public gvLastLocation As String = ""

End Module
