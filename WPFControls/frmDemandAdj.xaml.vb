' A dialog that offers a minimum or maximum demand adjustment, or cancel. The caller sets the
' values, the Allow flags and the caption texts before the window loads. The Loaded handler builds
' each button caption from its text and rounded value. It hides any button that is not allowed or
' whose value formats as infinity. Each button raises OnSelection with its AdjustType, then sets
' DialogResult and closes the window. A ShowDialog caller therefore gets True for either
' adjustment and False for cancel.
Imports System.Windows

Public Class frmDemandAdj
    ''' <summary>
    ''' Passed to OnSelection handlers to say which button was pressed.
    ''' </summary>
    Public Enum AdjustType
        MinDemand = 0
        MaxDemand = 1
        Cancel = 2
    End Enum
    Private _MinDemand As Double
    Public Property MinDemand() As Double
        Get
            Return _MinDemand
        End Get
        Set(value As Double)
            _MinDemand = value
        End Set
    End Property
    Private _AllowMinDemand As Boolean
    Public Property AllowMinDemand() As Boolean
        Get
            Return _AllowMinDemand
        End Get
        Set(value As Boolean)
            _AllowMinDemand = value
        End Set
    End Property
    Private _MaxDemand As Double
    Public Property MaxDemand() As Double
        Get
            Return _MaxDemand
        End Get
        Set(value As Double)
            _MaxDemand = value
        End Set
    End Property
    Private _AllowMaxDemand As Boolean

    Public Property AllowMaxDemand() As Boolean
        Get
            Return _AllowMaxDemand
        End Get
        Set(value As Boolean)
            _AllowMaxDemand = value
        End Set
    End Property
    ''' <summary>
    ''' Default captions, used unless the caller assigns new text before the window loads.
    ''' </summary>
    Private _MinDemandText As String = "Min. Demand"
    Private _MaxDemandText As String = "Max. Duty Cycle"
    Private _ChangedValue As String = "Min. Duty Cycle"

    Public Property MinDemandText() As String
        Get
            Return _MinDemandText
        End Get
        Set(value As String)
            _MinDemandText = value
        End Set
    End Property

    Public Property MaxDemandText() As String
        Get
            Return _MaxDemandText
        End Get
        Set(value As String)
            _MaxDemandText = value
        End Set
    End Property
    Public Property ChangedValue() As String
        Get
            Return _ChangedValue
        End Get
        Set(value As String)
            _ChangedValue = value
        End Set
    End Property

    Public Event OnSelection(ByVal sender As Object, ByVal Type As AdjustType)
    ''' <summary>
    ''' These properties are read only here, once, so changes made after the window has loaded are
    ''' not shown.
    ''' </summary>
    Private Sub frmDemandAdj_Load(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The value is rounded to two places, so MinDemand 12.3456 with the default text gives
        ' "Min. Demand = 12.35".
        btnAdjMin.Content = MinDemandText & " = " & Math.Round(MinDemand, 2).ToString
        If AllowMinDemand = True Then
            btnAdjMin.Visibility = Visibility.Visible
        Else
            btnAdjMin.Visibility = Visibility.Collapsed
        End If
        btnAdjMax.Content = MaxDemandText & " = " & Math.Round(MaxDemand, 2).ToString
        If AllowMaxDemand = True Then
            btnAdjMax.Visibility = Visibility.Visible
        Else
            btnAdjMax.Visibility = Visibility.Collapsed
        End If

        ' Runs after the Allow checks and can override them. An allowed button is still hidden if
        ' its formatted value contains the word Infinity, in any letter case.
        If btnAdjMin.Content.ToString.ToUpper.Contains("INFINITY") Then
            btnAdjMin.Visibility = Visibility.Collapsed
        End If
        If btnAdjMax.Content.ToString.ToUpper.Contains("INFINITY") Then
            btnAdjMax.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub btnAdjMin_Click(sender As Object, e As EventArgs) Handles btnAdjMin.Click
        ' The event fires before the window closes, so handlers can still read this dialog's
        ' properties.
        RaiseEvent OnSelection(Me, AdjustType.MinDemand)
        ' Setting DialogResult only works when the window was opened with ShowDialog.
        Me.DialogResult = True
        Me.Close()
    End Sub


    Private Sub btnAdjMax_Click(sender As Object, e As EventArgs) Handles btnAdjMax.Click
        RaiseEvent OnSelection(Me, AdjustType.MaxDemand)
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent OnSelection(Me, AdjustType.Cancel)
        ' Cancel also raises OnSelection, so listeners are notified of every outcome and not just
        ' the adjustments.
        Me.DialogResult = False
        Me.Close()
    End Sub
End Class
