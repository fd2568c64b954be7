' Models a device command that turns byte definitions, arguments and formulas into a fixed-length
' byte message and into display text. CmdToByteArray sizes the buffer from Length, may collect
' prompted argument values into expressionArgs, fills each defined byte in collection order and
' computes checksums from bytes already written. UnfriendlyString and ToString call it, so showing
' a command can open the prompt dialog and, in Receive mode, rewrite argument values. Overflow
' errors pass through unchanged so ToString can mark them, while other failures become
' ApplicationException. Clone deep-copies through binary serialization.
Imports ECM_Toolbox_Exception_Lib
Imports EcmMath.Math.Expressions

Namespace Global.ZALVOLOR.MacroObjects


    ' <summary>
    '	Command Root Node to be serialized to XML
    ' </summary>
    ' <remarks>
    ' </remarks>
    <Serializable()> _
        Public Class Command
        Implements ICloneable

#Region "COMMAND Properites"

        Private _name As String


        Private _protocolVersion As String


        ''' <summary>
        ''' Left unset, this holds the first enum member, Protocol, so a new command is a protocol
        ''' command until assigned.
        ''' </summary>
        Private _commandType As CommandTypes

        ''' <summary>
        ''' Left unset, this holds Send, so a new command may prompt for arguments when PromptArgs
        ''' is set.
        ''' </summary>
        Private _commandMode As CommandModes


        ''' <summary>
        ''' Each definition places one byte at its Position; CmdToByteArray processes them in
        ''' collection order, which matters for checksum bytes.
        ''' </summary>
        Private _byteDefinitions As ByteDefinitionCollection

        ''' <summary>
        ''' Sets the size of the array built by CmdToByteArray and the range of the loops in
        ''' UnfriendlyString; a definition Position at or past it makes CmdToByteArray fail with an
        ''' ApplicationException, and the default 0 gives an empty message.
        ''' </summary>
        Private _length As Integer

        Private _arguments As ArgumentCollection
        Private _commandResponses As CommandResponseCollection

        Private _sendat As Double


        ''' <summary>
        ''' Read by ToString to choose between the bare name and the friendly text followed by the
        ''' byte list.
        ''' </summary>
        Private _showUnfriendly As Boolean = False

        ''' <summary>
        ''' Chooses decimal output instead of two-digit hex in UnfriendlyString.
        ''' </summary>
        Private _showUnfAsDec As Boolean = False

        Private _helpText As String

        ''' <summary>
        ''' When True and the command is not in Receive mode, CmdToByteArray asks for argument
        ''' values in a dialog before building bytes.
        ''' </summary>
        Private _promptArgs As Boolean = False
#End Region

        ''' <summary>
        ''' All three collections start empty rather than Nothing, so ArgumentCount and the loops
        ''' over them work on a fresh instance.
        ''' </summary>
        Public Sub New()
            _arguments = New ArgumentCollection
            _byteDefinitions = New ByteDefinitionCollection
            _commandResponses = New CommandResponseCollection
            _sendat = 0
        End Sub

