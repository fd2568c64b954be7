''' <summary>
''' Holds the fields of one application and program entry as plain settable properties. Each string
''' property starts as String.Empty rather than Nothing, so unset fields read as empty text;
''' MPTValue is an integer and starts at 0. The class has no behaviour of its own.
''' </summary>
Public Class AppPgmDataItem

#Region "Properties"
    Public Property ImageSource As String = String.Empty
    Public Property MPT As String = String.Empty
    Public Property MPTValue As Integer
    Public Property AppName As String = String.Empty
    Public Property PgmName As String = String.Empty
    Public Property FileName As String = String.Empty
    Public Property EditedBy As String = String.Empty
    Public Property LastUpdateDate As String = String.Empty
    Public Property Status As String = String.Empty
    Public Property StatusIconSource As String = String.Empty
    Public Property HorsePower As String = String.Empty
    Public Property Voltage As String = String.Empty
    Public Property PartNumber As String = String.Empty
    Public Property AppNotes As String = String.Empty
    Public Property PgmNotes As String = String.Empty

#End Region

End Class
