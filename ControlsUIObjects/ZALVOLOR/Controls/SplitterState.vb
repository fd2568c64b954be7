' Names the four splitter states: the two resting states and the two transitions between them.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Namespace ZALVOLOR.Controls

    Public Enum SplitterState
        Collapsed
        Expanding
        Expanded
        Collapsing
    End Enum

End Namespace
