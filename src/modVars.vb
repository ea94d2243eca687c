''' <summary>
''' Holds process-wide shared state that any form or module can read and change, such as
''' m_arrPortsTCP, which frmLicCliPrt fills. The Boolean flags all start False, and the ArrayLists
''' are untyped, so callers must know what each one holds. m_lstPrograms is the only typed list and
''' holds ClassFile items. m_nl caches Environment.NewLine, and m_strRulePrefix is a fixed marker
''' string.
''' </summary>
Module modVars
    Public m_nl As String = Environment.NewLine
    Public m_strResult As String
    Public m_strRA As String
    Public m_strRulePrefix As String = "###SBO_AutoConfig###"
    Public m_bolAnyPrgInstalled As Boolean = False
    Public m_bolAnyLicPrgInstalled As Boolean = False
    Public m_bolDaemonNotStatic As Boolean = False
    Public m_bolLicServInstalled As Boolean = False
    Public m_bolDaemonPortChanged As Boolean = False
    Public m_strDaemonPort As String = ""
    Public m_bolSsh As Boolean = False
    Public m_bolBacNet As Boolean = False
    Public m_bolModbus As Boolean = False
    Public m_bolInet As Boolean = False
    Public m_bolSigma As Boolean = False
    Public m_bolContinuum As Boolean = False
    Public m_bolNtp As Boolean = False
    Public m_bolMqtt As Boolean = False
    Public m_bolPostgreSql As Boolean = False
    Public m_bolPct As Boolean = False
    Public m_bolSnmp As Boolean = False
    Public m_bolGraphDb As Boolean = False
    Public m_bolSysManX As Boolean = False
    Public m_arrWS As New ArrayList
    Public m_arrEC As New ArrayList
    Public m_arrES As New ArrayList
    Public m_arrPCS As New ArrayList
    Public m_arrLS As New ArrayList
    Public m_arrPG As New ArrayList
    Public m_arrFiles As New ArrayList
    Public m_arrPortsTCP As New ArrayList
    Public m_arrPortsUDP As New ArrayList
    Public m_lstPrograms As New List(Of ClassFile)
    Public m_arrOldRules As New ArrayList
End Module
