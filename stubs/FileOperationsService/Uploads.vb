' Stands in for the web service's store: the uploaded files, one folder per OEM. An application
' (uploaded by name without extension, as the XML of ECM_Application.GetXML) is kept as
' <AppName>.<AppFileType>; a line file is kept under its own name. Every answer is worked out
' from these files with ECM_Objects, as the program does with local files.
Imports ECM_Objects

Public Class ProgramInfo
    Public PMID, OEMID, MPTID As Integer
    Public AppName, PgmName, PartNumber, HP, Volts, Notes As String
    Public LastUpdateDate As Date
End Class

Public Class Uploads

    Private ReadOnly m_Folder As String

    Public Sub New(ByVal folder As String)
        m_Folder = folder
        Directory.CreateDirectory(folder)
    End Sub

    Private Function FolderOf(ByVal oem As String) As String
        Return Path.Combine(m_Folder, oem.ToUpperInvariant())
    End Function

    Private Function FileOf(ByVal oem As String, ByVal name As String) As String
        If Not name.Contains(".") Then name = name & "." & ECM_Application.AppFileType
        Return Path.Combine(FolderOf(oem), name)
    End Function

    Public Function Save(ByVal oem As String, ByVal name As String, ByVal content As String) As Boolean
        Directory.CreateDirectory(FolderOf(oem))
        File.WriteAllText(FileOf(oem, name), content)
        Return True
    End Function

    Public Function Read(ByVal oem As String, ByVal name As String) As String
        Return File.ReadAllText(FileOf(oem, name))
    End Function

    Public Function FileNames(ByVal oem As String) As String()
        If Not Directory.Exists(FolderOf(oem)) Then Return New String() {}
        Return Directory.GetFiles(FolderOf(oem)).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    Public Function OEMs() As String()
        Return Directory.GetDirectories(m_Folder).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d).ToArray()
    End Function

    Public Function OEM(ByVal oemID As Integer) As String
        Return OEMs()(oemID)
    End Function

    Public Shared Function MPTName(ByVal mptID As Integer) As String
        Return [Enum].GetName(GetType(UserMemory.ProductTypes), mptID)
    End Function

    Private Function LoadApp(ByVal oem As String, ByVal appName As String) As ECM_Application
        Dim app As New ECM_Application("")
        app.Load(FileOf(oem, appName), "")
        Return app
    End Function

    Private Shared Function FindModel(ByVal app As ECM_Application, ByVal pgmName As String) As ECM_Model
        For Each m As ECM_Model In app.Models
            If m.MdlName = pgmName Then Return m
        Next
        Throw New ArgumentException("No program " & pgmName & " in application " & app.Info.AppName)
    End Function

    ''' <summary>Every program of every application uploaded for the OEM.</summary>
    Public Function Programs(ByVal oem As String) As IEnumerable(Of ProgramInfo)
        Dim list As New List(Of ProgramInfo)
        Dim oemID As Integer = Array.IndexOf(OEMs(), oem.ToUpperInvariant())
        For Each name As String In FileNames(oem).Where(Function(f) Path.GetExtension(f) = "." & ECM_Application.AppFileType)
            Dim appName As String = Path.GetFileNameWithoutExtension(name)
            For Each m As ECM_Model In LoadApp(oem, appName).Models
                list.Add(New ProgramInfo With {.PMID = list.Count + 1, .OEMID = oemID, .AppName = appName, .PgmName = m.MdlName,
                         .PartNumber = m.OEMPartNumber, .MPTID = CInt(m.MotorProductType), .HP = m.EE.Horsepower.ToString(),
                         .Volts = m.EE.ProgramExpectedVoltage, .Notes = m.Notes, .LastUpdateDate = File.GetLastWriteTime(FileOf(oem, appName))})
            Next
        Next
        Return list
    End Function

    ''' <summary>Takes the program out of its application; the application goes with its last program.</summary>
    Public Sub Delete(ByVal oem As String, ByVal appName As String, ByVal pgmName As String)
        Dim app As ECM_Application = LoadApp(oem, appName)
        app.Models.Remove(FindModel(app, pgmName))
        If app.Models.Count = 0 Then
            File.Delete(FileOf(oem, appName))
        Else
            File.WriteAllText(FileOf(oem, appName), app.GetXML(""))
        End If
    End Sub

    ''' <summary>The byte stream of a program of an uploaded application, for the OEM; lbl gets its label.</summary>
    Public Function ProgramData(ByVal oem As String, ByVal appName As String, ByVal pgmName As String, ByRef lbl As String) As String
        Dim model As ECM_Model = FindModel(LoadApp(oem, appName), pgmName)
        Dim autoUpdate As Boolean = model.EE.GUIDAutoUpdateAllowed
        model.EE.GUIDAutoUpdateAllowed = False
        model.EE.CustomerLetters = oem
        model.EE.GUIDAutoUpdateAllowed = autoUpdate
        lbl = model.EE.LabelDistributor.EncodedReportDefinition
        Return model.DistributorFile_V2(oem, lbl, False, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>The byte stream of a line file's program; lbls gets its labels.</summary>
    Public Function LineProgramData(ByVal oem As String, ByVal line As String, ByRef lbls() As String) As String
        Dim lineFile As String = Path.GetTempFileName()
        File.WriteAllText(lineFile, line)
        Dim message As String = String.Empty
        ReDim lbls(3)
        Dim data As String = New ECM_Model_X13("").DistributorFile2P3(lineFile, oem, lbls, message, False)
        File.Delete(lineFile)
        If data = String.Empty Then Throw New ArgumentException(message)
        Return data
    End Function

End Class
