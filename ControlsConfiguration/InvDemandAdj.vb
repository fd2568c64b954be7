''' <summary>
''' Offers the user a choice of adjusting a demand value to a configured minimum or maximum, or
''' cancelling. The caller sets MinDemand, MaxDemand and the two Allow flags before the form loads,
''' because Load reads them once to caption the buttons and decide which are visible. Each button
''' raises OnSelection with its AdjustType and then closes the form, so the caller must subscribe
''' first and apply the chosen value itself.
''' </summary>
Public Class InvDemandAdj
    Private _MinDemand As Double
    Private _AllowMinDemand As Boolean
    Private _MaxDemand As Double
    Private _AllowMaxDemand As Boolean

    Public Enum AdjustType
        MinDemand
        MaxDemand
        Cancel
    End Enum
    Public Event OnSelection(ByVal sender As Object, ByVal Type As AdjustType)
    Public Property MinDemand() As Double
        Get
            Return _MinDemand
        End Get
        Set(ByVal value As Double)
            _MinDemand = value
        End Set
    End Property

    Public Property AllowMinDemand() As Boolean
        Get
            Return _AllowMinDemand
        End Get
        Set(ByVal value As Boolean)
            _AllowMinDemand = value
        End Set
    End Property

    Public Property MaxDemand() As Double
        Get
            Return _MaxDemand
        End Get
        Set(ByVal value As Double)
            _MaxDemand = value
        End Set
    End Property

    Public Property AllowMaxDemand() As Boolean
        Get
            Return _AllowMaxDemand
        End Get
        Set(ByVal value As Boolean)
            _AllowMaxDemand = value
        End Set
    End Property

    Private Sub frmDemandAdj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rounding touches only the caption: a MinDemand of 12.3456 shows "Min. Demand = 12.35",
        ' while the property keeps its full value.
        btnAdjMin.Text = "Min. Demand = " & Math.Round(Me.MinDemand, 2).ToString
        btnAdjMin.Visible = Me.AllowMinDemand

        btnAdjMax.Text = "Max. Demand = " & Math.Round(Me.MaxDemand, 2).ToString
        btnAdjMax.Visible = Me.AllowMaxDemand
    End Sub

    Private Sub btnAdjMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjMin.Click
        ' The event is raised before Close, so handlers run while the form is still open.
        RaiseEvent OnSelection(Me, AdjustType.MinDemand)
        Me.Close()
    End Sub

    Private Sub btnAdjMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjMax.Click
        RaiseEvent OnSelection(Me, AdjustType.MaxDemand)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent OnSelection(Me, AdjustType.Cancel)
        Me.Close()
    End Sub
End Class
