Imports System.Xml.Linq

''' <summary>Program metadata as the web service lists it.</summary>
Public Class ProgramMetadata
    Public Property PMID As Integer
    Public Property OEMID As Integer
    Public Property MPTID As Integer
    Public Property PrtNbr As String
    Public Property FileName As String
    Public Property PgmName As String
    Public Property HorsePower As String
    Public Property Volts As String
    Public Property LastUpdateDate As Date
End Class

Public Class ECM_Model_Info
    Public Property MdlName As String = ""
    Public Property Notes As String = ""
    Public Property LastEdited As Date
    Public Property EditedBy As String = ""
    Public Property OEMPartNumber As String = ""
    Public Property RPartNumber As String = ""
    Public Property PubStatus As ECM_Model.PubState

    Public Overrides Function ToString() As String
        Return MdlName
    End Function
End Class

Public Class ECM_Application_Info
    Public Property AppName As String = ""
    Public Property FileSpec As String = ""
    Public Property Customer As String = ""
    Public Property Notes As String = ""
    Public Property PlantFilter As String = ""
    Public Property CustomerID As String = ""
    Public Property SchemaVersion As String = ECM_Application.CurrentSchemaVersion.ToString()
    ''' <summary>The product type's number as text; empty where none was given.</summary>
    Public Property MotorProductType As String = ""
    Public ReadOnly Property ModelInfos As New List(Of ECM_Model_Info)

    Public Overrides Function ToString() As String
        Return AppName
    End Function
End Class

Public Class ECM_Application_Infos
    Inherits List(Of ECM_Application_Info)
End Class

''' <summary>
''' An application: its info and its models (motor programs). The application file is XML: an Application
''' element with the info attributes and one Model element per model, holding the model's fields and its
''' memory image in hex.
''' </summary>
Public Class ECM_Application

    Public Const AppFileType As String = "ECM_Application"
    Public Const AppLegacyFileType As String = "X13_Application"
    Friend Const CurrentSchemaVersion As Integer = 6

    Public Property Info As New ECM_Application_Info
    Public Property Models As New List(Of ECM_Model)

    Public Sub New()
    End Sub

    Public Sub New(fileSpec As String)
        Info.FileSpec = fileSpec
    End Sub

    ''' <summary>An empty path (File ▸ Open cancelled) leaves the application empty.</summary>
    Public Sub Load(fileSpec As String, Optional password As String = "")
        If fileSpec = "" Then Return
        FromXml(XElement.Load(fileSpec))
        Info.FileSpec = fileSpec
    End Sub

    Public Sub Save(fileSpec As String, Optional password As String = "", Optional editor As String = "")
        Info.FileSpec = fileSpec
        ToXml().Save(fileSpec)
    End Sub

    Public Function GetXML(password As String) As String
        Return ToXml().ToString()
    End Function

    Friend Function ToXml() As XElement
        Dim x As New XElement("Application",
            New XAttribute("AppName", Info.AppName), New XAttribute("Customer", Info.Customer), New XAttribute("Notes", Info.Notes),
            New XAttribute("PlantFilter", Info.PlantFilter), New XAttribute("SchemaVersion", Info.SchemaVersion),
            New XAttribute("MotorProductType", Info.MotorProductType))
        For Each m As ECM_Model In Models
            x.Add(m.ToXml())
        Next
        Return x
    End Function

    Friend Sub FromXml(x As XElement)
        Info = ReadInfo(x, Info.FileSpec)
        Models.Clear()
        For Each mx As XElement In x.Elements("Model")
            Models.Add(ECM_Model.FromXml(mx))
        Next
    End Sub

    Friend Shared Function ReadInfo(x As XElement, fileSpec As String) As ECM_Application_Info
        Dim i As New ECM_Application_Info With {.FileSpec = fileSpec, .AppName = x.@AppName, .Customer = x.@Customer,
            .Notes = x.@Notes, .PlantFilter = x.@PlantFilter, .SchemaVersion = x.@SchemaVersion,
            .MotorProductType = If(x.@MotorProductType, "")}
        For Each mx As XElement In x.Elements("Model")
            i.ModelInfos.Add(New ECM_Model_Info With {.MdlName = mx.@MdlName, .Notes = mx.@Notes, .LastEdited = If(String.IsNullOrEmpty(mx.@LastEdited), Date.MinValue, Date.Parse(mx.@LastEdited, Globalization.CultureInfo.InvariantCulture)),
                .EditedBy = mx.@Editor, .OEMPartNumber = mx.@OEMPartNumber, .RPartNumber = mx.@RPartNumber,
                .PubStatus = CType(CInt(mx.@PublicationStatus), ECM_Model.PubState)})
        Next
        Return i
    End Function

