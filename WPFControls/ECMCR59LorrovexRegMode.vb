' Two regulation levels aliasing Regulated and Reg_50_25HP of UserMemory.RegulationMode.
Imports ECM_Objects
Public Enum ECMCR59LorrovexRegMode
    Reg100 = UserMemory.RegulationMode.Regulated
    Reg50 = UserMemory.RegulationMode.Reg_50_25HP
End Enum
