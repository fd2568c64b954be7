' Models editable macros and protocols and stores them as XML files. A Macro holds its command
' list and stamps LastEdited and EditedBy when its name, notes or commands change. MacroCollection
' keeps macros with unique names and gives each a fresh GUID ID. MacroFileManager builds each file
' path from UserFilesPath or ProtocolFilesPath plus a name and extension, writes one file per
' Macro or Group, and rebuilds collections by deserializing every matching file in a folder.
Imports Microsoft.VisualBasic.DateAndTime 'Added to fix errors gained from adding Math reference
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports ECM_Objects
Imports ECM_Objects.UserMemory


Namespace Global.ZALVOLOR.MacroObjects
<Serializable()> Public Class Macro
    Implements ICloneable

    Private _Id As String
    Private _name As String
    Public Enum MacroTypes
        Protocol
        Meta
        UserDefined
    End Enum
    Private _macroType As MacroTypes

    Private _notes As String
    Private _lastEdited As Date
    Private _editedBy As String

    ''' <summary>
    ''' Because the field is declared WithEvents, assigning a new collection through Commands moves
    ''' the DataChanged handler to that collection, so edits to the current list still stamp the
    ''' macro.
    ''' </summary>
    Private WithEvents myCommands As New CommandCollection

    Sub New()
        ' A new macro gets a timestamp right away; EditedBy stays Nothing until an edit is
        ' stamped.
        _lastEdited = Now
    End Sub

    Public Property ID As String
        Get
            Return _Id
        End Get
        Set(ByVal Value As String)
            _Id = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal, so changing Nothing to ""
            ' stamps nothing, while changing "A" to "B" stamps the time and the current Windows
            ' user before the new name is stored.
            If Me._name <> Value Then
                Me.LastEdited = Now
                Me.EditedBy = Environment.UserName
            End If
            _name = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer writes the enum by member name, for example an element MacroType containing
    ''' Meta.
    ''' </summary>
    <XmlElement(ElementName:="MacroType", _
                [Type]:=GetType(MacroTypes))> _
    Public Property MacroType As MacroTypes
        Get
            Return _macroType
        End Get
        Set(value As MacroTypes)
            _macroType = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal Value As String)
            ' Uses the same compare-then-stamp rule as Name: only a real change updates LastEdited
            ' and EditedBy.
            If Value <> _notes Then
                Me.LastEdited = Now
                Me.EditedBy = Environment.UserName
            End If
            _notes = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this property does not stamp anything, so a serializer can restore a stored time
    ''' unchanged.
    ''' </summary>
    Public Property LastEdited() As Date
        Get
            Return _lastEdited
        End Get
        Set(ByVal Value As Date)
            _lastEdited = Value
        End Set
    End Property

    Public Property EditedBy() As String
        Get
            Return _editedBy
        End Get
        Set(ByVal Value As String)
            _editedBy = Value
        End Set
    End Property

    Public Property Commands() As CommandCollection
        Get
            Return myCommands
        End Get
        Set(ByVal Value As CommandCollection)
            myCommands = Value
        End Set
    End Property

    Private m_MotorProductType As String
    Public Property MotorProductType As String
        Get
            Return m_MotorProductType
        End Get
        Set(value As String)
            m_MotorProductType = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _name
    End Function

    ''' <summary>
    ''' Makes a deep copy through a binary serialize and deserialize round trip, so the command list
    ''' is copied too and the ID stays the same. Every object the macro references must be marked
    ''' Serializable, or Serialize throws.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim ms As New MemoryStream
        Dim bf As New BinaryFormatter
        bf.Serialize(ms, Me)
        ' The stream must be rewound, or Deserialize would start reading at the end of the data
        ' just written.
        ms.Seek(0, SeekOrigin.Begin)
        Dim returnVal As Macro = bf.Deserialize(ms)
        ms.Close()
        Return returnVal
    End Function


    ''' <summary>
    ''' Runs whenever the current command collection raises DataChanged, so edits to commands count
    ''' as edits to the macro.
    ''' </summary>
    Public Sub commands_DataChanged() Handles myCommands.DataChanged
        Me.LastEdited() = Now
        Me.EditedBy = Environment.UserName
    End Sub

End Class
''' <summary>
''' A typed list of macros whose names are unique within the collection.
''' </summary>
<Serializable()> Public Class MacroCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Event DataChanged()

    Public Function Add(ByVal oMacro As Macro) As Integer
        ' Every Add replaces the macro's ID with a new GUID string, including an ID read from a
        ' file.
        oMacro.ID = Guid.NewGuid.ToString
        ' A duplicate name throws ApplicationException and leaves the list unchanged. Add raises
        ' no DataChanged event.
        If NameExists(oMacro.Name) Then Throw New ApplicationException("Macro Name already exists in collection.")
        Return (InnerList.Add(oMacro))
    End Function

    Public Sub Remove(ByVal oMacro As Macro)
        InnerList.Remove(oMacro)
        RaiseEvent DataChanged()
    End Sub

    Public Function NameExists(ByVal name As String) As Boolean
        For Each m As Macro In List
            ' A linear scan using VB string equality, so a Nothing name matches "".
            If m.Name = name Then Return True
        Next
        Return False
    End Function

    <XmlElement("Macro")> _
    Public Default Property Item(ByVal index As Integer) As Macro
        Get
            Return CType(InnerList(index), Macro)
        End Get
        Set(ByVal Value As Macro)
            ' The event is raised before the replacement, so a handler reading this index still
            ' sees the old macro.
            RaiseEvent DataChanged()
            InnerList(index) = Value
        End Set
    End Property


