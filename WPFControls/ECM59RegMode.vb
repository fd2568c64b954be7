' Lists six regulation levels, each defined as a UserMemory.RegulationMode value, so converting
' between the two enums keeps the number.
Imports ECM_Objects
Public Enum ECM59RegMode    'Bit Prediction Table
    Reg99 = UserMemory.RegulationMode.Regulated
    Reg96 = UserMemory.RegulationMode.Reg_99_11HP
    Reg94 = UserMemory.RegulationMode.Reg_95_25HP
    Reg90 = UserMemory.RegulationMode.Reg_90_25Hp
    Reg50 = UserMemory.RegulationMode.Reg_50_25HP
    Reg45 = UserMemory.RegulationMode.Reg_45_25HP
End Enum
