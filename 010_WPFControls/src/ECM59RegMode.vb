Imports ECM_Objects
''' <summary>
''' Names differ from the RegMode members they alias; convert by value, not name.
''' </summary>
Public Enum ECM59RegMode    'Bit Prediction Table
    Reg99 = UserMemory.RegMode.Regulated
    Reg96 = UserMemory.RegMode.Reg_99_11HP
    Reg94 = UserMemory.RegMode.Reg_95_25HP
    Reg90 = UserMemory.RegMode.Reg_90_25Hp
    Reg50 = UserMemory.RegMode.Reg_50_25HP
    Reg45 = UserMemory.RegMode.Reg_45_25HP
End Enum
