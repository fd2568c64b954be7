#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer Off

#End Region 'Option Statements

#Region "Imports Statements"

Imports System.Windows
Imports System.Windows.Controls
Imports System.Threading
Imports System.Timers

#End Region 'Imports Statements

Public MustInherit Class RangeControl
    Inherits UserControl

#Region "Fields"

    ' Set the mode in order to prevent infinite recursion with the event handlers.
    Private CurrentMode As ModeOptions = ModeOptions.UpdatingValueFromSliders

    ' Which is the smallest value that the user can set with this control?
    Private dblMin As Double = 0

    ' Which is the largest value that the user can set with this control?
    Private dblMax As Double = 100

    Private dblOldVal As Double = 0

    Private dblNewVal As Double = 0

    Private clrBackColor As Drawing.Color

    Private intPrecision As Integer = 2

    Private dblReportingInterval As Double = 750

    Private blnTempIgnoreTextValueChange As Boolean = False

    Private blnUpdating As Boolean = False

#End Region 'Fields

#Region "Constructor"

    ''' <summary>
    ''' Protected, so only derived classes create it; InitializeComponent builds the direct-input
    ''' panel declared in the XAML.
    ''' </summary>
    Protected Sub New()
        InitializeComponent()
    End Sub

#End Region 'Constructor

#Region "Methods"

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, so any handler must go through
    ''' the Dispatcher before touching the text box or other controls.
    ''' </summary>
    Private WithEvents tmr As New Timers.Timer

    Private blnUpdateValInEventHandler As Boolean = False

#End Region 'Methods

#Region "Enums"

    Private Enum ModeOptions As Integer
        UpdatingValueDirectly = 0
        UpdatingValueFromSliders = 1
        UpdatingMinMaxRange = 2
    End Enum

#End Region 'Enums

End Class
