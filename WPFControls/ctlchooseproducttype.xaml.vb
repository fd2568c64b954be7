' Shows a panel of motor product type tiles and reports the one the user clicks.
' MotorTypeDictionary and ApplicationPath must be set before LoadMPTs, which builds one tile for
' each enabled product type. A mouse press then marks the tile under the pointer as selected,
' stores its product type and raises SelectionChanged.
Imports System.Windows.Controls
Imports ECM_Objects
Imports ECM_Objects.UserMemory

Public Class ctlChooseProductType
    Private m_AllMPTs As MotorProductTypes
    Private m_SelectedProdType As MotorProductType
    Private m_ApplicationPath As String

    Public Event SelectionChanged()

    Private Sub MPT_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1HPMPT.MouseDown
        Dim itm As ctlMotorProductType = FindChildAtCenter()

        ' A press on empty space clears every tile's selected flag but keeps the previous
        ' SelectedProductType and raises nothing.
        If itm IsNot Nothing Then
            m_SelectedProdType = itm.MotorProductType
            RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Function FindChildAtCenter() As ctlMotorProductType
        Dim itm As ctlMotorProductType = Nothing

        ' The tile chosen is the one under the mouse, not one found by position; every other tile
        ' is deselected.
        For Each item As ctlMotorProductType In C1HPMPT.Children
            'get the one with the mouse over.
            'Notice: I included logic to set/unset the selected 
            'property.
            If item.IsMouseOver Then
                itm = item
                item.IsSelected = True
            Else
                item.IsSelected = False
            End If
        Next

        Return itm
    End Function

    Public ReadOnly Property SelectedProductType() As MotorProductType
        Get
            Return m_SelectedProdType
        End Get
    End Property

    Public Property MotorTypeDictionary() As MotorProductTypes
        Get
            Return m_AllMPTs
        End Get
        Set(ByVal value As MotorProductTypes)
            m_AllMPTs = value
        End Set
    End Property

    Public Property ApplicationPath() As String
        Get
           Return m_ApplicationPath
        End Get
        Set(ByVal value As String)
            m_ApplicationPath = value
        End Set
    End Property

    Public Sub LoadMPTs(ByRef dicValidMotors As Dictionary(Of ProductTypes, Boolean), ByVal intNumberOfMotors As Integer)
        Dim itmMPT As ctlMotorProductType = New ctlMotorProductType
        Dim mpt As MotorProductType = Nothing

        C1HPMPT.Children.Clear()
        For Each mptkey As ProductTypes In dicValidMotors.Keys
            Select Case mptkey
                ' These two types are never shown, even when flagged valid.
                Case ProductTypes.CF3, ProductTypes.CF35
                    Continue For
                Case Else
                    If dicValidMotors.Item(mptkey) Then
                        itmMPT = New ctlMotorProductType
                        ' Each shown key is looked up in MotorTypeDictionary, which must already
                        ' be set.
                        mpt = MotorTypeDictionary(mptkey)
                        itmMPT.MotorProductName = mpt.Name
                        ' The image comes from the graphics subfolder when the file exists there,
                        ' otherwise from the application folder itself.
                        If IO.File.Exists(m_ApplicationPath & "\graphics\" & mpt.ImageName) Then
                            itmMPT.ImagePath = m_ApplicationPath & "\graphics\" & mpt.ImageName
                        Else
                            itmMPT.ImagePath = m_ApplicationPath & "\" & mpt.ImageName
                        End If
                        itmMPT.MotorProductType = mpt
                        C1HPMPT.Children.Add(itmMPT)
                    End If
            End Select
        Next
        ' The scale follows the caller's count, not the number of tiles added; for example, 5
        ' gives 0.6, and 6 or more gives 0.15.
        If intNumberOfMotors < 6 Then
            C1HPMPT.MinElementScale = 0.6

        Else
            C1HPMPT.MinElementScale = 0.15

        End If
    End Sub


End Class
