''' <summary>
''' Offers buttons to adjust to a minimum or maximum demand value. The caller sets MinDemand,
''' MaxDemand and their Allow flags before showing the form, and Load turns them into button
''' captions and visibility. Every button, including Cancel, reports the choice by raising
''' OnSelection with the matching AdjustType and then closes the form, so callers should subscribe
''' to the event rather than read DialogResult.
''' </summary>
Public Class frmDemandAdj
#Region "Declarations"
    Public Enum AdjustType
        MinDemand = 0
        MaxDemand
        Cancel
    End Enum
    Private _MinDemand As Double
    Private _AllowMinDemand As Boolean
    Private _MaxDemand As Double
    Private _AllowMaxDemand As Boolean
    Public Property MinDemand() As Double
        Get
            Return _MinDemand
        End Get
        Set(ByVal Value As Double)
            _MinDemand = Value
        End Set
    End Property

    Public Property AllowMinDemand() As Boolean
        Get
            Return _AllowMinDemand
        End Get
        Set(ByVal Value As Boolean)
            _AllowMinDemand = Value
        End Set
    End Property
    Public Property MaxDemand() As Double
        Get
            Return _MaxDemand
        End Get
        Set(ByVal Value As Double)
            _MaxDemand = Value
        End Set
    End Property

    Public Property AllowMaxDemand() As Boolean
        Get
            Return _AllowMaxDemand
        End Get
        Set(ByVal Value As Boolean)
            _AllowMaxDemand = Value
        End Set
    End Property
    Public Event OnSelection(ByVal sender As Object, ByVal Type As AdjustType)
#End Region
    Private Sub frmDemandAdj_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Captions show the value rounded to two decimals, so 12.3456 appears as "Min. Demand =
        ' 12.35".
        Me.btnAdjMin.Text = "Min. Demand = " & Math.Round(MinDemand, 2).ToString
        Me.btnAdjMin.Visible = AllowMinDemand
        Me.btnAdjMax.Text = "Max. Demand = " & Math.Round(MaxDemand, 2).ToString
        Me.btnAdjMax.Visible = AllowMaxDemand

        ' A button is hidden when its caption contains "INFINITY", even if its Allow flag is True.
        ' The check reads the caption text, so it depends on how the current culture formats an
        ' infinite Double.
        If Me.btnAdjMin.Text.ToUpper().Contains("INFINITY") Then Me.btnAdjMin.Visible = False
        If Me.btnAdjMax.Text.ToUpper().Contains("INFINITY") Then Me.btnAdjMax.Visible = False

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

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
