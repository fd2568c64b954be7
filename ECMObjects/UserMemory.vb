''' <summary>
''' A memory image read from or written to a motor, with typed accessors. Every setting is a parameter of the
''' memory map (EEMap) of the image's class and is read and written in the image bytes.
''' </summary>
Public MustInherit Class MemoryImage

    ''' <summary>
    ''' Image bytes that every accessor reads and writes directly. An offset outside the array
    ''' raises IndexOutOfRangeException instead of growing it.
    ''' </summary>
    Protected m_EE() As Byte
    Private ReadOnly m_Map As EEMap
    ''' <summary>
    ''' Names of the overridden parameters. The set ignores case, so "Speed" and "SPEED" count as
    ''' the same parameter.
    ''' </summary>
    Private ReadOnly m_Overrides As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Protected Sub New()
        ' The map is looked up by the runtime type, so each derived class gets its own layout and
        ' size. The map must exist before the array below can be sized.
        m_Map = Global.ECM_Objects.EEMap.ForType(Me.GetType())
        ' ReDim to Size - 1 gives exactly Size bytes, all starting at zero.
        ReDim m_EE(m_Map.Size - 1)
    End Sub

    Public ReadOnly Property EEMap As EEMap
        Get
            Return m_Map
        End Get
    End Property

    ''' <summary>The raw image.</summary>
    Public Property vEE As Byte()
        Get
            ' Returns the live array rather than a copy, so a caller that writes into it changes
            ' the image.
            Return m_EE
        End Get
        Set(value As Byte())
            ' Copies only as many bytes as both arrays hold. For example, an 80-byte value on a
            ' 100-byte image replaces the first 80 bytes and keeps the last 20, while a longer
            ' value is cut off at the image length.
            Array.Copy(value, m_EE, Math.Min(value.Length, m_EE.Length))
        End Set
    End Property

    Public ReadOnly Property UserMemoryBytesToReadWrite As Integer
        Get
            Return m_EE.Length
        End Get
    End Property

    Public Overridable ReadOnly Property MemoryMapType As Integer
        Get
            Return m_Map.MapType
        End Get
    End Property

    ''' <summary>Offset of an address given as a number or as a parameter name.</summary>
    Private Function OffsetOf(address As Object) As Integer
        ' Only a non-numeric string is treated as a parameter name and resolved to its first
        ' element (index 0). A number, or a numeric string such as "12", is taken as the raw
        ' offset 12.
        If TypeOf address Is String AndAlso Not IsNumeric(address) Then Return m_Map.OffsetOf(CStr(address), 0)
        Return CInt(address)
    End Function

    Public Property ByteValueAt(address As Object) As Byte
        Get
            Return m_EE(OffsetOf(address))
        End Get
        Set(value As Byte)
            m_EE(OffsetOf(address)) = value
        End Set
    End Property

    Private Function ReadWord(i As Integer) As Integer
        ' Reads big-endian, high byte first. For example, bytes &H12, &H34 read as &H1234 = 4660,
        ' always in the 0-65535 range.
        Return CInt(m_EE(i)) << 8 Or m_EE(i + 1)
    End Function

    Private Sub WriteWord(i As Integer, value As Integer)
        m_EE(i) = CByte((value >> 8) And &HFF)
        m_EE(i + 1) = CByte(value And &HFF)
    End Sub

    ''' <summary>Big-endian 16-bit word, as the motor stores it.</summary>
    Public Property WordValueAt(address As Object) As Integer
        Get
            Return ReadWord(OffsetOf(address))
        End Get
        Set(value As Integer)
            ' The mask keeps the low 16 bits, so -2 is stored as &HFFFE and 70000 wraps to 4464.
            WriteWord(OffsetOf(address), value And &HFFFF)
        End Set
    End Property

    ''' <summary>Big-endian 32-bit word.</summary>
    Public Property LongWordValueAt(address As Object) As Long
        Get
            Dim i As Integer = OffsetOf(address)
            ' Joins two big-endian words, high word first. For example, words &H0001 and &H0002
            ' give &H00010002 = 65538.
            Return CLng(ReadWord(i)) << 16 Or ReadWord(i + 2)
        End Get
        Set(value As Long)
            Dim i As Integer = OffsetOf(address)
            WriteWord(i, CInt((value >> 16) And &HFFFF))
            WriteWord(i + 2, CInt(value And &HFFFF))
        End Set
    End Property

    Public ReadOnly Property BitValueAt(address As Object) As Boolean
        Get
            ' Any non-zero byte reads as True. Only the byte at the address is tested, not a
            ' single bit within it.
            Return ByteValueAt(address) <> 0
        End Get
    End Property

    ''' <summary>The image as text, each byte in decimal and followed by "|", as the diagnostic import reads it.</summary>
    Public Function RawBytes() As String
        ' For example, the bytes {1, 200} give "1|200|", with a separator after the last byte as
        ' well.
        Return String.Concat(m_EE.Select(Function(b) b & "|"))
    End Function

    ''' <summary>The diagnostic memory read with this image (used by user memories).</summary>
    Public Property SecondaryUserMemory As SecondaryUserMemory

    Public Property AsciiValueAt(address As Object) As Char
        Get
            Return Chr(m_EE(OffsetOf(address)))
        End Get
        Set(value As Char)
            ' Only the low byte of the character code is kept, so each character fills exactly one
            ' image byte.
            m_EE(OffsetOf(address)) = CByte(Asc(value) And &HFF)
        End Set
    End Property

    ''' <summary>True where a model overrides the product default of a parameter.</summary>
    Public Property Override(parameter As Object) As Boolean
        Get
            ' A Nothing parameter reads as not overridden instead of being looked up.
            Return parameter IsNot Nothing AndAlso m_Overrides.Contains(CStr(parameter))
        End Get
        Set(value As Boolean)
            If value Then m_Overrides.Add(CStr(parameter)) Else m_Overrides.Remove(CStr(parameter))
        End Set
    End Property

    Public ReadOnly Property ModelOverrides As String()
        Get
            ' A snapshot of the set; later changes to overrides do not appear in an array returned
            ' earlier.
            Return m_Overrides.ToArray()
        End Get
    End Property

#Region " Typed parameter access "

    ''' <summary>
    ''' Folds the index arguments of a parameter into one number. A single argument is used whole.
    ''' With several arguments, each one contributes its low 4 bits as a hex digit, first argument
    ''' highest. Booleans count as 1 or 0, and Nothing or non-numeric strings as 0. For example, (2,
    ''' True) gives 2*16 + 1 = 33, and no arguments give 0.
    ''' </summary>
    Private Shared Function Index(args() As Object) As Integer
        Dim n As Integer = 0
        For Each a As Object In args
            Dim v As Integer
            If TypeOf a Is Boolean Then
                v = If(CBool(a), 1, 0)
            ElseIf a Is Nothing OrElse (TypeOf a Is String AndAlso Not IsNumeric(a)) Then
                v = 0
            Else
                v = CInt(a)
            End If
            ' With two or more arguments, a value above 15 is masked, so (18, 1) folds the same as
            ' (2, 1).
            n = If(args.Length > 1, n * 16 + (v And 15), v)
        Next
        Return n
    End Function

    Protected Function GetNumber(name As String, ParamArray args() As Object) As Double
        Dim p As Global.ECM_Objects.EEMap.Parameter = m_Map.Item(name)
        ' The parameter turns the folded index into the byte offset of that element in the image.
        Dim i As Integer = p.OffsetOf(Index(args))
        ' The size code decides the encoding: "B" is one unsigned byte, "W" a signed big-endian
        ' 16-bit word, and any other code a big-endian 32-bit single.
        Select Case p.Size
            Case "B" : Return m_EE(i)
            ' Converts the unsigned word to signed. For example, &HFFFE = 65534 exceeds 32767 and
            ' reads as 65534 - 65536 = -2.
            Case "W" : Return ReadWord(i) - If(ReadWord(i) > Short.MaxValue, 65536, 0)
            ' The two words are put back together as the raw IEEE single bits. GetBytes and
            ' ToSingle use the same machine byte order, so this mirrors the write in SetNumber.
            Case Else : Return BitConverter.ToSingle(BitConverter.GetBytes(ReadWord(i) << 16 Or ReadWord(i + 2)), 0)
        End Select
    End Function

    Protected Sub SetNumber(name As String, value As Double, ParamArray args() As Object)
        Dim p As Global.ECM_Objects.EEMap.Parameter = m_Map.Item(name)
        Dim i As Integer = p.OffsetOf(Index(args))
        Select Case p.Size
            ' CInt rounds to the nearest integer and the mask keeps the low byte, so 300 is stored
            ' as 44.
            Case "B" : m_EE(i) = CByte(CInt(value) And &HFF)
            Case "W" : WriteWord(i, CInt(value) And &HFFFF)
            ' The single's bit pattern is stored as a big-endian 32-bit value. The integer offset
            ' passes through OffsetOf unchanged.
            Case Else : LongWordValueAt(i) = BitConverter.ToInt32(BitConverter.GetBytes(CSng(value)), 0)
        End Select
    End Sub

    Protected Function GetText(name As String, ParamArray args() As Object) As String
        Dim p As Global.ECM_Objects.EEMap.Parameter = m_Map.Item(name)
        Dim i As Integer = p.OffsetOf(Index(args))
        ' Reads exactly Width bytes and strips the trailing NUL padding that SetText writes.
        Return Text.Encoding.ASCII.GetString(m_EE, i, p.Width).TrimEnd(Chr(0))
    End Function

    Protected Sub SetText(name As String, value As String, ParamArray args() As Object)
        Dim p As Global.ECM_Objects.EEMap.Parameter = m_Map.Item(name)
        Dim i As Integer = p.OffsetOf(Index(args))
        ' A Nothing value is written as an empty string, which fills the field with zeros.
        Dim b() As Byte = Text.Encoding.ASCII.GetBytes(If(value, ""))
        ' Fills the whole field: characters beyond Width are dropped, and a shorter text is padded
        ' with zero bytes.
        For k As Integer = 0 To p.Width - 1
            m_EE(i + k) = If(k < b.Length, b(k), CByte(0))
        Next
    End Sub

#End Region

#Region " Motorola hex files "

    ''' <summary>Writes the image as Motorola S-records: S0 header, S1 data records of 16 bytes, S9 end.</summary>
    Public Sub SaveToMotorolaHexFile(fileName As String)
        IO.File.WriteAllText(fileName, ToMotorolaHex(), Text.Encoding.ASCII)
    End Sub

    Friend Function ToMotorolaHex() As String
        Dim w As New Text.StringBuilder
        ' The S0 header carries the image's class name as its data, at address 0.
        w.AppendLine(SRecord("S0", 0, Text.Encoding.ASCII.GetBytes(Me.GetType().Name)))
        ' One S1 record per 16 bytes, with the last one shorter. For example, a 40-byte image
        ' gives records at addresses 0, 16 and 32 holding 16, 16 and 8 bytes.
        For a As Integer = 0 To m_EE.Length - 1 Step 16
            Dim data(Math.Min(16, m_EE.Length - a) - 1) As Byte
            Array.Copy(m_EE, a, data, 0, data.Length)
            w.AppendLine(SRecord("S1", a, data))
        Next
        w.AppendLine(SRecord("S9", 0, New Byte() {}))
        Return w.ToString()
    End Function

    Private Shared Function SRecord(type As String, address As Integer, data() As Byte) As String
        ' The count byte covers the data plus two address bytes and the checksum. The address is
        ' written big-endian.
        Dim bytes As New List(Of Byte) From {CByte(data.Length + 3), CByte((address >> 8) And &HFF), CByte(address And &HFF)}
        bytes.AddRange(data)
        Dim sum As Integer = bytes.Sum(Function(b) CInt(b))
        ' The checksum is the ones' complement of the low byte of the sum of count, address and
        ' data. For example, a sum of &H1FE gives Not &HFE = &H01.
        bytes.Add(CByte(Not sum And &HFF))
        Return type & String.Concat(bytes.Select(Function(b) b.ToString("X2")))
    End Function

    ''' <summary>Reads S1/S2/S3 data records into the image; a record with a wrong checksum raises an exception.</summary>
    Public Sub LoadFromMotorolaHexFile(fileName As String)
        For Each line As String In IO.File.ReadAllLines(fileName)
            Dim s As String = line.Trim()
            ' Blank lines, lines shorter than four characters, and lines not starting with "S" are
            ' ignored.
            If s.Length < 4 OrElse s(0) <> "S"c Then Continue For
            ' The address width comes from the record type: S1 = 2, S2 = 3, S3 = 4 bytes. S0, S9
            ' and all other types are skipped.
            Dim addrLen As Integer = If(s(1) = "1"c, 2, If(s(1) = "2"c, 3, If(s(1) = "3"c, 4, 0)))
            If addrLen = 0 Then Continue For
            ' Decodes the hex pairs after the two-character type. bytes(0) is the count byte, and
            ' the last entry is the checksum.
            Dim bytes(CInt((s.Length - 2) / 2) - 1) As Byte
            For k As Integer = 0 To bytes.Length - 1
                bytes(k) = Convert.ToByte(s.Substring(2 + 2 * k, 2), 16)
            Next
            Dim sum As Integer = 0
            For k As Integer = 0 To bytes.Length - 2 : sum += bytes(k) : Next
            ' Checks the sum of every byte except the checksum. A mismatch stops the load, and
            ' bytes already written by earlier records stay in the image.
            If CByte(Not sum And &HFF) <> bytes(bytes.Length - 1) Then Throw New IO.InvalidDataException("Checksum error in " & s)
            Dim address As Integer = 0
            ' The address bytes follow the count byte, most significant first.
            For k As Integer = 1 To addrLen : address = address * 256 + bytes(k) : Next
            For k As Integer = addrLen + 1 To bytes.Length - 2
                ' Data addressed beyond the image is dropped, but the address keeps counting.
                If address < m_EE.Length Then m_EE(address) = bytes(k)
                address += 1
            Next
        Next
    End Sub

#End Region

End Class

''' <summary>A motor's user memory (its program); the product classes derive from it.</summary>
Partial Public Class UserMemory

    Public Sub New(firmware As String)
        ' Each new user memory gets its own diagnostic memory object.
        SecondaryUserMemory = New Global.ECM_Objects.SecondaryUserMemory()
        ' With an empty firmware string, the Firmware property is left untouched.
        If firmware <> "" Then Me.Firmware = firmware
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

End Class

''' <summary>The diagnostic ("BlaKBox") memory of a motor.</summary>
Partial Public Class SecondaryUserMemory

    Public Sub New()
    End Sub

End Class
