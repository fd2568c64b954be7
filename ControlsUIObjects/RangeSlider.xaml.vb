' Implements a two-slider number input. A coarse slider spans the whole MinValue to MaxValue
' range, and a fine slider adds up to a tenth of that range. UpdateUI is the single point where
' the two are synchronized. Depending on currentMode, it either derives newVal from the slider
' positions or searches for slider positions that reproduce a directly set Value, and then it
' rounds newVal to Precision digits. The setters choose currentMode before calling UpdateUI, and
' the updating flag stops slider changes made inside that call from re-entering it.
Imports System
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.ComponentModel.DesignerProperties

Imports Controls_UIObjects.ZALVOLOR
Imports System.Windows.Controls.Primitives

Imports System.Timers

Imports System.Windows.Threading

Public Class RangeSlider
    Inherits System.Windows.Controls.UserControl


#Region "Declarations"
    ''' <summary>
    ''' Tells UpdateUI which way to synchronize. UpdatingMinMaxRange matches neither branch, so in
    ''' that mode UpdateUI only rounds newVal.
    ''' </summary>
    Private Enum ModeOptions
        UpdatingValueDirectly
        UpdatingValueFromSliders
        UpdatingMinMaxRange
    End Enum

    Dim currentMode As ModeOptions = ModeOptions.UpdatingValueFromSliders


    Dim min As Double = 0
    Dim max As Double = 100
    Dim oldVal As Double = 0
    Dim newVal As Double = 0
    Dim prcsn As Integer = 2
    Dim clrBackColor As System.Drawing.Color
    Dim rprtngInterval As Double = 750
    Dim tempIgnoreTextValueChange As Boolean = False

 

    ''' <summary>
    ''' Stays True for the whole UpdateUI call, so nested calls caused by assigning slider values
    ''' return at once.
    ''' </summary>
    Dim updating As Boolean = False

    Dim updateValInEventHandler As Boolean = False


    Private WithEvents tmr As System.Timers.Timer = New System.Timers.Timer


    Public Delegate Sub ValueChangedEventHandler(ByVal Value As Double)

    Public Event ValueChanged As ValueChangedEventHandler

#End Region

#Region "Properties"
    Public Property Value() As Double
        Get
            Return newVal
        End Get
        Set(ByVal value As Double)
            ' Out-of-range values are dropped silently, which leaves Value and the sliders
            ' unchanged.
            If value >= min And value <= max Then
                currentMode = ModeOptions.UpdatingValueDirectly
                newVal = value
                UpdateUI()
            End If
        End Set
    End Property

    Public Property ReportingInterval() As Double
        Get
            Return rprtngInterval
        End Get
        Set(ByVal value As Double)
            ' The timer is stopped and restarted so the clamped interval takes effect, which means
            ' setting this property always starts the timer.
            tmr.Stop()

            rprtngInterval = value

            If rprtngInterval > 100000 Then
                rprtngInterval = 100000
            End If

            If rprtngInterval < 100 Then
                rprtngInterval = 100
            End If

            tmr.Interval = rprtngInterval
            tmr.Start()

        End Set
    End Property

    Public Property Precision() As Integer
        Get
            Return prcsn
        End Get
        Set(ByVal value As Integer)
            prcsn = value

            If prcsn > 5 Then
                prcsn = 5
            End If

            If prcsn < 0 Then
                prcsn = 0
            End If

            ' Runs UpdateUI again so newVal is rounded to the clamped digit count.
            tempIgnoreTextValueChange = True
            UpdateUI()
            tempIgnoreTextValueChange = False

        End Set
    End Property

    Public Property MaxValue() As Double
        Get
            Return max
        End Get
        Set(ByVal value As Double)

            currentMode = ModeOptions.UpdatingMinMaxRange

            tempIgnoreTextValueChange = True
            max = value

            ' Only newVal is pulled in here; the sliders are not moved, because this mode matches
            ' neither UpdateUI branch.
            If newVal > max Then
                newVal = max
            End If

            UpdateUI()
            tempIgnoreTextValueChange = False
        End Set
    End Property


    Public Property MinValue() As Double
        Get
            Return min
        End Get
        Set(ByVal value As Double)

            currentMode = ModeOptions.UpdatingMinMaxRange

            tempIgnoreTextValueChange = True

            min = value

            If newVal < min Then
                newVal = min
            End If

            UpdateUI()
            tempIgnoreTextValueChange = False
        End Set
    End Property


    Public Property UpdateValueInEventHandler() As Boolean
        Get
            Return updateValInEventHandler
        End Get
        Set(ByVal value As Boolean)
            updateValInEventHandler = value
        End Set
    End Property

    Public Property CurrentValue() As Double
        Get
            Return oldVal
        End Get
        Set(ByVal value As Double)
            oldVal = value
        End Set
    End Property

    Public Property NewValue() As Double
        Get
            Return newVal
        End Get
        Set(ByVal value As Double)
            ' Writes newVal directly, skipping the range check and the UpdateUI call that Value
            ' performs.
            newVal = value
        End Set
    End Property


