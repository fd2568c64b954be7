''' <summary>Device and command codes of the V2 frame (device, length, 2, address, command, data, check 1, check 2, 13).</summary>
Public Class Protocol_V2

    Public Enum t_device_codes As Byte
        MOTOR = 97
        SCT = 115
    End Enum

    ''' <summary>Command bytes; the same codes go in V1 and ClimateTalk frames.</summary>
    Public Enum t_commands As Byte
        CMD_SET_TORQUE_DEMAND = 40      ' "("
        CMD_SET_BLOWER_CONSTANTS = 65   ' "A"
        CMD_SET_AIRFLOW_DEMAND = 68     ' "D"
        CMD_SET_SLEW_RATE = 70          ' "F"
        CMD_START_MOTOR = 71            ' "G"
        CMD_SET_SPEED_DEMAND = 75       ' "K"
        CMD_SET_CUTBACK_SPEED = 76      ' "L"
        CMD_SET_MAX_AIRFLOW = 77        ' "M"
        CMD_RUN_STOP = 79               ' "O"
        CMD_SET_CUTBACK_SLOPE = 80      ' "P"
        CMD_STOP_MOTOR = 81             ' "Q"
        CMD_SET_ROTATION = 82           ' "R"
        CMD_GET_SERIAL_NUMBER = 83      ' "S"
        CMD_GET_TEMPERATURE = 84        ' "T"
        CMD_GET_VOLTAGE = 85            ' "U"
        CMD_GET_VERSION = 86            ' "V"
        CMD_WRITE_TEST_BYTE = 87        ' "W"
        CMD_TEST_MODE = 88              ' "X"
        CMD_SET_BLOWER_CONSTANTS_7 = 97 ' "a"
        CMD_GET_CCFM2_SUPPORT = 99      ' "c"
        CMD_GET_FIRMWARE = 102          ' "f"
        CMD_GET_HARDWARE_INFO = 104     ' "h"
        CMD_SET_SPEED_LOOP = 107        ' "k"
        CMD_GET_READINGS = 109          ' "m"
        CMD_GET_PROFILE_COUNT = 112     ' "p"
        CMD_GET_TORQUE = 113            ' "q"
        CMD_GET_SPEED = 115             ' "s"
        CMD_GET_CONTROLLER_REVISION = 118 ' "v"
        CMD_GET_CONTROLLER_TYPE = 121   ' "y"
        CMD_GET_STATUS = 122            ' "z"
    End Enum

End Class

''' <summary>A motor found on the bus; its address is an Int16, as the MyZone controller looks motors up by it.</summary>
Public Class Motor
    Public Property Address As Short
End Class

Public Class MotorCollection
    Inherits List(Of Motor)
End Class
