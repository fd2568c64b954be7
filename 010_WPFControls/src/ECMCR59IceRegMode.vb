Imports ECM_Objects
''' <summary>
''' Only two regulation modes; other RegMode values have no member here.
''' </summary>
Public Enum ECMCR59IceRegMode
    Reg100 = UserMemory.RegMode.Regulated
    Reg95 = UserMemory.RegMode.Reg_95_25HP
End Enum
