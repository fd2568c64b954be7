Imports ECM_Objects

Partial Class xsdX13_Config

    ''' <summary>
    ''' The memory as the X13 report reads it: its taps are the five speed sets it has columns for
    ''' (txtDelay1 to txtDelay5, ...). The other products' taps (Off, Tap6 to Tap8, AllTaps, ...)
    ''' stay in ECM_Objects.UserMemory.Tap, where their screens use them.
    ''' </summary>
    Friend MustInherit Class UserMemory
        Inherits Global.ECM_Objects.UserMemory

        Friend Shadows Enum Tap
            SpeedSet1 = 1
            SpeedSet2 = 2
            SpeedSet3 = 3
            SpeedSet4 = 4
            SpeedSet5 = 5
        End Enum
    End Class
End Class
