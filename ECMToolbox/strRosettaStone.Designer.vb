<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class strRosettaStone

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''   Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ECM_Toolbox.strRosettaStone", GetType(strRosettaStone).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''   Overrides the current thread's CurrentUICulture property for all
    '''   resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property strAbortingLinkModeEntry() As String
        Get
            Return ResourceManager.GetString("strAbortingLinkModeEntry", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAbout() As String
        Get
            Return ResourceManager.GetString("strAbout", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAllowReprogram() As String
        Get
            Return ResourceManager.GetString("strAllowReprogram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAnErrorOccurredAttemptToResumeBatchProgrammingOperations() As String
        Get
            Return ResourceManager.GetString("strAnErrorOccurredAttemptToResumeBatchProgrammingOperations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAnErrorOccurredWhileAttemptingToLoadThisMotorProgram() As String
        Get
            Return ResourceManager.GetString("strAnErrorOccurredWhileAttemptingToLoadThisMotorProgram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strApplicationDataStoredInMotorMayBeCorrupted() As String
        Get
            Return ResourceManager.GetString("strApplicationDataStoredInMotorMayBeCorrupted", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAProgrammingErrorWasDetectedWithTheLastMotor() As String
        Get
            Return ResourceManager.GetString("strAProgrammingErrorWasDetectedWithTheLastMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAreYouSureYouWantToCloseTheApplication() As String
        Get
            Return ResourceManager.GetString("strAreYouSureYouWantToCloseTheApplication", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAreYouSureYouWantToDisableTheseCableWarnings() As String
        Get
            Return ResourceManager.GetString("strAreYouSureYouWantToDisableTheseCableWarnings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAreYouSureYouWishToReadDataFromMotor() As String
        Get
            Return ResourceManager.GetString("strAreYouSureYouWishToReadDataFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strASettingOfZeroForTheCableThresholdMeansNoCableWarningMessagesWillBeGenerated() As String
        Get
            Return ResourceManager.GetString("strASettingOfZeroForTheCableThresholdMeansNoCableWarningMessagesWillBeGenerated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAttempingToRecover() As String
        Get
            Return ResourceManager.GetString("strAttempingToRecover", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAttemptToResume() As String
        Get
            Return ResourceManager.GetString("strAttemptToResume", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAuditConnectedMotor() As String
        Get
            Return ResourceManager.GetString("strAuditConnectedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAuditing() As String
        Get
            Return ResourceManager.GetString("strAuditing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAuditMotor() As String
        Get
            Return ResourceManager.GetString("strAuditMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strAutoDetect() As String
        Get
            Return ResourceManager.GetString("strAutoDetect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strBadChecksumWarning() As String
        Get
            Return ResourceManager.GetString("strBadChecksumWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strBatchProgress() As String
        Get
            Return ResourceManager.GetString("strBatchProgress", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strBatchSizeMeetsOrExceedsCableThreshold() As String
        Get
            Return ResourceManager.GetString("strBatchSizeMeetsOrExceedsCableThreshold", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableCount() As String
        Get
            Return ResourceManager.GetString("strCableCount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableTestFailure() As String
        Get
            Return ResourceManager.GetString("strCableTestFailure", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableTesting() As String
        Get
            Return ResourceManager.GetString("strCableTesting", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableTestNumber() As String
        Get
            Return ResourceManager.GetString("strCableTestNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableThresholdError() As String
        Get
            Return ResourceManager.GetString("strCableThresholdError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableThresholdWarning() As String
        Get
            Return ResourceManager.GetString("strCableThresholdWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableWearBeyondThreshold() As String
        Get
            Return ResourceManager.GetString("strCableWearBeyondThreshold", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableWearWarning() As String
        Get
            Return ResourceManager.GetString("strCableWearWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCableWearWillMeetOrExceedThresholdDuringThisProcess() As String
        Get
            Return ResourceManager.GetString("strCableWearWillMeetOrExceedThresholdDuringThisProcess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCannotContinueWithMotorProgrammingOperation() As String
        Get
            Return ResourceManager.GetString("strCannotContinueWithMotorProgrammingOperation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCannotUseTheECMFactoryProgrammerWithThisMotorProgram() As String
        Get
            Return ResourceManager.GetString("strCannotUseTheECMFactoryProgrammerWithThisMotorProgram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCannotUseThisVersionOfTheECMFactoryProgrammerWithThisMotorProgram() As String
        Get
            Return ResourceManager.GetString("strCannotUseThisVersionOfTheECMFactoryProgrammerWithThisMotorProgram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCheckCommPortSettingsAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strCheckCommPortSettingsAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strChecksumError() As String
        Get
            Return ResourceManager.GetString("strChecksumError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strChecksumErrorInDataFromMotor() As String
        Get
            Return ResourceManager.GetString("strChecksumErrorInDataFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strClickOK() As String
        Get
            Return ResourceManager.GetString("strClickOK", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCommPortSelectionError() As String
        Get
            Return ResourceManager.GetString("strCommPortSelectionError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCommunicationsError() As String
        Get
            Return ResourceManager.GetString("strCommunicationsError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCommunicationsPortUnavailable() As String
        Get
            Return ResourceManager.GetString("strCommunicationsPortUnavailable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConfiguringConnectedMotorForProgramming() As String
        Get
            Return ResourceManager.GetString("strConfiguringConnectedMotorForProgramming", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConfiguringPIM() As String
        Get
            Return ResourceManager.GetString("strConfiguringPIM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectedMotorBelongsToAGroupNotRecognizedInGroupLookupFile() As String
        Get
            Return ResourceManager.GetString("strConnectedMotorBelongsToAGroupNotRecognizedInGroupLookupFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectedMotorContainsInvalidData() As String
        Get
            Return ResourceManager.GetString("strConnectedMotorContainsInvalidData", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectedMotorDataInvalidApparentlyNoSalvageDataExists() As String
        Get
            Return ResourceManager.GetString("strConnectedMotorDataInvalidApparentlyNoSalvageDataExists", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectedMotorInLinkModeContainsInvalidData() As String
        Get
            Return ResourceManager.GetString("strConnectedMotorInLinkModeContainsInvalidData", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectionWarning() As String
        Get
            Return ResourceManager.GetString("strConnectionWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strConnectorWearIndicator() As String
        Get
            Return ResourceManager.GetString("strConnectorWearIndicator", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strContinue() As String
        Get
            Return ResourceManager.GetString("strContinue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strControlBiasSupplyUnableToPowerUp() As String
        Get
            Return ResourceManager.GetString("strControlBiasSupplyUnableToPowerUp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCriticalOperationInProgress() As String
        Get
            Return ResourceManager.GetString("strCriticalOperationInProgress", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strCrossProgrammingError() As String
        Get
            Return ResourceManager.GetString("strCrossProgrammingError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDataMayBeCorrupt() As String
        Get
            Return ResourceManager.GetString("strDataMayBeCorrupt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDeletedLinkModeFileOnExit() As String
        Get
            Return ResourceManager.GetString("strDeletedLinkModeFileOnExit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDetailsFollow() As String
        Get
            Return ResourceManager.GetString("strDetailsFollow", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDirectoryDoesNotExist() As String
        Get
            Return ResourceManager.GetString("strDirectoryDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDirectoryError() As String
        Get
            Return ResourceManager.GetString("strDirectoryError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDone() As String
        Get
            Return ResourceManager.GetString("strDone", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDoNotDisconnectTheMotor() As String
        Get
            Return ResourceManager.GetString("strDoNotDisconnectTheMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDoYouWantToContinue() As String
        Get
            Return ResourceManager.GetString("strDoYouWantToContinue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDoYouWantToReturnToTheSettingsDialogToProvideValidValues() As String
        Get
            Return ResourceManager.GetString("strDoYouWantToReturnToTheSettingsDialogToProvideValidValues", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDoYouWantToTryAgain() As String
        Get
            Return ResourceManager.GetString("strDoYouWantToTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDuplicateFilesError() As String
        Get
            Return ResourceManager.GetString("strDuplicateFilesError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDuplicateFilesErrorMsg1() As String
        Get
            Return ResourceManager.GetString("strDuplicateFilesErrorMsg1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strDuplicateFilesErrorMsg2() As String
        Get
            Return ResourceManager.GetString("strDuplicateFilesErrorMsg2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strECMFactoryProgrammerHelp() As String
        Get
            Return ResourceManager.GetString("strECMFactoryProgrammerHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strECMFPHelp() As String
        Get
            Return ResourceManager.GetString("strECMFPHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strEditECMFactoryProgrammerErrorMessages() As String
        Get
            Return ResourceManager.GetString("strEditECMFactoryProgrammerErrorMessages", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strEnglish() As String
        Get
            Return ResourceManager.GetString("strEnglish", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strEnsuringConnectedMotorWasNotRecentlyProgrammed() As String
        Get
            Return ResourceManager.GetString("strEnsuringConnectedMotorWasNotRecentlyProgrammed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strERROR_CATEGORY() As String
        Get
            Return ResourceManager.GetString("strERROR_CATEGORY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strERROR_CAUSES() As String
        Get
            Return ResourceManager.GetString("strERROR_CAUSES", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strERROR_NUMBER() As String
        Get
            Return ResourceManager.GetString("strERROR_NUMBER", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strERROR_TROUBLESHOOT() As String
        Get
            Return ResourceManager.GetString("strERROR_TROUBLESHOOT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorDeterminingSecondaryMemoryChipSize() As String
        Get
            Return ResourceManager.GetString("strErrorDeterminingSecondaryMemoryChipSize", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorInitiatingProgrammingSuccessfulMotorPulseIndicator() As String
        Get
            Return ResourceManager.GetString("strErrorInitiatingProgrammingSuccessfulMotorPulseIndicator", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorReadingDataFromMotor() As String
        Get
            Return ResourceManager.GetString("strErrorReadingDataFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorRequestingProgrammingSuccessfulIndicator() As String
        Get
            Return ResourceManager.GetString("strErrorRequestingProgrammingSuccessfulIndicator", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorVerifyingApplicationChecksumsStoredInMotor() As String
        Get
            Return ResourceManager.GetString("strErrorVerifyingApplicationChecksumsStoredInMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorVerifyingExtendedChecksumsStoredInMotor() As String
        Get
            Return ResourceManager.GetString("strErrorVerifyingExtendedChecksumsStoredInMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorVerifyingMotorChecksumsStoredInMotor() As String
        Get
            Return ResourceManager.GetString("strErrorVerifyingMotorChecksumsStoredInMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strErrorVerifyingProductionChecksumsStoredInMotor() As String
        Get
            Return ResourceManager.GetString("strErrorVerifyingProductionChecksumsStoredInMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strExit() As String
        Get
            Return ResourceManager.GetString("strExit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strExportComplete() As String
        Get
            Return ResourceManager.GetString("strExportComplete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strExtraInformationAboutFactoryProgrammerError() As String
        Get
            Return ResourceManager.GetString("strExtraInformationAboutFactoryProgrammerError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFactoryProgrammerUpgradeNeeded() As String
        Get
            Return ResourceManager.GetString("strFactoryProgrammerUpgradeNeeded", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptAtErasingDataFromMotor() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptAtErasingDataFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptAtValidatingDataWrittenToMotor() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptAtValidatingDataWrittenToMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptAtWritingSecondaryMemoryToMotor() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptAtWritingSecondaryMemoryToMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptAtWritingToMotor() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptAtWritingToMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptToEnterPIPassthroughMode() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptToEnterPIPassthroughMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedAttemptToEnterX13TestMode() As String
        Get
            Return ResourceManager.GetString("strFailedAttemptToEnterX13TestMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailedOptoTest() As String
        Get
            Return ResourceManager.GetString("strFailedOptoTest", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailure() As String
        Get
            Return ResourceManager.GetString("strFailure", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailureOnCableTest() As String
        Get
            Return ResourceManager.GetString("strFailureOnCableTest", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFailureOnCableTestNumber() As String
        Get
            Return ResourceManager.GetString("strFailureOnCableTestNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFile() As String
        Get
            Return ResourceManager.GetString("strFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFileDoesNotExist() As String
        Get
            Return ResourceManager.GetString("strFileDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFileIsNamed() As String
        Get
            Return ResourceManager.GetString("strFileIsNamed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strFrench() As String
        Get
            Return ResourceManager.GetString("strFrench", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strGroupNumber() As String
        Get
            Return ResourceManager.GetString("strGroupNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strHelp() As String
        Get
            Return ResourceManager.GetString("strHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strHiSpeed() As String
        Get
            Return ResourceManager.GetString("strHiSpeed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strHorsepower() As String
        Get
            Return ResourceManager.GetString("strHorsepower", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strIfItFailsAgainTheMotorMayBeFaulty() As String
        Get
            Return ResourceManager.GetString("strIfItFailsAgainTheMotorMayBeFaulty", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strIfThePortIsStillUnavailable() As String
        Get
            Return ResourceManager.GetString("strIfThePortIsStillUnavailable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strIfTouClickTheYesButtonYouWillHaveAnotherChance() As String
        Get
            Return ResourceManager.GetString("strIfTouClickTheYesButtonYouWillHaveAnotherChance", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strIfYouClickTheYesButton() As String
        Get
            Return ResourceManager.GetString("strIfYouClickTheYesButton", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strInterruptedCommunicationsDuringProgrammingProcess() As String
        Get
            Return ResourceManager.GetString("strInterruptedCommunicationsDuringProgrammingProcess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strInvalidPassword() As String
        Get
            Return ResourceManager.GetString("strInvalidPassword", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strInvalidPasswordLength() As String
        Get
            Return ResourceManager.GetString("strInvalidPasswordLength", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strInvalidSerialNumber() As String
        Get
            Return ResourceManager.GetString("strInvalidSerialNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strItAppearsYouHavePreviouslyRunThisApplication() As String
        Get
            Return ResourceManager.GetString("strItAppearsYouHavePreviouslyRunThisApplication", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLabelDataMissing() As String
        Get
            Return ResourceManager.GetString("strLabelDataMissing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLabelInfoDirectoryError() As String
        Get
            Return ResourceManager.GetString("strLabelInfoDirectoryError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLabelWrittenToFile() As String
        Get
            Return ResourceManager.GetString("strLabelWrittenToFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLength() As String
        Get
            Return ResourceManager.GetString("strLength", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLicensePathError() As String
        Get
            Return ResourceManager.GetString("strLicensePathError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkMode() As String
        Get
            Return ResourceManager.GetString("strLinkMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModeAborted() As String
        Get
            Return ResourceManager.GetString("strLinkModeAborted", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModeDirectoryError() As String
        Get
            Return ResourceManager.GetString("strLinkModeDirectoryError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModeError() As String
        Get
            Return ResourceManager.GetString("strLinkModeError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModePrintingLabel() As String
        Get
            Return ResourceManager.GetString("strLinkModePrintingLabel", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModeProgrammingInProgress() As String
        Get
            Return ResourceManager.GetString("strLinkModeProgrammingInProgress", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLinkModeStopping() As String
        Get
            Return ResourceManager.GetString("strLinkModeStopping", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLoadingError() As String
        Get
            Return ResourceManager.GetString("strLoadingError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLogQueryFailed() As String
        Get
            Return ResourceManager.GetString("strLogQueryFailed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strLoSpeed() As String
        Get
            Return ResourceManager.GetString("strLoSpeed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMarkingMotorToShowFactoryProgrammerPresence() As String
        Get
            Return ResourceManager.GetString("strMarkingMotorToShowFactoryProgrammerPresence", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMessageSaved() As String
        Get
            Return ResourceManager.GetString("strMessageSaved", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strModifyingInMemoryMotorVariableValues() As String
        Get
            Return ResourceManager.GetString("strModifyingInMemoryMotorVariableValues", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMonitoringFor() As String
        Get
            Return ResourceManager.GetString("strMonitoringFor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMonitoringForCableConnections() As String
        Get
            Return ResourceManager.GetString("strMonitoringForCableConnections", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorApplicationMismatch() As String
        Get
            Return ResourceManager.GetString("strMotorApplicationMismatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorControlError() As String
        Get
            Return ResourceManager.GetString("strMotorControlError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorDoesNotSupportOperatingMode() As String
        Get
            Return ResourceManager.GetString("strMotorDoesNotSupportOperatingMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorDoesNotSupportOutputMode() As String
        Get
            Return ResourceManager.GetString("strMotorDoesNotSupportOutputMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorError() As String
        Get
            Return ResourceManager.GetString("strMotorError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorFailedToEnterDataFlashMode() As String
        Get
            Return ResourceManager.GetString("strMotorFailedToEnterDataFlashMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorFailedToRespondCorrectlyWhenAttemptingToEnterX13TestMode() As String
        Get
            Return ResourceManager.GetString("strMotorFailedToRespondCorrectlyWhenAttemptingToEnterX13TestMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strMotorFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorGroupNumber() As String
        Get
            Return ResourceManager.GetString("strMotorGroupNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorPreviouslyProgrammed() As String
        Get
            Return ResourceManager.GetString("strMotorPreviouslyProgrammed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorProgrammedWith() As String
        Get
            Return ResourceManager.GetString("strMotorProgrammedWith", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorProgramNotFoundOrDoesNotContainLabelDataOrIsOfTooNewASchemaVersion() As String
        Get
            Return ResourceManager.GetString("strMotorProgramNotFoundOrDoesNotContainLabelDataOrIsOfTooNewASchemaVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorRequiresNewerVersionOfToolForProgramming() As String
        Get
            Return ResourceManager.GetString("strMotorRequiresNewerVersionOfToolForProgramming", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorTapsAllowed() As String
        Get
            Return ResourceManager.GetString("strMotorTapsAllowed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorType() As String
        Get
            Return ResourceManager.GetString("strMotorType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strMotorWasProgrammedForAnotherCustomer() As String
        Get
            Return ResourceManager.GetString("strMotorWasProgrammedForAnotherCustomer", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strName() As String
        Get
            Return ResourceManager.GetString("strName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strNo() As String
        Get
            Return ResourceManager.GetString("strNo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strNoLabelDataExistsInTheSelectedMotorProgram() As String
        Get
            Return ResourceManager.GetString("strNoLabelDataExistsInTheSelectedMotorProgram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strNotAuthorizedToReadMotor() As String
        Get
            Return ResourceManager.GetString("strNotAuthorizedToReadMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strNotes() As String
        Get
            Return ResourceManager.GetString("strNotes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strNumberOfUsedMemoryBlocks() As String
        Get
            Return ResourceManager.GetString("strNumberOfUsedMemoryBlocks", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOf() As String
        Get
            Return ResourceManager.GetString("strOf", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOffset() As String
        Get
            Return ResourceManager.GetString("strOffset", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOk_Appl() As String
        Get
            Return ResourceManager.GetString("strOk_Appl", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOk_Motor() As String
        Get
            Return ResourceManager.GetString("strOk_Motor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOk_Prod() As String
        Get
            Return ResourceManager.GetString("strOk_Prod", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOperatingModeOrRegulationModeRestriction() As String
        Get
            Return ResourceManager.GetString("strOperatingModeOrRegulationModeRestriction", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOptions() As String
        Get
            Return ResourceManager.GetString("strOptions", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOrHigher() As String
        Get
            Return ResourceManager.GetString("strOrHigher", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strOverwriteProgramming() As String
        Get
            Return ResourceManager.GetString("strOverwriteProgramming", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPasswordIsInvalidPleaseTryAgain() As String
        Get
            Return ResourceManager.GetString("strPasswordIsInvalidPleaseTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPerformACableTestThenTryAgain() As String
        Get
            Return ResourceManager.GetString("strPerformACableTestThenTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPerformingOptoTest() As String
        Get
            Return ResourceManager.GetString("strPerformingOptoTest", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPIBDoesntFullySupportLatestECMProducts() As String
        Get
            Return ResourceManager.GetString("strPIBDoesntFullySupportLatestECMProducts", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseCheckConnections() As String
        Get
            Return ResourceManager.GetString("strPleaseCheckConnections", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseContactZALVOLORForUpdate() As String
        Get
            Return ResourceManager.GetString("strPleaseContactZALVOLORForUpdate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseEnterAPasswordBetween5And15CharactersLong() As String
        Get
            Return ResourceManager.GetString("strPleaseEnterAPasswordBetween5And15CharactersLong", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseSelectAMotorProgramAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strPleaseSelectAMotorProgramAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseSelectAValidCableThresholdAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strPleaseSelectAValidCableThresholdAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseSelectAValidCommPortAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strPleaseSelectAValidCommPortAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseSelectAValidPrinterAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strPleaseSelectAValidPrinterAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseUpgradeToTheLatestVersionOfThisSoftware() As String
        Get
            Return ResourceManager.GetString("strPleaseUpgradeToTheLatestVersionOfThisSoftware", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPleaseVerifyTheMotorProgramAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strPleaseVerifyTheMotorProgramAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPossibleCauses() As String
        Get
            Return ResourceManager.GetString("strPossibleCauses", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPossibleProblemsAreInvalidDataOrBadChecksums() As String
        Get
            Return ResourceManager.GetString("strPossibleProblemsAreInvalidDataOrBadChecksums", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPressingNoWillEndThisApplication() As String
        Get
            Return ResourceManager.GetString("strPressingNoWillEndThisApplication", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPrinterSelectionError() As String
        Get
            Return ResourceManager.GetString("strPrinterSelectionError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPrintingLabel() As String
        Get
            Return ResourceManager.GetString("strPrintingLabel", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPrintToFile() As String
        Get
            Return ResourceManager.GetString("strPrintToFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProceedBy() As String
        Get
            Return ResourceManager.GetString("strProceedBy", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgInterfaceModuleFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strProgInterfaceModuleFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgram() As String
        Get
            Return ResourceManager.GetString("strProgram", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramFilesDirectoryError() As String
        Get
            Return ResourceManager.GetString("strProgramFilesDirectoryError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramInformation() As String
        Get
            Return ResourceManager.GetString("strProgramInformation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedDueToControlModeMismatch() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedDueToControlModeMismatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedDueToHPMismatch() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedDueToHPMismatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedDueToTapCountIncompatibility() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedDueToTapCountIncompatibility", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedDueToVoltageMismatch() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedDueToVoltageMismatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedMotorPreviouslyProgrammed() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedMotorPreviouslyProgrammed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingAbortedToolRevLimitExceeded() As String
        Get
            Return ResourceManager.GetString("strProgrammingAbortedToolRevLimitExceeded", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingError() As String
        Get
            Return ResourceManager.GetString("strProgrammingError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingInProgress() As String
        Get
            Return ResourceManager.GetString("strProgrammingInProgress", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingModuleWarning() As String
        Get
            Return ResourceManager.GetString("strProgrammingModuleWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgrammingOperationMustBeStoppedBeforeApplicationCanBeTerminated() As String
        Get
            Return ResourceManager.GetString("strProgrammingOperationMustBeStoppedBeforeApplicationCanBeTerminated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramSelectionError() As String
        Get
            Return ResourceManager.GetString("strProgramSelectionError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramSummary() As String
        Get
            Return ResourceManager.GetString("strProgramSummary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramTaps() As String
        Get
            Return ResourceManager.GetString("strProgramTaps", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strProgramTheMotorAgain() As String
        Get
            Return ResourceManager.GetString("strProgramTheMotorAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strPrompt() As String
        Get
            Return ResourceManager.GetString("strPrompt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strQuantity() As String
        Get
            Return ResourceManager.GetString("strQuantity", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReadFromMotor() As String
        Get
            Return ResourceManager.GetString("strReadFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReadingFromConnectedMotor() As String
        Get
            Return ResourceManager.GetString("strReadingFromConnectedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReadMotorFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strReadMotorFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReadOfSalvageFileFailed() As String
        Get
            Return ResourceManager.GetString("strReadOfSalvageFileFailed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReadProgrammingModuleFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strReadProgrammingModuleFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReady() As String
        Get
            Return ResourceManager.GetString("strReady", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strRecoveryFailed() As String
        Get
            Return ResourceManager.GetString("strRecoveryFailed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strRecoveryFileDirectoryError() As String
        Get
            Return ResourceManager.GetString("strRecoveryFileDirectoryError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strRecoveryFromThisConditionMayBePossible() As String
        Get
            Return ResourceManager.GetString("strRecoveryFromThisConditionMayBePossible", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strRecoverySuccessful() As String
        Get
            Return ResourceManager.GetString("strRecoverySuccessful", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strReduceBatchSizeOrIncreaseTheCableThresholdThenTryAgain() As String
        Get
            Return ResourceManager.GetString("strReduceBatchSizeOrIncreaseTheCableThresholdThenTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strResetConnectorWear() As String
        Get
            Return ResourceManager.GetString("strResetConnectorWear", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSalvageDataForMotorNotFound() As String
        Get
            Return ResourceManager.GetString("strSalvageDataForMotorNotFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSecondaryMemoryChipSize() As String
        Get
            Return ResourceManager.GetString("strSecondaryMemoryChipSize", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSelectAValidMotorProgramAndTryAgain() As String
        Get
            Return ResourceManager.GetString("strSelectAValidMotorProgramAndTryAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSelectedCommPortNotFound() As String
        Get
            Return ResourceManager.GetString("strSelectedCommPortNotFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSelectedPrinterNotFound() As String
        Get
            Return ResourceManager.GetString("strSelectedPrinterNotFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSelectionError() As String
        Get
            Return ResourceManager.GetString("strSelectionError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSerialNumber() As String
        Get
            Return ResourceManager.GetString("strSerialNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSetMotorAsideAndIdentify() As String
        Get
            Return ResourceManager.GetString("strSetMotorAsideAndIdentify", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSettings() As String
        Get
            Return ResourceManager.GetString("strSettings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSettingsError() As String
        Get
            Return ResourceManager.GetString("strSettingsError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSettingsValuesAreNotAllValid() As String
        Get
            Return ResourceManager.GetString("strSettingsValuesAreNotAllValid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSpecial() As String
        Get
            Return ResourceManager.GetString("strSpecial", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strStart() As String
        Get
            Return ResourceManager.GetString("strStart", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strStartOfProgrammingCycleForMotor() As String
        Get
            Return ResourceManager.GetString("strStartOfProgrammingCycleForMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strStop() As String
        Get
            Return ResourceManager.GetString("strStop", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strStopping() As String
        Get
            Return ResourceManager.GetString("strStopping", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSuccess() As String
        Get
            Return ResourceManager.GetString("strSuccess", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSuccessfullyProgrammedMotor() As String
        Get
            Return ResourceManager.GetString("strSuccessfullyProgrammedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSuccessfulProgrammingOperation() As String
        Get
            Return ResourceManager.GetString("strSuccessfulProgrammingOperation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSuccessOnCableTest() As String
        Get
            Return ResourceManager.GetString("strSuccessOnCableTest", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSystemInitialization() As String
        Get
            Return ResourceManager.GetString("strSystemInitialization", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSystemSettingsStored() As String
        Get
            Return ResourceManager.GetString("strSystemSettingsStored", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strSystemTermination() As String
        Get
            Return ResourceManager.GetString("strSystemTermination", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTaps() As String
        Get
            Return ResourceManager.GetString("strTaps", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTerminationError() As String
        Get
            Return ResourceManager.GetString("strTerminationError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheApplicationAndMotorProgramSelectedHaveTooHighASchemaVersion() As String
        Get
            Return ResourceManager.GetString("strTheApplicationAndMotorProgramSelectedHaveTooHighASchemaVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheConnectedMotorContainsInvalidData() As String
        Get
            Return ResourceManager.GetString("strTheConnectedMotorContainsInvalidData", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheFirmwareVersionInTheCurrentlyConnectedMotorIs() As String
        Get
            Return ResourceManager.GetString("strTheFirmwareVersionInTheCurrentlyConnectedMotorIs", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheFirmwareVersionInTheCurrentlyConnectedProgrammingInterfaceModuleIs() As String
        Get
            Return ResourceManager.GetString("strTheFirmwareVersionInTheCurrentlyConnectedProgrammingInterfaceModuleIs", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheLinkModeFileDoesNotContainAAppProgramName() As String
        Get
            Return ResourceManager.GetString("strTheLinkModeFileDoesNotContainAAppProgramName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTheSolutionToThisProblem() As String
        Get
            Return ResourceManager.GetString("strTheSolutionToThisProblem", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strThisApplicationCannotRunWithoutValidSettings() As String
        Get
            Return ResourceManager.GetString("strThisApplicationCannotRunWithoutValidSettings", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strThresholdAt() As String
        Get
            Return ResourceManager.GetString("strThresholdAt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTIBVersionWarning() As String
        Get
            Return ResourceManager.GetString("strTIBVersionWarning", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTools() As String
        Get
            Return ResourceManager.GetString("strTools", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strTriedToProgramAMotorThatFailedTheAETesterPassmarkSetButChecksumsInvalid() As String
        Get
            Return ResourceManager.GetString("strTriedToProgramAMotorThatFailedTheAETesterPassmarkSetButChecksumsInvalid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToAttemptConnectionToMotor() As String
        Get
            Return ResourceManager.GetString("strUnableToAttemptConnectionToMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToAttemptConnectionToProgrammingInterfaceModule() As String
        Get
            Return ResourceManager.GetString("strUnableToAttemptConnectionToProgrammingInterfaceModule", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToClearFPBitInConnectedMotor() As String
        Get
            Return ResourceManager.GetString("strUnableToClearFPBitInConnectedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToCommunicateWithPIM() As String
        Get
            Return ResourceManager.GetString("strUnableToCommunicateWithPIM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToConnectToTIB() As String
        Get
            Return ResourceManager.GetString("strUnableToConnectToTIB", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToDetermineMotorType() As String
        Get
            Return ResourceManager.GetString("strUnableToDetermineMotorType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToEnterLinkModeSinceLinkModeFilenameAndOutputFilenameAreNotSpecifiedInConfigFile() As String
        Get
            Return ResourceManager.GetString("strUnableToEnterLinkModeSinceLinkModeFilenameAndOutputFilenameAreNotSpecifiedInConfigFile" &
                    "", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToEstablishCommunicationsWithTheMotor() As String
        Get
            Return ResourceManager.GetString("strUnableToEstablishCommunicationsWithTheMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToGetConnectedMotorToEnterTestMode() As String
        Get
            Return ResourceManager.GetString("strUnableToGetConnectedMotorToEnterTestMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToReadDataFromMotor() As String
        Get
            Return ResourceManager.GetString("strUnableToReadDataFromMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToReadMotorFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strUnableToReadMotorFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToReadProgrammingInterfaceModuleFirmwareVersion() As String
        Get
            Return ResourceManager.GetString("strUnableToReadProgrammingInterfaceModuleFirmwareVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnableToSaveRecoveryContinueYesNo() As String
        Get
            Return ResourceManager.GetString("strUnableToSaveRecoveryContinueYesNo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUncheckFieldAdjustModeToContinue() As String
        Get
            Return ResourceManager.GetString("strUncheckFieldAdjustModeToContinue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnexpectedErrorInLinkModeProcessing() As String
        Get
            Return ResourceManager.GetString("strUnexpectedErrorInLinkModeProcessing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnknown() As String
        Get
            Return ResourceManager.GetString("strUnknown", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUnknownApplicationParameter() As String
        Get
            Return ResourceManager.GetString("strUnknownApplicationParameter", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUserChoseNotToAttemptSalvage() As String
        Get
            Return ResourceManager.GetString("strUserChoseNotToAttemptSalvage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strUserInitiatedProgrammingStop() As String
        Get
            Return ResourceManager.GetString("strUserInitiatedProgrammingStop", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strValidatingProgramMatchesConnectedMotor() As String
        Get
            Return ResourceManager.GetString("strValidatingProgramMatchesConnectedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strViewErrorLog() As String
        Get
            Return ResourceManager.GetString("strViewErrorLog", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strViewLabel() As String
        Get
            Return ResourceManager.GetString("strViewLabel", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strViewSerialCommLog() As String
        Get
            Return ResourceManager.GetString("strViewSerialCommLog", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strVoltage() As String
        Get
            Return ResourceManager.GetString("strVoltage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWaitingForCableDisconnect() As String
        Get
            Return ResourceManager.GetString("strWaitingForCableDisconnect", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWhichIsCurrentlyNotAvailable() As String
        Get
            Return ResourceManager.GetString("strWhichIsCurrentlyNotAvailable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWriteMotorOperationHasBeenAborted() As String
        Get
            Return ResourceManager.GetString("strWriteMotorOperationHasBeenAborted", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWriteToMotor() As String
        Get
            Return ResourceManager.GetString("strWriteToMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWritingSecondaryMemory() As String
        Get
            Return ResourceManager.GetString("strWritingSecondaryMemory", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strWritingToConnectedMotor() As String
        Get
            Return ResourceManager.GetString("strWritingToConnectedMotor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strXMLFileCreated() As String
        Get
            Return ResourceManager.GetString("strXMLFileCreated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYes() As String
        Get
            Return ResourceManager.GetString("strYes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYouCanIgnoreThisSpecificFieldsAndContinueOrStop() As String
        Get
            Return ResourceManager.GetString("strYouCanIgnoreThisSpecificFieldsAndContinueOrStop", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInAdjustMode() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInAdjustMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInConstantCFM() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInConstantCFM", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInConstantSpeed() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInConstantSpeed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInDiscreteInput() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInDiscreteInput", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInSerialInput() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInSerialInput", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property strYourCurrentApplicationProgramRequiresOperatingInVariableSpeed() As String
        Get
            Return ResourceManager.GetString("strYourCurrentApplicationProgramRequiresOperatingInVariableSpeed", resourceCulture)
        End Get
    End Property
End Class
