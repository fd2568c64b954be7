' Defines three regulation levels as UserMemory.RegulationMode values, so casting between the
' enums keeps each value.
Imports ECM_Objects
#Region "5.0 Types"
Public Enum ECM5P0RegMode
    Reg100 = UserMemory.RegulationMode.Regulated    '00 + 00
    Reg99 = UserMemory.RegulationMode.Reg_99_11HP  ' FF + 00 
    Reg95 = UserMemory.RegulationMode.Reg_95_25HP    ' FF + FF
End Enum
#End Region
