' Two regulation levels aliasing Regulated and Reg_95_25HP of UserMemory.RegulationMode.
Imports ECM_Objects
Public Enum ECMCR59IceRegMode
    Reg100 = UserMemory.RegulationMode.Regulated
    Reg95 = UserMemory.RegulationMode.Reg_95_25HP
End Enum
