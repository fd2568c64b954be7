''' <summary>
''' Numeric help topic IDs from 1000 to 1008, used to open specific pages of the compiled help file.
''' </summary>
Public Module Help_Context_IDS
    Enum HelpTopicIds
        'this must match identical declarations in ECMHelp.h
        IDH_CONFIGURATION_EDITOR = 1000
        IDH_GETTING_STARTED_INDEX = 1001
        IDH_HARDWARE_SPECIFICATIONS = 1002
        IDH_HOME = 1003
        IDH_LICENSE_AGREEMENT = 1004
        IDH_OPTIONS_SETTINGS = 1005
        IDH_TUTORIAL_DEFAULT = 1006
        IDH_AIRFLOW_FORM = 1007
        IDH_MACRO_FORM = 1008
    End Enum
End Module
