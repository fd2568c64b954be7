Imports PT = ECM_Objects.UserMemory.ProductTypes

''' <summary>
''' Factory helpers that map a motor product type to its memory image class, secondary memory class
''' and program model, plus the documents-folder and version helpers.
''' </summary>
Public Module Globals

    ''' <summary>The running ECM_Toolbox_Application.ECMApplication; typed Object so that this library does not reference it.</summary>
    Public Property App As Object

    ''' <summary>
    ''' Each read creates the root folder if it is missing, so this path always exists when it is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property DocumentPath As String
        Get
            Return InitFolder("")
        End Get
    End Property

    ''' <summary>Creates (if needed) and returns a folder under the user's "ECM Toolbox" documents folder, ending in a separator, as its callers add file names to it.</summary>
    Public Function InitFolder(folderName As String) As String
        ' With an empty folderName, Path.Combine drops the empty last segment, so DocumentPath
        ' resolves to the "ECM Toolbox" folder itself.
        Dim path As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ECM Toolbox", folderName)
        ' CreateDirectory does nothing when the folder already exists and creates any missing
        ' parent folders.
        IO.Directory.CreateDirectory(path)
        Return path & IO.Path.DirectorySeparatorChar
    End Function

    Public Function GetApplicationVersion() As Version
        ' GetEntryAssembly can be Nothing, for example under some hosts or test runners, so the
        ' version then comes from this library's own assembly.
        Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), GetType(Globals).Assembly)
        Return asm.GetName().Version
    End Function

    Public Function GetApplicationVersionDisplay() As String
        Return GetApplicationVersion().ToString(3)
    End Function

    ''' <summary>Products whose memory is the 5.0 image.</summary>
    Public ReadOnly MotorFamily_5P0 As PT() = {PT.ECM, PT.ECM_2P3, PT.ECM2_3, PT.ECM2P3_IPM, PT.PH2P3, PT.ECM2_5, PT.ECM_2P5_3P5, PT.ECM5_5,
        PT.DECStar, PT.DECStarZH, PT.EcmDscStar, PT.DEC_STAR_EVRALIX, PT.DEC_Star_protocol_EVRALIX}

    ''' <summary>A new image of the product type's class, marked with the product type.</summary>
    Public Function NewUserMemory(productType As PT) As UserMemory
        Dim m As UserMemory = CreateUserMemory(productType)
        ' Several product types share one class (for example DECStar, DECStarZH and EcmDscStar all
        ' map to UserMemoryDECStar), so the exact type is stored on the image to tell them apart.
        m.MotorProductType = productType
        Return m
    End Function

    Private Function CreateUserMemory(productType As PT) As UserMemory
        ' Any product type not listed below falls to UserMemory5P0, including PT.ECM, PT.ECM2_5
        ' and PT.PH2P3 from MotorFamily_5P0.
        Select Case productType
            Case PT.DECStar, PT.DECStarZH, PT.EcmDscStar : Return New UserMemoryDECStar("")
            Case PT.DEC_STAR_EVRALIX, PT.DEC_Star_protocol_EVRALIX : Return New UserMemoryDECStarEVRALIX("")
            Case PT.Endura, PT.GenI_Endura, PT.CLV_ENDURA, PT.ECM_CRENDURA_2_0a, PT.endura_DD, PT.endura_ICM1, PT.endura_ICM1_DL,
                 PT.MPT_Liquid_Primary_Closed_Loop_Board_Pro : Return New UserMemoryEndura("")
            Case PT.EnduraPro, PT.Endura_Pro, PT.CLV_ENDURA_PRO, PT.ECM_CRENDURAPRO_2_0a, PT.ECM_CRENDURAPRO_2_0a_V18,
                 PT.Franklin_Open_Loop_Control_Board_Pro_MPTL_Format, PT.MPT_Liquid_Primary_Open_Loop_Board_Pro,
                 PT.MPT_Liquid_Secondary_Open_Loop_Board_Pro : Return New UserMemoryEnduraPro("")
            Case PT.Endura_42fr, PT.ICM_42FR : Return New UserMemory42fr("")
            Case PT.MPT_28, PT.MPT_2_8, PT.MPT_Large_Single_Slope : Return New UserMemory_MPT_28("")
            Case PT.MPT_29, PT.MPT_Large_Dual_Slope : Return New UserMemory_MPT_29("")
            Case PT.X13, PT.X13R, PT.X13Commercial, PT.X13CommercialMAC, PT.X13_Commercial, PT.X13MultiSpeed, PT.X13SingleSpeed,
                 PT.X13LowEndController, PT.AuxX13, PT.PHX13, PT.Explorer_i13 : Return New UserMemoryX13("")
            Case PT.ECM_HV, PT.Explorer_i13_HV : Return New UserMemoryX13_HV("")
            Case PT.CR142_ICE, PT.CR_142_ICE, PT.EcmC142ICE, PT.Ice142, PT.CR142_GAS : Return New UserMemoryCR142ICE("")
            Case PT.CR142_LORROVEX, PT.CR_142_Lorrovex, PT.CR142_Arctic : Return New UserMemoryCR142Lorrovex("")
            Case PT.CR59_ICE, PT.EcmC59ICE, PT.CR_59_HRV_ICE : Return New UserMemoryCR59ICE("")
            Case PT.CR59_LORROVEX : Return New UserMemoryCR59Lorrovex("")
            Case PT.CR_59, PT.CR_59_Arctic, PT.Decimal59_H, PT.EcmC59H, PT.LabTest59, PT.CRD : Return New UserMemory59("")
            Case PT.Three_Point_Zero, PT.DC3Phase, PT.CRD3 : Return New UserMemory3P0("")
            Case PT.FENVOVEL, PT.FENVOVEL_GE, PT.FENVOVEL_Unconfigured, PT.PSC_FENVOVEL, PT.Explorer_i20 : Return New UserMemoryFENVOVEL("")
            Case PT.SyMAX_i56, PT.SyMaxI56 : Return New UserMemorySyMAXi56("")
            Case PT.CR142R, PT.ECM142R, PT.EcmC142R, PT.X2_142R, PT.X2_142R_XM, PT.FH_16_Xterior, PT.Explorer_i10 : Return New UserMemoryXterior("")
            Case PT.SPA, PT.SpaECM : Return New UserMemorySpa("")
            Case PT.Leapfrog, PT.LeapFrog_Select : Return New UserMemoryLeapfrog("")
            Case PT.MPT_35 : Return New UserMemory_MPT_35("")
            Case Else : Return New UserMemory5P0("")
        End Select
    End Function

    Public Function NewSecondaryMemory(productType As PT, readType As SecondaryUserMemory.ReadType) As SecondaryUserMemory
        Dim m As SecondaryUserMemory
        ' The 3.0 types are tested before the 5.0 family list; any type in neither group gets the
        ' base SecondaryUserMemory.
        If productType = PT.DC3Phase OrElse productType = PT.Three_Point_Zero OrElse productType = PT.ThinkTank3 Then
            m = New SecondaryUserMemory3P0()
        ElseIf MotorFamily_5P0.Contains(productType) Then
            m = New SecondaryUserMemory5P0()
        Else
            m = New SecondaryUserMemory()
        End If
        Return m
    End Function

    ''' <summary>A new, empty program of the product type.</summary>
    Public Function NewModel(productType As PT, firmware As String) As ECM_Model
        Dim ee As UserMemory = NewUserMemory(productType)
        ' An empty firmware string keeps whatever firmware the memory class starts with.
        If firmware <> "" Then ee.Firmware = firmware
        ' The model is picked by the exact runtime class name from CreateUserMemory, so a class
        ' not named here, or a subclass of a named one, gets the base ECM_Model.
        Select Case ee.GetType().Name
            Case "UserMemoryEndura" : Return New ECM_Model_Endura(ee)
            Case "UserMemoryEnduraPro" : Return New ECM_Model_Endura_Pro(ee)
            Case "UserMemory_MPT_28" : Return New ECM_Model_MPT_28(ee)
            Case "UserMemory_MPT_29" : Return New ECM_Model_MPT_29(ee)
            Case "UserMemoryX13" : Return New ECM_Model_X13(ee)
            Case "UserMemoryX13_HV" : Return New ECM_Model_X13_HV(ee)
            ' The plain 5.0 image and both DEC Star images share the 5.0 model.
            Case "UserMemory5P0", "UserMemoryDECStar", "UserMemoryDECStarEVRALIX" : Return New ECM_Model_5P0(ee)
            Case Else : Return New ECM_Model(ee)
        End Select
    End Function

End Module
