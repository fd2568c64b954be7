' Holds application-wide shared state (the application instance, the main form, dirty flags, a
' logger form and the per-product licence table) and helpers that read it. Each Get function
' copies one LicenseOptions field out of dicCustomerLicense into a new dictionary keyed by product
' type. NumberOfMotors counts the True entries in such a dictionary. dicCustomerLicense must be
' filled before these helpers are called. LabelPaperSide reads the configured printer's paper size
' through the Settings property.
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Application.ECMApplication
Imports ECM_Objects.UserMemory
Public Module Globals
    ' Application singleton instance
    Public App As ECMApplication

    ' Application main form
    Public MainForm As frmMain

    ' Help file
    Public Const HelpFile As String = "ECM_Help.chm"


    ' This module will contain the general settings that require public access
    Public DirtyFlagAirFlow As Boolean = False
    Public DirtyFlagMacros As Boolean = False

    ' Log
    Public IOLog As frmIOLogger = New frmIOLogger

    ' Password
    Public SuperUserPassword As String = "<SUPERUSER_PASSWORD>"

    ''' <summary>
    ''' One LicenseOptions per product type. An empty table gives empty results from most Get
    ''' functions, but GetAllowPWMFunctions and GetAllowVirtualDevUnit read All_OutdoorPremium by
    ''' key and throw KeyNotFoundException if it is missing.
    ''' </summary>
    Public dicCustomerLicense As Dictionary(Of ProductTypes, LicenseOptions) = New Dictionary(Of ProductTypes, LicenseOptions)

    ''' <summary>
    ''' Forwards to the shared ECMApplication.Settings, so module code such as LabelPaperSide reads
    ''' the same settings object as the application.
    ''' </summary>
    Public ReadOnly Property Settings As My.MySettings
        Get
            Return ECMApplication.Settings
        End Get
    End Property

    ''' <summary>
    ''' A value type, so a licence flag can't be assigned through dicCustomerLicense(key); the whole
    ''' entry must be replaced.
    ''' </summary>
    Public Structure LicenseOptions
        Public ProductFriendlyName As String
        Public AllowApplicationAndProgramFunctions As Boolean
        Public AllowGroupAndMacroFunctions As Boolean
        Public AllowVirtualDevUnit As Boolean
        Public AllowPWMFunctions As Boolean
        Public AllowPWMConstantSpeedFunctions As Boolean
        Public AllowAirflowFunctions As Boolean
        Public AllowProgramVSpd As Boolean
        Public AllowHiLimitOscillation As Boolean
        Public AllowHighSpeed As Boolean
        Public AllowPropFunctions As Boolean
        Public AllowEVRALIXFunctions As Boolean
    End Structure

    ''' <summary>
    ''' Returns a new dictionary on every call, so a caller changing it leaves dicCustomerLicense
    ''' untouched.
    ''' </summary>
    Public Function GetProductFriendlyNames() As Dictionary(Of ProductTypes, String)
        Dim dicTemp As New Dictionary(Of ProductTypes, String)
        For Each key As ProductTypes In dicCustomerLicense.Keys
            dicTemp.Add(key, dicCustomerLicense(key).ProductFriendlyName)
        Next
        Return dicTemp
    End Function

    Public Function GetAllowApplicationAndProgramFunctions() As Dictionary(Of ProductTypes, Boolean)
        Dim dicTemp As New Dictionary(Of ProductTypes, Boolean)
        For Each key As ProductTypes In dicCustomerLicense.Keys
            dicTemp.Add(key, dicCustomerLicense(key).AllowApplicationAndProgramFunctions)
        Next
        Return dicTemp
    End Function

    Public Function GetAllowGroupAndMacroFunctions() As Dictionary(Of ProductTypes, Boolean)
        Dim dicTemp As New Dictionary(Of ProductTypes, Boolean)
        For Each key As ProductTypes In dicCustomerLicense.Keys
            dicTemp.Add(key, dicCustomerLicense(key).AllowGroupAndMacroFunctions)
        Next
        Return dicTemp
    End Function


    ''' <summary>
    ''' All_OutdoorPremium and LCDiagnostics both name the ECM 142R key, so the override below
    ''' leaves its licence value as it was.
    ''' </summary>
    Public Function GetAllowPWMFunctions() As Dictionary(Of ProductTypes, Boolean)
        Dim dicTemp As New Dictionary(Of ProductTypes, Boolean)
        For Each key As ProductTypes In dicCustomerLicense.Keys
            dicTemp.Add(key, dicCustomerLicense(key).AllowPWMFunctions)
        Next
        'temp overrides below
        If dicTemp.Item(ProductTypes.All_OutdoorPremium) = True Then
            dicTemp.Item(ProductTypes.All_OutdoorPremium) = False
            If dicTemp.Item(ProductTypes.LCDiagnostics) = False Then
                dicTemp.Item(ProductTypes.LCDiagnostics) = True
            End If
        End If
        Return dicTemp
    End Function

    Public Function GetAllowVirtualDevUnit() As Dictionary(Of ProductTypes, Boolean)
        Dim dicTemp As New Dictionary(Of ProductTypes, Boolean)
        For Each key As ProductTypes In dicCustomerLicense.Keys
            dicTemp.Add(key, dicCustomerLicense(key).AllowVirtualDevUnit)
        Next
        'temp overrides below
        If dicTemp.Item(ProductTypes.All_OutdoorPremium) = True Then
            dicTemp.Item(ProductTypes.All_OutdoorPremium) = False
            If dicTemp.Item(ProductTypes.LCDiagnostics) = False Then
                dicTemp.Item(ProductTypes.LCDiagnostics) = True
            End If
        End If
        Return dicTemp
    End Function

    ''' <summary>
    ''' The parameter shadows the module field of the same name. The count is taken from whatever
    ''' projected Boolean dictionary is passed in: {A: True, B: False, C: True} gives 2.
    ''' </summary>
    Public ReadOnly Property NumberOfMotors(ByVal dicCustomerLicense As Dictionary(Of ProductTypes, Boolean)) As Integer
        Get
            Dim intCount As Integer = 0
            For Each key As ProductTypes In dicCustomerLicense.Keys
                If dicCustomerLicense.Item(key) = True Then
                    intCount += 1
                End If
            Next
            Return intCount
        End Get
    End Property

    ''' <summary>
    ''' The label printer's longer or shorter paper side in inches (PaperSize is in hundredths), as the
    ''' batch imports reset a label size their control found invalid; the fallback when the printer can't be read.
    ''' </summary>
    Friend Function LabelPaperSide(ByVal longer As Boolean, ByVal fallback As Double) As Double
        ' Any failure while selecting the printer or reading its paper size returns the caller's
        ' fallback instead.
        Try
            Dim pd As New System.Drawing.Printing.PrintDocument
            pd.DefaultPageSettings.PrinterSettings.PrinterName = Settings.PRINTER
            Dim size As System.Drawing.Printing.PaperSize = pd.DefaultPageSettings.PaperSize
            ' PaperSize is in hundredths of an inch, and / yields a Double. For width 400 and
            ' height 600, longer gives 6.0 and shorter gives 4.0.
            Return If(longer, Math.Max(size.Height, size.Width), Math.Min(size.Height, size.Width)) / 100
        Catch ex As Exception
            Return fallback
        End Try
    End Function
End Module