#Region " Public Properites"
        ''' <summary>
        ''' Command Name.
        ''' </summary>
        ''' <remarks>
        ''' Name is the text that is displayed in GUI
        ''' </remarks>
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set(ByVal value As String)

                Me._name = value
            End Set
        End Property


        ''' <summary>
        ''' Protocol version property 
        ''' </summary>
        ''' <remarks>
        ''' It is used to define version name of the protocol. For example ECM_Tune.
        ''' </remarks>
        Public Property ProtocolVersion() As String
            Get
                Return Me._protocolVersion
            End Get
            Set(ByVal Value As String)
                Me._protocolVersion = Value
            End Set
        End Property


        <System.Xml.Serialization.XmlElement(ElementName:="CommandType", Type:=GetType(CommandTypes))> _
        Public Property CommandType() As CommandTypes
            Get
                Return Me._commandType
            End Get
            Set(ByVal Value As CommandTypes)
                Me._commandType = Value
            End Set
        End Property


        ''' <summary>
        ''' The XML element is named CommandModes, not after the property, so saved files must use
        ''' that name.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(ElementName:="CommandModes", Type:=GetType(CommandModes))> _
        Public Property CommandMode() As CommandModes
            Get
                Return Me._commandMode
            End Get
            Set(ByVal Value As CommandModes)
                Me._commandMode = Value
            End Set
        End Property


        Public ReadOnly Property ArgumentCount() As Integer
            Get
                Return Me._arguments.Count
            End Get
        End Property


        Public Property Arguments() As ArgumentCollection
            Get
                Return Me._arguments
            End Get
            Set(ByVal Value As ArgumentCollection)
                Me._arguments = Value
            End Set
        End Property

        ''' <summary>
        ''' The XML element takes the property name as written, like ByteDefinintions below, so
        ''' renaming either property changes the saved format.
        ''' </summary>
        Public Property CommandReponses() As CommandResponseCollection
            Get
                Return Me._commandResponses
            End Get
            Set(ByVal Value As CommandResponseCollection)
                Me._commandResponses = Value
            End Set
        End Property

        Public Property ByteDefinintions() As ByteDefinitionCollection
            Get
                Return Me._byteDefinitions
            End Get
            Set(ByVal Value As ByteDefinitionCollection)
                Me._byteDefinitions = Value
            End Set
        End Property


        Public Property Length() As Integer
            Get
                Return Me._length
            End Get
            Set(ByVal Value As Integer)
                Me._length = Value
            End Set
        End Property


        Public ReadOnly Property IsFullyQualified() As Boolean
            Get
                ' No arguments counts as fully qualified; otherwise every argument needs a Value
                ' that is not Nothing and does not convert to an empty string.
                If Me._arguments.Count = 0 Then
                    Return True
                End If
                Dim aArg As Argument
                For Each aArg In Me._arguments
                    If aArg.Value Is Nothing Then
                        Return False
                    ElseIf aArg.Value.ToString = "" Then
                        Return False
                    End If
                Next
                Return True
            End Get
        End Property


        ''' <summary>Seconds the motor controller waits after the previous command before sending this one; not saved.</summary>
        <System.Xml.Serialization.XmlIgnore()> Public Property DelayAfterSend As Double

        ''' <summary>
        ''' Property for time when a message should be send 
        ''' </summary>
        ''' <remarks>
        ''' If CommandMode for the class is set to Receive then SendAt value is used to
        ''' define duration for receiving command. If all data is not received in the 
        ''' interval then we can assume something went wrong.
        ''' </remarks>
        Public Property SendAt() As Double
            Get
                Return Me._sendat
            End Get
            Set(ByVal Value As Double)
                Me._sendat = Value
            End Set
        End Property

        Public Property AlwaysShowUnfriendly() As Boolean
            Get
                Return Me._showUnfriendly
            End Get
            Set(ByVal Value As Boolean)
                Me._showUnfriendly = Value
            End Set
        End Property

        Public Property ShowUnfriendlyAsDecimal() As Boolean
            Get
                Return Me._showUnfAsDec
            End Get
            Set(ByVal Value As Boolean)
                Me._showUnfAsDec = Value
            End Set
        End Property

        Public Property HelpText() As String
            Get
                Return Me._helpText
            End Get
            Set(ByVal Value As String)
                Me._helpText = Value
            End Set
        End Property

        Public Property PromptArgs() As Boolean
            Get
                Return Me._promptArgs
            End Get
            Set(ByVal Value As Boolean)
                Me._promptArgs = Value
            End Set
        End Property

#End Region


