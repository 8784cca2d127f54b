' Stand-in for the outside library SHDocVw (Internet Explorer WebBrowser type library, not available
' here): the two command enums frmBrowser passes to AxWebBrowser.ExecWB, with their documented values.
Namespace Global.SHDocVw

    Public Enum OLECMDID
        OLECMDID_PRINT = 6
        OLECMDID_PRINTPREVIEW = 7
        OLECMDID_PAGESETUP = 8
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DODEFAULT = 0
    End Enum

End Namespace