End Class

''' <summary>Finds, loads and saves the application files of a folder.</summary>
Public Class ECM_ModelFileCompiler

    Private Shared ReadOnly s_SchemaVersions As New Dictionary(Of Integer, Integer)

    Public Shared Property MotorProductType As UserMemory.ProductTypes
    Public Shared Property Customer As String = ""
    Public Shared Property AlternativeNames As Object
    Public Shared Property ForeignProgramAllowed As Boolean
    Public Shared Property ZALVOLORUser As Boolean

    ''' <summary>Highest schema version allowed for a product type.</summary>
    Public Shared Property SchemaVersion(productType As UserMemory.ProductTypes) As Integer
        Get
            Dim v As Integer
            Return If(s_SchemaVersions.TryGetValue(productType, v), v, ECM_Application.CurrentSchemaVersion)
        End Get
        Set(value As Integer)
            s_SchemaVersions(productType) = value
        End Set
    End Property

    Public Function LoadApplication(info As ECM_Application_Info, password As String) As ECM_Application
        Dim app As New ECM_Application(info.FileSpec)
        app.Load(info.FileSpec, password)
        Return app
    End Function

    Public Function LoadApplicationInfo(folder As String, fileName As String, password As String) As ECM_Application_Info
        Dim spec As String = IO.Path.Combine(folder, fileName)
        Return ECM_Application.ReadInfo(XElement.Load(spec), spec)
    End Function

    Public Sub SaveApplication(app As ECM_Application, Optional password As String = "", Optional editor As String = "")
        app.Save(app.Info.FileSpec, password, editor)
    End Sub

    ''' <summary>
    ''' Puts the model into the application (replacing the one of the same name) and saves the application; an
    ''' application without a product type takes the one the compiler was set to (File ▸ New sets it).
    ''' </summary>
    Public Sub SaveModel(app As ECM_Application, model As ECM_Model, Optional password As String = "")
        If app.Info.MotorProductType = "" Then app.Info.MotorProductType = CStr(MotorProductType)
        Dim i As Integer = app.Models.FindIndex(Function(m) m Is model OrElse m.MdlName = model.MdlName)
        If i < 0 Then app.Models.Add(model) Else app.Models(i) = model
        app.Save(app.Info.FileSpec, password)
    End Sub

    ''' <summary>
    ''' Reads the info of every application file given (or of the folder's application files) whose product type is
    ''' one of those given and whose name contains the filter; names of files that cannot be read go to the failed list.
    ''' </summary>
    Public Function EnumerateECMApplications(path As String, filter As String, productTypes As IEnumerable(Of UserMemory.ProductTypes),
                                             Optional files As IEnumerable(Of IO.FileInfo) = Nothing, Optional failed As List(Of String) = Nothing) As ECM_Application_Infos
        Dim result As New ECM_Application_Infos
        If files Is Nothing Then
            If Not IO.Directory.Exists(path) Then Return result
            files = New IO.DirectoryInfo(path).GetFiles("*." & ECM_Application.AppFileType)
        End If
        For Each f As IO.FileInfo In files
            Try
                Dim info As ECM_Application_Info = ECM_Application.ReadInfo(XElement.Load(f.FullName), f.FullName)
                If (productTypes Is Nothing OrElse productTypes.Select(Function(t) CStr(t)).Contains(info.MotorProductType)) AndAlso
                   (String.IsNullOrEmpty(filter) OrElse info.AppName.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0) Then result.Add(info)
            Catch ex As Xml.XmlException
                If failed IsNot Nothing Then failed.Add(f.Name)
            End Try
        Next
        Return result
    End Function

    Public Function EnumerateECMX13Applications(path As String, filter As String, includeLegacy As Boolean) As ECM_Application_Infos
        If Not IO.Directory.Exists(path) Then Return New ECM_Application_Infos
        Dim di As New IO.DirectoryInfo(path)
        Dim files As IEnumerable(Of IO.FileInfo) = di.GetFiles("*." & ECM_Application.AppFileType)
        If includeLegacy Then files = files.Concat(di.GetFiles("*." & ECM_Application.AppLegacyFileType))
        Return EnumerateECMApplications(path, filter, Nothing, files)
    End Function

End Class