#Region " Private Properies"
        ''' <summary>
        ''' Joins argument values with commas, optionally wrapped in parentheses; for example values
        ''' 5 and 10 give "(5,10)". With no arguments it returns an empty string without
        ''' parentheses. Friendly False uses each argument's GetUnfriendlyValue instead.
        ''' </summary>
        Private Function GetArgValues(ByVal showParen As Boolean, Optional ByVal Friendly As Boolean = True) As String

            Dim strReturn As String = String.Empty
            Dim iArgCount As Integer = Arguments.Count
            Dim c As Integer = 0
            Dim arg As Argument

            If iArgCount > 0 Then
                If showParen = True Then
                    strReturn = "("
                End If
                For Each arg In Arguments
                    ' c counts the items already written, so this branch is the last argument and
                    ' gets no trailing comma.
                    If c + 1 >= iArgCount Then
                        If Friendly Then
                            strReturn += arg.Value
                        Else
                            strReturn += arg.GetUnfriendlyValue
                        End If
                    Else
                        If Friendly Then
                            strReturn += arg.Value & ","
                        Else    'Unfriendly
                            strReturn += arg.GetUnfriendlyValue & ","
                        End If
                    End If
                    c += 1
                Next

                If showParen = True Then
                    strReturn += ")"
                End If

            End If
            Return strReturn

        End Function
#End Region

#Region " Public Functions"
        ''' <summary>
        ''' Removes the expression prompts from the command
        ''' </summary>
        Public Sub RemoveExpressionPrompts()
            ' Afterwards CmdToByteArray takes Argument and Formula bytes from the stored argument
            ' values again, unless PromptArgs refills the list.
            expressionArgs.Clear()
        End Sub


        ''' <summary>
        ''' Holds prompted values between calls: CmdToByteArray fills it only when prompting but
        ''' reads it whenever it is non-empty, so earlier prompted values keep overriding argument
        ''' values until RemoveExpressionPrompts clears it. As a field it is also copied by Clone.
        ''' </summary>
        Private expressionArgs As New NamedValueCollection
        ''' <summary>
        ''' Converts the command to a byte array representing the command
        ''' </summary>
        ''' <returns></returns>
        Public Function CmdToByteArray() As Byte()

            Dim ctool As New ExpressionEngine
            ' Length - 1 is the upper bound, so the array has exactly Length bytes, all starting
            ' at 0; a byte no definition writes stays 0.
            Dim retAry(Length - 1) As Byte
            Dim hTable As New Hashtable
            Dim iChecksumStartPos As Integer
            Try
                ' Receive-mode commands never prompt; their argument values come from formulas
                ' over received bytes at the end of this method.
                If CommandMode <> Command.CommandModes.Receive Then
                    If PromptArgs = True And Arguments.Count > 0 Then
                        Dim poForm As New Controls_Configuration.frmPromptValues
                        Dim aArgument As Argument
                        ' Cleared and rebuilt with one name-only entry per argument on each
                        ' prompt, so the dialog sees the current argument list.
                        expressionArgs.Clear()
                        For Each aArgument In Arguments
                            Dim aArg As New NamedValue
                            aArg.Name = aArgument.Name
                            expressionArgs.Add(aArg)
                        Next
                        poForm.Args = expressionArgs
                        poForm.ShowDialog()
                        poForm.Close()
                        poForm.Dispose()
                    End If
                End If
                iChecksumStartPos = -1
                ' Checksum cases read bytes already placed in the array, so checksum definitions
                ' must come after the bytes they cover in this collection.
                For Each bDef As ByteDefinition In Me.ByteDefinintions 'Define bytes of message
                    Select Case bDef.ByteType
                        Case ByteDefinition.ByteTypes.Constant
                            If Trim(bDef.Value) = "" Then
                                retAry(bDef.Position) = 0
                            Else
                                ' Byte.Parse reads a decimal number; text outside 0 to 255 throws
                                ' OverflowException, which reaches the caller unchanged, while
                                ' non-numeric text becomes an ApplicationException.
                                retAry(bDef.Position) = Byte.Parse(bDef.Value)
                            End If
                        Case ByteDefinition.ByteTypes.Argument
                            'Loop through defined arguments
                            For Each cArg As Argument In Me.Arguments
                                'if argument is defined set it.
                                If UCase(bDef.Value) = UCase(cArg.Name) Then
                                    ' Prompted values take precedence over the arguments' stored
                                    ' values whenever the list is non-empty.
                                    If expressionArgs.Count > 0 Then
                                        For Each ab As NamedValue In expressionArgs
                                            If ab.Name = cArg.Name Then
                                                retAry(bDef.Position) = Convert.ToByte(ab.Value)
                                                Exit For
                                            End If
                                        Next
                                    Else

                                        retAry(bDef.Position) = Byte.Parse(cArg.Value)
                                        Exit For
                                    End If
                                End If
                            Next 'foreach
                        Case ByteDefinition.ByteTypes.Formula
                            ' The formula's variables are the prompted values if any exist,
                            ' otherwise the argument values, keyed by argument name; Hashtable.Add
                            ' throws on a duplicate name.
                            If expressionArgs.Count > 0 Then
                                For Each aArg As NamedValue In expressionArgs
                                    hTable.Add(aArg.Name, aArg.Value)
                                Next
                            Else
                                For Each aArg As Argument In Arguments
                                    hTable.Add(aArg.Name, aArg.Value)
                                Next
                            End If

                            If Trim(bDef.Value) = "" Then
                                ' A blank formula evaluates to 0 rather than being skipped, and a
                                ' result outside 0 to 255 throws OverflowException from
                                ' Convert.ToByte.
                                retAry(bDef.Position) = Convert.ToByte(ctool.Evaluate("0", hTable))
                            Else
                                retAry(bDef.Position) = Convert.ToByte(ctool.Evaluate(bDef.Value, hTable))
                            End If
                            ' Cleared after each formula so the next Formula definition and the
                            ' Receive-mode step start with an empty table.
                            hTable.Clear()
                        Case ByteDefinition.ByteTypes.Ignore
                            If Trim(bDef.Value) = "" Then
                                retAry(bDef.Position) = 0
                            Else
                                retAry(bDef.Position) = Byte.Parse(bDef.Value)
                            End If
                        Case ByteDefinition.ByteTypes.ReceiveValue
                            If Trim(bDef.Value) = "" Then
                                retAry(bDef.Position) = 0
                            Else
                                retAry(bDef.Position) = Byte.Parse(bDef.Value)
                            End If
                        Case ByteDefinition.ByteTypes.CheckSumV1Low

                            ' The first checksum definition reached fixes the end index for all
                            ' later ones: sums cover bytes 0 through its position minus 1,
                            ' inclusive. Example: bytes 1,2,3,250 at positions 0 to 3 with V1Low
                            ' at 4 and V1High at 5 both sum positions 0 to 3, giving 256, so the
                            ' low byte is 0 and the high byte is 1; the high byte does not include
                            ' the low byte.
                            If iChecksumStartPos < 0 Then
                                iChecksumStartPos = bDef.Position - 1
                            End If
                            retAry(bDef.Position) = ChecksumV1Low(retAry, iChecksumStartPos)
                        Case ByteDefinition.ByteTypes.CheckSumV1High
                            If iChecksumStartPos < 0 Then
                                iChecksumStartPos = bDef.Position - 1
                            End If
                            retAry(bDef.Position) = ChecksumV1High(retAry, iChecksumStartPos)

                        Case ByteDefinition.ByteTypes.CheckSumFletcherLow
                            ' Uses the same shared end index as the V1 cases, so a Fletcher pair
                            ' covers one range and neither byte includes the other.
                            If iChecksumStartPos < 0 Then
                                iChecksumStartPos = bDef.Position - 1
                            End If
                            retAry(bDef.Position) = ChecksumFletcherLow(retAry, iChecksumStartPos)
                        Case ByteDefinition.ByteTypes.CheckSumFletcherHigh
                            If iChecksumStartPos < 0 Then
                                iChecksumStartPos = bDef.Position - 1
                            End If
                            retAry(bDef.Position) = ChecksumFletcherHigh(retAry, iChecksumStartPos)
                    End Select
                Next 'bDef
                ' In Receive mode each ReceiveValue definition becomes a variable named Byte plus
                ' its position, such as Byte3, holding its definition value or 0 when blank. Each
                ' argument with a non-blank Formula then gets its Value replaced by the result,
                ' which changes this command's own arguments, not the clone.
                If CommandMode = Command.CommandModes.Receive Then 'Fill HashTable
                    Dim oTmp As New Command
                    oTmp = CType(Clone(), Command)
                    For Each ab As ByteDefinition In oTmp.ByteDefinintions
                        If ab.ByteType = ByteDefinition.ByteTypes.ReceiveValue Then
                            hTable.Add("Byte" & ab.Position, IIf(Trim(ab.Value) = "", 0, ab.Value))
                        End If
                    Next

                    For Each aArg As Argument In Arguments
                        If Trim(aArg.Formula) <> "" Then
                            aArg.Value = ctool.Evaluate(aArg.Formula, hTable).ToString
                        End If
                    Next
                    hTable.Clear()
                End If

                Return retAry

            Catch eOver As OverflowException
                'We are expecting an overflow exceprtion when hex values
                Throw eOver
            Catch e As Exception
                ' Any other failure, such as a bad position or non-numeric text, is rewrapped with
                ' only its message; OverflowException is rethrown above so ToString can recognise
                ' it.
                Throw New ApplicationException(e.Message)
            End Try

        End Function


        ''' <summary>
        ''' Meta commands have no byte form and give an empty string. Otherwise the built message is
        ''' listed byte by byte, so bytes 10 and 255 give "10,255" in decimal or "0A,FF" in hex.
        ''' Building the bytes may open the prompt dialog and, in Receive mode, update argument
        ''' values.
        ''' </summary>
        Public Function UnfriendlyString() As String

            Dim strReturn As String = ""
            If CommandType = CommandTypes.Meta Then
                Return ""
            Else
                Try
                    Dim ab() As Byte = CmdToByteArray()
                    If _showUnfAsDec Then
                        For c As Integer = 0 To Length - 1
                            If c = Length - 1 Then
                                strReturn += ab(c).ToString
                            Else
                                strReturn += ab(c).ToString & ","
                            End If
                        Next
                    Else
                        For c As Integer = 0 To Length - 1
                            If c = Length - 1 Then
                                strReturn += ab(c).ToString("X2")
                            Else
                                strReturn += ab(c).ToString("X2") & ","
                            End If
                        Next
                    End If
                    Return strReturn

                Catch eOver As OverflowException
                    'We are expecting an overflow exceprtion when hex values
                    Throw eOver
                Catch e As Exception
                    Throw New ApplicationException(e.Message)
                End Try
            End If
        End Function

        ''' <summary>
        ''' Name followed by the parenthesised argument values, such as SetSpeed(5,10); with no
        ''' arguments it is just the name.
        ''' </summary>
        Public Function FriendlyString() As String
            Return Me.Name & Me.GetArgValues(True, True)
        End Function

#End Region

#Region " Overrides"
        ''' <summary>
        ''' Command to String overrides method to 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String

            ' With AlwaysShowUnfriendly off only the name is returned and no bytes are built; when
            ' on, non-Meta commands append the byte list after a comma, such as
            ' SetSpeed(5,10),0A,FF. An overflow while building bytes becomes a marker string
            ' instead of an exception.
            Try

                If Me._showUnfriendly Then
                    If CommandType = CommandTypes.Meta Then
                        Return FriendlyString()
                    Else
                        Return FriendlyString() & "," & UnfriendlyString()
                    End If
                Else
                    Return Name
                End If

            Catch eOver As OverflowException
                'We are expecting an overflow exceprtion when hex values
                Return FriendlyString() & "  -  ~~ERROR~~"
            Catch e As Exception
                Throw New ApplicationException(e.Message)
            End Try
        End Function
#End Region


#Region " Array To Byte Functions"
        ''' <summary>
        ''' Returns CheckSumV1Low 
        ''' </summary>
        ''' <param name="message"></param>
        ''' <param name="sz">Size of message array</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ChecksumV1Low(ByVal message() As Byte, ByVal sz As Integer) As Byte

            ' Plain sum of bytes 0 through sz inclusive, so sz is the last index, not a count; the
            ' low byte is the sum modulo 256.
            Dim xsum As Integer = 0

            For lp As Integer = 0 To sz
                xsum += message(lp)
            Next
            Return Convert.ToByte(xsum Mod 256)

        End Function

        ''' <summary>
        ''' Returns Checksum HighByte V1 
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ChecksumV1High(ByVal message() As Byte, ByVal sz As Integer) As Byte

            ' Same sum as ChecksumV1Low; the high byte is the sum integer-divided by 256, and
            ' Convert.ToByte throws OverflowException once the sum reaches 65536.
            Dim xsum As Integer = 0

            For lp As Integer = 0 To sz
                xsum += message(lp)
            Next
            Return Convert.ToByte(xsum \ 256)

        End Function


        ''' <summary>
        ''' Checksum Low Byte fletcher's checksum 
        ''' </summary>
        ''' <param name="message"></param>
        ''' <param name="sz"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ChecksumFletcherLow(ByVal message() As Byte, ByVal sz As Integer) As Byte
            ' Running sums modulo 255 over bytes 0 through sz inclusive; the result is 255 minus
            ' (x + y) modulo 255, so it ranges from 1 to 255. Example: bytes 1,2 give x 3, y 4 and
            ' a low byte of 248.
            Dim xsum As Integer = 0
            Dim ysum As Integer = 0
            For lp As Integer = 0 To sz
                xsum += message(lp)
                xsum = xsum Mod 255
                ysum += xsum
                ysum = ysum Mod 255
            Next
            Return Convert.ToByte(255 - (((xsum + ysum) Mod 255)))
        End Function

        ''' <summary>
        ''' checksum high byte
        ''' </summary>
        ''' <param name="message"></param>
        ''' <param name="sz"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ChecksumFletcherHigh(ByVal message() As Byte, ByVal sz As Integer) As Byte
            ' Repeats the sums of ChecksumFletcherLow and derives the same low value as C0, then
            ' returns 255 minus (x + C0) modulo 255. Example: bytes 1,2 give x 3, C0 248 and a
            ' high byte of 255 - 251 = 4.
            Dim xsum As Integer = 0
            Dim ysum As Integer = 0

            For lp As Integer = 0 To sz
                xsum += message(lp)
                xsum = xsum Mod 255
                ysum += xsum
                ysum = ysum Mod 255
            Next
            Dim C0 As Integer = 255 - (((xsum + ysum) Mod 255))
            Return Convert.ToByte(255 - (((xsum + C0) Mod 255)))
        End Function