End Class
''' <summary>
''' Tool to manage macro file IO
''' </summary>
''' <remarks></remarks>
Public Class MacroFileManager
    ''' <summary>
    ''' Both folder paths end with a backslash once set, so file names are appended to them
    ''' directly.
    ''' </summary>
    Private _userFilesPath As String
    Private _protocolFilesPath As String
    ''' <summary>
    ''' The root path for user files
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserFilesPath() As String
        Get
            Return _userFilesPath
        End Get
        Set(ByVal value As String)
            _userFilesPath = value
            'check the last char and add a slash if not there
            If _userFilesPath.Substring(_userFilesPath.Length - 1, 1) <> "\" Then
                _userFilesPath &= "\"
            End If
        End Set
    End Property

    Public Property ProtocolFilesPath() As String
        Get
            Return _protocolFilesPath
        End Get
        Set(ByVal value As String)
            _protocolFilesPath = value
            'check the last char and add a slash if not there
            If _protocolFilesPath.Substring(_protocolFilesPath.Length - 1, 1) <> "\" Then
                _protocolFilesPath &= "\"
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetMacros and GetGroups repeat these extensions as literal search patterns, so a change here
    ''' must also be made there.
    ''' </summary>
    Public Const MacroExtension = ".ECM_Macro"
    Public Const ProtocolExtension = ".ECM_Protocol"
    Public Const GroupExtension = ".ECM_Group"
    ''' <summary>
    ''' Default has the value of MacroExtension (0) and tfpf the value of ProtocolExtension (1), so
    ''' each alias selects the same case in SaveMacro.
    ''' </summary>
    Public Enum ExtensionOptions
        MacroExtension
        ProtocolExtension
        GroupExtension
        [Default] = MacroExtension
        tfpf = ProtocolExtension
    End Enum
    ''' <summary>
    ''' User, AllMacros and All equal Macro (0), and ProgramMotor and International equal Protocol
    ''' (1). GetMacros handles only these two values.
    ''' </summary>
    Public Enum MacroTypeOptions
        Macro
        Protocol
        User = Macro
        AllMacros = Macro
        All = Macro
        ProgramMotor = Protocol
        International = Protocol
    End Enum

    ''' <summary>
    ''' Returns False when no file with that name exists in UserFilesPath, and True after deleting
    ''' it.
    ''' </summary>
    Public Function DeleteGroupFile(GroupName As String) As Boolean
        Dim fInfo As New FileInfo(UserFilesPath & GroupName & GroupExtension)
        If fInfo.Exists Then
            fInfo.Delete()
            Return True
        End If
        Return False
    End Function

    Public Function DeleteMacroFile(MacroName As String) As Boolean
        Dim fInfo As New FileInfo(UserFilesPath & MacroName & MacroExtension)
        If fInfo.Exists Then
            fInfo.Delete()
            Return True
        End If
        Return False
    End Function

    Public Sub SaveGroups(ByVal grpcol As GroupCollection)
        For Each grp As Group In grpcol
            SaveGroup(grp)
        Next
    End Sub
    Public Sub SaveGroup(ByVal grp As Group)
        Try
            ' File.CreateText creates the file or overwrites it. The Using block closes the writer
            ' even when serialization throws, and the Catch rethrows the original exception.
            Using myWriter As StreamWriter = File.CreateText(IIf(Right(UserFilesPath, 1) = "\", UserFilesPath & grp.Name & GroupExtension, UserFilesPath & "\" & grp.Name & GroupExtension))
            Dim serializer As New XmlSerializer(grp.GetType)
            serializer.Serialize(myWriter, grp)
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub SaveMacros(ByVal mcol As MacroCollection, ExtensionOption As MacroFileManager.ExtensionOptions)
        For Each mc As Macro In mcol
            SaveMacro(mc, ExtensionOption)
        Next
    End Sub

    Public Sub SaveMacro(ByVal mc As Macro, ExtensionOption As MacroFileManager.ExtensionOptions)
        Dim appPath As String = Nothing
        Dim extPath As String = Nothing
        ' Only the macro and protocol options set a folder and an extension.
        Select Case ExtensionOption
            Case MacroFileManager.ExtensionOptions.MacroExtension
                extPath = MacroExtension
                appPath = UserFilesPath
            Case MacroFileManager.ExtensionOptions.ProtocolExtension
                extPath = ProtocolExtension
                appPath = ProtocolFilesPath
        End Select

        ' The macro name becomes the file name, so saving overwrites any file that holds a macro
        ' of the same name.
        Using myWriter As StreamWriter = File.CreateText(IIf(Right(appPath, 1) = "\", appPath & mc.Name & extPath, appPath & "\" & mc.Name & extPath))
        Dim serializer As New XmlSerializer(mc.GetType)
        serializer.Serialize(myWriter, mc)
        End Using
    End Sub


    Public Function GetGroups() As GroupCollection
        Dim oInfo As New DirectoryInfo(UserFilesPath)
        ' Every .ECM_Group file in UserFilesPath is deserialized in turn, so one file with bad
        ' content throws and stops the whole load.
        Dim folders As Array = oInfo.GetFiles("*.ECM_Group")
        Dim mcol As New GroupCollection
        For Each f As FileInfo In folders
            mcol.Add(DeserializeGroup(UserFilesPath & f.Name))
        Next
        Return mcol
    End Function
    ''' <summary>
    ''' Returns a collection of all available macros or protocols
    ''' </summary>
    ''' <param name="MacroType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMacros(ByVal MacroType As MacroFileManager.MacroTypeOptions, Optional MotorProductType As UserMemory.ProductTypes = UserMemory.ProductTypes.Null) As MacroCollection
        Dim appPath As String = Nothing
        Dim fileExt As Array = Nothing


        ' The first Select picks the folder and the second picks the search pattern. Both rely on
        ' MacroType being Macro (0) or Protocol (1).
        Select Case MacroType
            Case MacroFileManager.MacroTypeOptions.Macro
                appPath = UserFilesPath
            Case MacroFileManager.MacroTypeOptions.Protocol
                appPath = ProtocolFilesPath
        End Select
        Dim oInfo As New DirectoryInfo(appPath)
        Select Case MacroType
            Case MacroFileManager.MacroTypeOptions.Macro
                fileExt = oInfo.GetFiles("*.ECM_Macro")
            Case MacroFileManager.MacroTypeOptions.Protocol
                fileExt = oInfo.GetFiles("*.ECM_Protocol")
        End Select


        Dim mcol As New MacroCollection
        For Each f As FileInfo In fileExt
            Dim oMacro As Macro = DeserializeMacro(appPath & f.Name)
            If MacroType = MacroFileManager.MacroTypeOptions.Protocol Then
                'add the protocol version to each command
                For Each cmd As Command In oMacro.Commands
                    ' The protocol version is the file name up to its first dot, so
                    ' "V2.ECM_Protocol" gives "V2" and "1.4.ECM_Protocol" gives "1".
                    cmd.ProtocolVersion = f.Name.Substring(0, f.Name.IndexOf("."))
                Next
            End If
            ' Keeps a macro whose MotorProductType is Nothing or empty, or equal to the argument.
            ' Add then gives it a new ID and throws if another file already held the same name.
            If oMacro.MotorProductType = Nothing OrElse oMacro.MotorProductType = MotorProductType Then mcol.Add(oMacro)
        Next
        Return mcol
    End Function
    ''' <summary>
    ''' Gets a single macro by name
    ''' </summary>
    ''' <param name="fname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMacro(ByVal fname As String) As Macro
        ' fname must be a full file path, not a macro name.
        Return DeserializeMacro(fname)
    End Function

    Private Function DeserializeMacro(ByVal fname As String) As Macro
        Dim x As New XmlSerializer(GetType(Macro))
        ' FileShare.Read lets other readers open the file at the same time, and Using closes the
        ' stream after the Return.
        Using fs As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.Read)
        fs.Position = 0
        Dim xtr As New XmlTextReader(fs)
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        xtr.XmlResolver = Nothing
        Dim myMacro As Macro = CType(x.Deserialize(xtr), Macro)
        xtr.Close()
        Return myMacro
        End Using
    End Function

    Public Function GetGroup(ByVal fname As String) As Group
        Return DeserializeGroup(fname)
    End Function
    Private Function DeserializeGroup(ByVal fname As String) As Group
        ' Follows the same read-only, resolver-free pattern as DeserializeMacro, but for Group.
        Dim x As New XmlSerializer(GetType(Group))
        Using fs As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.Read)
        fs.Position = 0
        Dim xtr As New XmlTextReader(fs)
        xtr.XmlResolver = Nothing
        Dim mygroup As Group = CType(x.Deserialize(xtr), Group)
        xtr.Close()
        Return mygroup
        End Using
    End Function


End Class
''' <summary>
''' A plain typed list of NamedValue items; unlike MacroCollection it raises no events and does no
''' duplicate checks.
''' </summary>
<Serializable()> Public Class NamedValueCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.New()

    End Sub

    Public Function Add(ByVal oArgument As NamedValue) As Integer

        Return (InnerList.Add(oArgument))

    End Function

    Public Sub Remove(ByVal oArgument As NamedValue)
        InnerList.Remove(oArgument)
    End Sub

    Public Default Property Item(ByVal index As Integer) As NamedValue
        Get
            Return (CType(InnerList.Item(index), NamedValue))
        End Get
        Set(ByVal Value As NamedValue)
            InnerList.Item(index) = Value

        End Set
    End Property


End Class
End Namespace
