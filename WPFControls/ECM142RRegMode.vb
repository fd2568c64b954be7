' Names the two 142R regulation modes as aliases of UserMemory.RegulationMode values.
Imports ECM_Objects
Imports System.Drawing
Imports C1.WPF.C1Chart
Imports System.Windows.Controls.DataVisualization.Charting

Public Enum ECM142RRegMode
    Reg100 = UserMemory.RegulationMode.Regulated
    Reg95 = UserMemory.RegulationMode.Reg_95_25HP
End Enum
