' Writes the standard and custom help collections to fixed-name XML files and reads them back.
' Saving with a blank folder writes to the document folder. Loading with a blank folder prefers
' the document folder if the file exists there and otherwise falls back to the startup folder. A
' load that fails for any reason returns an empty collection instead of throwing.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports System.IO
Imports ECM_Objects

Namespace ZALVOLOR.Airflow

    Public Class HelpFileManager

        ''' <summary>
        ''' Both file names are combined with whichever folder is chosen, so only the folder changes
        ''' between locations.
        ''' </summary>
        Private Const standardHelpFilename As String = "ECM_UserHelp.dat"
        Private Const customHelpFilename As String = "ECM_CustomHelp.dat"


        Public Sub SaveStandardHelp(ByVal StandardHelp As HelpStandardCollection, ByVal strFilepath As String)


            ' A blank or whitespace-only path means the document folder, which is also where the
            ' loaders look first.
            If Trim(strFilepath) = "" Then strFilepath = Globals.DocumentPath

            Dim fs As StreamWriter = Nothing
            Dim xSer As XmlSerializer

            Try
                ' CreateText overwrites any existing file, so each save replaces the whole
                ' previous content.
                fs = File.CreateText(System.IO.Path.Combine(strFilepath, standardHelpFilename))
                xSer = New XmlSerializer(StandardHelp.GetType)
                xSer.Serialize(fs, StandardHelp)
                fs.Close()
            Catch ex As Exception
                If fs IsNot Nothing Then fs.Close()
                ' Only the message is carried over, so callers see an ApplicationException
                ' whatever the original error type was.
                Throw New ApplicationException(ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Works the same way as SaveStandardHelp, but for the custom collection and its own file
        ''' name.
        ''' </summary>
        Public Sub SaveCustomHelp(ByVal CustomHelp As HelpCustomCollection, ByVal filePath As String)


            If Trim(filePath) = "" Then filePath = Globals.DocumentPath

            Dim fs As StreamWriter = Nothing
            Dim xSer As XmlSerializer

            Try
                fs = File.CreateText(System.IO.Path.Combine(filePath, customHelpFilename))
                xSer = New XmlSerializer(CustomHelp.GetType)
                xSer.Serialize(fs, CustomHelp)
                fs.Close()
            Catch ex As Exception
                If fs IsNot Nothing Then fs.Close()
                Throw New ApplicationException(ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Picks the folder in three steps, where later steps win: the startup folder, then the
        ''' document folder if the file exists there, then filePath if it is not blank. For example,
        ''' with a blank filePath and no file in the document folder, it reads from the startup
        ''' folder.
        ''' </summary>
        Public Function LoadStandardHelp(ByVal filePath As String) As HelpStandardCollection

            Dim oSer As New XmlSerializer(GetType(HelpStandardCollection))
            Try
                'Be sure to use absolute physical path.Might add "Application.StartupPath"
                'Relative to current directory (.\) is deprecated(<=framework 1.1.)
                Dim BinderPath As String = Application.StartupPath
                If System.IO.File.Exists(System.IO.Path.Combine(Globals.DocumentPath, standardHelpFilename)) Then BinderPath = Globals.DocumentPath
                ' A path given (where the standard help is saved) is read first of all.
                If Trim(filePath) <> "" Then BinderPath = filePath

                ' FileMode.Open throws if the file is missing, and that case lands in the Catch
                ' below.
                Using oFile As New System.IO.FileStream(System.IO.Path.Combine(BinderPath, standardHelpFilename), System.IO.FileMode.Open)
                oFile.Position = 0
                Dim oReader As New System.Xml.XmlTextReader(oFile)
                ' Stops the reader from fetching external resources that the XML refers to.
                oReader.XmlResolver = Nothing

                LoadStandardHelp = CType(oSer.Deserialize(oReader), HelpStandardCollection)
                oReader.Close()
                End Using

            Catch ex As Exception

                ' A missing, unreadable or malformed file all end up here, as an empty collection.
                LoadStandardHelp = New HelpStandardCollection

            End Try
        End Function

        ''' <summary>
        ''' Unlike LoadStandardHelp, a non-blank filePath is used as given, and the document-folder
        ''' check runs only when filePath is blank.
        ''' </summary>
        Public Function LoadCustomHelp(ByVal filePath As String) As HelpCustomCollection

            Dim oSer As New XmlSerializer(GetType(HelpCustomCollection))
            Try

                'Be sure to use absolute physical path.Might add "Application.StartupPath"
                'Relative to current directory (.\) is deprecated(<=framework 1.1.)

                If Trim(filePath) = "" Then
                    filePath = Application.StartupPath
                    If System.IO.File.Exists(System.IO.Path.Combine(Globals.DocumentPath, customHelpFilename)) Then filePath = Globals.DocumentPath
                End If


                Using oFile As New System.IO.FileStream(System.IO.Path.Combine(filePath, customHelpFilename), System.IO.FileMode.Open)
                oFile.Position = 0
                Dim oReader As New System.Xml.XmlTextReader(oFile)
                oReader.XmlResolver = Nothing

                LoadCustomHelp = CType(oSer.Deserialize(oReader), HelpCustomCollection)
                oReader.Close()
                End Using

            Catch ex As Exception

                ' Any failure gives an empty collection, so callers always get a usable object.
                LoadCustomHelp = New HelpCustomCollection

            End Try
        End Function

    End Class

End Namespace
