' Single regulation level, Reg100, equal to UserMemory.RegulationMode.Regulated.
Imports ECM_Objects
Public Enum ECMCR142RegMode
    Reg100 = UserMemory.RegulationMode.Regulated
End Enum
