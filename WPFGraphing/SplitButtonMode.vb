' Three display and behaviour modes for a split button control.
Imports System.Windows
Imports System.Windows.Controls

Public Enum SplitButtonMode

    Split
    Dropdown
    Button

End Enum
