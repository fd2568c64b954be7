''' <summary>
''' Finds and reads macro descriptor files. GetMacros makes sure a Macros folder exists under the
''' document path and scans it for .mac13 files. GetInfo parses the first three lines of each file
''' as the version, name and description, and keeps the file path. Files with no version line or no
''' name line are dropped because GetInfo returns Nothing for them. Results are gathered in
''' MacroInfos, a typed list built on CollectionBase, and ToString returns the name, so lists show
''' macros by name.
''' </summary>
Public Class MacroInfo
    Dim _macroName As String
    Dim _macroDescription As String
    Dim _macroFile As String
    Dim _version As String


    Private Const macroFoldername As String = "Macros"

    Public Shared Function GetInfo(ByVal strFile As String) As MacroInfo
        ' A missing path gives Nothing instead of an exception, so callers must check the result.
        If System.IO.File.Exists(strFile) = False Then Return Nothing

        Dim textreader As New System.IO.StreamReader(strFile)
        Dim macroInfo = New MacroInfo()

        ' The line order is fixed. ReadLine returns Nothing past the end of the file, so a
        ' one-line file has no name and is rejected below.
        macroInfo.Version = textreader.ReadLine
        macroInfo.MacroName = textreader.ReadLine
        macroInfo.Description = textreader.ReadLine
        macroInfo.Filename = strFile

        textreader.Close()

        ' Only version and name are required, so a file with no description line is still
        ' accepted.
        If macroInfo.Version Is Nothing Then Return Nothing
        If macroInfo.MacroName Is Nothing Then Return Nothing

        Return macroInfo
    End Function

    Public Shared Function GetMacros() As MacroInfos
        Dim macros = New MacroInfos()
        Dim strPath As String = System.IO.Path.Combine(ECM_Objects.Globals.DocumentPath, macroFoldername)
        Dim dirInfo = New System.IO.DirectoryInfo(strPath)

        'Create the macro folder
        If dirInfo.Exists = False Then dirInfo.Create()
        ' Only files directly in the folder are matched, not files in subfolders.
        For Each file As String In System.IO.Directory.GetFiles(strPath, "*.mac13")
            If MacroInfo.GetInfo(file) IsNot Nothing Then
                macros.Add(MacroInfo.GetInfo(file))
            End If
        Next

        Return macros
    End Function
    Public Property Filename() As String
        Get
            Return _macroFile
        End Get
        Set(ByVal value As String)
            _macroFile = value
        End Set
    End Property

    Public Property MacroName() As String
        Get
            Return _macroName
        End Get
        Set(ByVal value As String)
            _macroName = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _macroDescription
        End Get
        Set(ByVal value As String)
            _macroDescription = value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return _macroName
    End Function
End Class

Public Class MacroInfos
    Inherits System.Collections.CollectionBase

    Public Overloads Sub Add(ByVal item As MacroInfo)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal index As Integer)
        ' Valid indexes run from 0 to Count-1. With three items, 3 and -1 both throw.
        If (index > Count - 1) Or (index < 0) Then
            Throw New ArgumentOutOfRangeException("No item as the specified index.")
        Else
            List.RemoveAt(index)
        End If
    End Sub
    Public Default Property Item(ByVal index As Integer) As MacroInfo
        Get
            Return CType(List(index), MacroInfo)
        End Get
        Set(ByVal Value As MacroInfo)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Hands back the List property, an IList, and not a new array.
    ''' </summary>
    Public Function ToArray()
        Return List
    End Function
End Class
