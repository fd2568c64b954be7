Namespace Global.BlakBoxMap

    ''' <summary>Black-box layout versions, by the number the secondary memory reports in BlakBoxType.</summary>
    Public Enum eBlakBoxVer
        V5 = 5
        V8 = 8
    End Enum

End Namespace