#End Region


    Private Sub sldCoarse_ValueChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles sldCoarse.ValueChanged

    End Sub

    Private Sub sldFine_ValueChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles sldFine.ValueChanged

    End Sub


    Private Function CalcTotalValFromSliders() As Double
        Return CalcCoarseValFromSlider() + CalcFineValFromSlider()
    End Function

    Private Function CalcCoarseValFromSlider() As Double
        ' Scales the slider's position within its span by the full range. With a range of 0 to 100
        ' and a slider spanning 0 to 20 set at 5, this gives 25. Negative results are floored at
        ' 0.
        Dim res As Double = (max - min) * (sldCoarse.Value / (sldCoarse.Maximum - sldCoarse.Minimum))
        If res < 0 Then
            res = 0
        End If

        Return res
    End Function

    Private Function CalcFineValFromSlider() As Double
        ' May be negative. With a range of 100 and a slider spanning -10 to 10 set at 4, this
        ' gives 100*0.1*4/20 = 2.
        Return (max - min) * 0.1 * (sldFine.Value / (sldFine.Maximum - sldFine.Minimum))
    End Function

    Private Sub UpdateUI()
        If updating = True Then
            Exit Sub
        End If

        updating = True

        If currentMode = ModeOptions.UpdatingValueFromSliders Then
            ' The result is clamped because coarse plus fine can exceed max by up to a tenth of
            ' the range or drop below min when fine is negative.
            newVal = min + CalcTotalValFromSliders()

            If newVal > max Then
                newVal = max
            End If

            If newVal < min Then
                newVal = min
            End If
        ElseIf currentMode = ModeOptions.UpdatingValueDirectly Then
            ' Fine is zeroed first so that the coarse search measures the coarse contribution on
            ' its own.
            sldFine.Value = 0


            'Find coarse value 
            For i As Integer = 0 To 20
                ' Raises coarse until the total passes newVal, then steps back once. With a target
                ' of 27, step 6 gives 30, so coarse returns to 5 (25).
                sldCoarse.Value = i

                If CalcTotalValFromSliders() > newVal Then
                    If sldCoarse.Value > sldCoarse.Minimum Then
                        sldCoarse.Value -= 1
                    End If

                    Exit For
                ElseIf CalcTotalValFromSliders() = newVal Then
                    Exit For
                End If

            Next


            'Find Fine value 
            For i As Integer = -10 To 10
                ' Fills the remainder in the same way; continuing the example, step 4 adds 2 and
                ' reaches 27 exactly.
                sldFine.Value = i

                If CalcTotalValFromSliders() > newVal Then
                    If i > sldFine.Minimum Then
                        sldFine.Value = i - 1
                    End If

                    Exit For
                ElseIf CalcTotalValFromSliders() = newVal Then
                    Exit For
                End If

            Next

        End If

        ' Rounding runs in every mode, including after slider reads and range clamping.
        newVal = Math.Round(newVal, prcsn)

        ' Builds a format with thousands separators and prcsn decimals, for example "#,##0.00"
        ' when prcsn is 2.
        Dim fmt As String = "#,##0"
        If (prcsn > 0) Then
            fmt = fmt & "."

            For i As Integer = 1 To prcsn
                fmt = fmt & "0"
            Next

        End If

        updating = False

    End Sub

End Class