#End Region


#Region " ICloneable Members"

        Public Function Clone() As Object Implements System.ICloneable.Clone

            ' Deep copy through BinaryFormatter: every field, including the collections, prompted
            ' values and the DelayAfterSend backing value, is duplicated, so every referenced
            ' object must be marked Serializable or serialization throws.
            Dim stream As New System.IO.MemoryStream()
            Dim serialization_formatter As _
                New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

            serialization_formatter.Serialize(stream, Me)
            stream.Seek(0, System.IO.SeekOrigin.Begin)


            Dim myobject As Command = CType(serialization_formatter.Deserialize(stream), Command)
            stream.Close()
            Return myobject

        End Function

#End Region

        ''' <summary>
        ''' Send is the default for unassigned commands; Receive is the only mode this class tests
        ''' for, changing prompting and argument evaluation in CmdToByteArray.
        ''' </summary>
        Public Enum CommandModes
            Send
            Receive
            Generic
            FactoryMode
        End Enum

        ''' <summary>
        ''' Meta is the only type this class tests for; it suppresses byte output in
        ''' UnfriendlyString and ToString.
        ''' </summary>
        Public Enum CommandTypes
            Protocol
            Meta
            SingleCommand
            InternationalControlCommandSystem
            Receive
            ''' <summary>
            ''' Normal shares Protocol's underlying value, so the two cannot be told apart at run
            ''' time.
            ''' </summary>
            <System.Xml.Serialization.XmlIgnore()> Normal = Protocol
        End Enum
    End Class


End Namespace
